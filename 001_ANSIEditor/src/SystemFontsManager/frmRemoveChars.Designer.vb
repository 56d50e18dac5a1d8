Namespace SystemFontsManager
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemoveChars
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtFirst = New TorvoNor.LabeledTextBox()
        Me.txtTo = New TorvoNor.LabeledTextBox()
        Me.txtFrom = New TorvoNor.LabeledTextBox()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.txtLast = New TorvoNor.LabeledTextBox()
        Me.rRange = New System.Windows.Forms.RadioButton()
        Me.rStart = New System.Windows.Forms.RadioButton()
        Me.rEnd = New System.Windows.Forms.RadioButton()
        Me.lblHdr = New System.Windows.Forms.Label()
        Me.lblNumChars = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.ForeColor = System.Drawing.Color.White
        Me.lblMsg.Location = New System.Drawing.Point(49, 50)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(267, 49)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "Remove characters from font definition. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Either remove a specified range or s" & _
    "imply remove the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "first N or last N characters of the set. Number of Chars:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rEnd)
        Me.Panel1.Controls.Add(Me.rStart)
        Me.Panel1.Controls.Add(Me.rRange)
        Me.Panel1.Controls.Add(Me.txtLast)
        Me.Panel1.Controls.Add(Me.txtFirst)
        Me.Panel1.Controls.Add(Me.txtTo)
        Me.Panel1.Controls.Add(Me.txtFrom)
        Me.Panel1.Location = New System.Drawing.Point(52, 102)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(335, 122)
        Me.Panel1.TabIndex = 1
        '
        'txtFirst
        '
        Me.txtFirst.Enabled = False
        Me.txtFirst.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtFirst.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFirst.LabelForeColor = System.Drawing.Color.White
        Me.txtFirst.LabelText = "First:"
        Me.txtFirst.Location = New System.Drawing.Point(163, 55)
        Me.txtFirst.Name = "txtFirst"
        Me.txtFirst.offset = 5
        Me.txtFirst.Size = New System.Drawing.Size(52, 20)
        Me.txtFirst.TabIndex = 5
        Me.txtFirst.Text = "0"
        Me.txtFirst.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTo
        '
        Me.txtTo.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtTo.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTo.LabelForeColor = System.Drawing.Color.White
        Me.txtTo.LabelText = "To:"
        Me.txtTo.Location = New System.Drawing.Point(51, 81)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.offset = 5
        Me.txtTo.Size = New System.Drawing.Size(58, 20)
        Me.txtTo.TabIndex = 3
        Me.txtTo.Text = "0"
        Me.txtTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFrom
        '
        Me.txtFrom.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtFrom.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrom.LabelForeColor = System.Drawing.Color.White
        Me.txtFrom.LabelText = "From:"
        Me.txtFrom.Location = New System.Drawing.Point(51, 55)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.offset = 5
        Me.txtFrom.Size = New System.Drawing.Size(58, 20)
        Me.txtFrom.TabIndex = 0
        Me.txtFrom.Text = "0"
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnContinue
        '
        Me.btnContinue.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnContinue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnContinue.Enabled = False
        Me.btnContinue.FlatAppearance.BorderSize = 0
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContinue.ForeColor = System.Drawing.Color.White
        Me.btnContinue.Location = New System.Drawing.Point(151, 230)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(125, 26)
        Me.btnContinue.TabIndex = 81
        Me.btnContinue.Text = "&Continue"
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'btnAbort
        '
        Me.btnAbort.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnAbort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAbort.FlatAppearance.BorderSize = 0
        Me.btnAbort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbort.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbort.ForeColor = System.Drawing.Color.White
        Me.btnAbort.Location = New System.Drawing.Point(282, 230)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(125, 26)
        Me.btnAbort.TabIndex = 82
        Me.btnAbort.Text = "&Abort"
        Me.btnAbort.UseVisualStyleBackColor = False
        '
        'txtLast
        '
        Me.txtLast.Enabled = False
        Me.txtLast.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtLast.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLast.LabelForeColor = System.Drawing.Color.White
        Me.txtLast.LabelText = "Last:"
        Me.txtLast.Location = New System.Drawing.Point(258, 55)
        Me.txtLast.Name = "txtLast"
        Me.txtLast.offset = 5
        Me.txtLast.Size = New System.Drawing.Size(52, 20)
        Me.txtLast.TabIndex = 10
        Me.txtLast.Text = "0"
        Me.txtLast.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rRange
        '
        Me.rRange.Appearance = System.Windows.Forms.Appearance.Button
        Me.rRange.Checked = True
        Me.rRange.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rRange.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rRange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rRange.ForeColor = System.Drawing.Color.White
        Me.rRange.Location = New System.Drawing.Point(45, 10)
        Me.rRange.Name = "rRange"
        Me.rRange.Size = New System.Drawing.Size(65, 25)
        Me.rRange.TabIndex = 11
        Me.rRange.TabStop = True
        Me.rRange.Text = "Range"
        Me.rRange.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rRange.UseCompatibleTextRendering = True
        Me.rRange.UseVisualStyleBackColor = True
        '
        'rStart
        '
        Me.rStart.Appearance = System.Windows.Forms.Appearance.Button
        Me.rStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rStart.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rStart.ForeColor = System.Drawing.Color.White
        Me.rStart.Location = New System.Drawing.Point(150, 10)
        Me.rStart.Name = "rStart"
        Me.rStart.Size = New System.Drawing.Size(65, 25)
        Me.rStart.TabIndex = 12
        Me.rStart.Text = "From Start"
        Me.rStart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rStart.UseVisualStyleBackColor = True
        '
        'rEnd
        '
        Me.rEnd.Appearance = System.Windows.Forms.Appearance.Button
        Me.rEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rEnd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rEnd.ForeColor = System.Drawing.Color.White
        Me.rEnd.Location = New System.Drawing.Point(245, 10)
        Me.rEnd.Name = "rEnd"
        Me.rEnd.Size = New System.Drawing.Size(65, 25)
        Me.rEnd.TabIndex = 13
        Me.rEnd.Text = "From End"
        Me.rEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rEnd.UseVisualStyleBackColor = True
        '
        'lblHdr
        '
        Me.lblHdr.BackColor = System.Drawing.Color.Transparent
        Me.lblHdr.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHdr.ForeColor = System.Drawing.Color.Yellow
        Me.lblHdr.Location = New System.Drawing.Point(49, 23)
        Me.lblHdr.Name = "lblHdr"
        Me.lblHdr.Size = New System.Drawing.Size(375, 27)
        Me.lblHdr.TabIndex = 83
        Me.lblHdr.Text = "Remove Characters"
        Me.lblHdr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNumChars
        '
        Me.lblNumChars.BackColor = System.Drawing.Color.Transparent
        Me.lblNumChars.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNumChars.ForeColor = System.Drawing.Color.White
        Me.lblNumChars.Location = New System.Drawing.Point(322, 75)
        Me.lblNumChars.Name = "lblNumChars"
        Me.lblNumChars.Size = New System.Drawing.Size(45, 15)
        Me.lblNumChars.TabIndex = 84
        Me.lblNumChars.Text = "0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblNumChars.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmRemoveChars
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(478, 276)
        Me.Controls.Add(Me.lblNumChars)
        Me.Controls.Add(Me.lblHdr)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmRemoveChars"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Remove Characters"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtFrom As TorvoNor.LabeledTextBox
    Friend WithEvents txtFirst As TorvoNor.LabeledTextBox
    Friend WithEvents txtTo As TorvoNor.LabeledTextBox
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents rEnd As System.Windows.Forms.RadioButton
    Friend WithEvents rStart As System.Windows.Forms.RadioButton
    Friend WithEvents rRange As System.Windows.Forms.RadioButton
    Friend WithEvents txtLast As TorvoNor.LabeledTextBox
    Friend WithEvents lblHdr As System.Windows.Forms.Label
    Friend WithEvents lblNumChars As System.Windows.Forms.Label
End Class
End Namespace
