<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SetWidth
    Inherits ANSI_Editor.DialogFormTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetWidth))
        Me.lblSetNewWidth = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.NumericUpDown()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.imgWarning = New System.Windows.Forms.PictureBox()
        Me.pSelWidth = New System.Windows.Forms.Panel()
        Me.rWidthCustom = New System.Windows.Forms.RadioButton()
        Me.rWidth160 = New System.Windows.Forms.RadioButton()
        Me.rWidth80 = New System.Windows.Forms.RadioButton()
        CType(Me.txtWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pSelWidth.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSetNewWidth
        '
        Me.lblSetNewWidth.BackColor = System.Drawing.Color.Transparent
        Me.lblSetNewWidth.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetNewWidth.ForeColor = System.Drawing.Color.White
        Me.lblSetNewWidth.Location = New System.Drawing.Point(185, 236)
        Me.lblSetNewWidth.Name = "lblSetNewWidth"
        Me.lblSetNewWidth.Size = New System.Drawing.Size(125, 23)
        Me.lblSetNewWidth.TabIndex = 2
        Me.lblSetNewWidth.Text = "Set New Width:"
        Me.lblSetNewWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWidth
        '
        Me.txtWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWidth.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWidth.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtWidth.Location = New System.Drawing.Point(316, 235)
        Me.txtWidth.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(84, 29)
        Me.txtWidth.TabIndex = 3
        Me.txtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblHeader.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Cyan
        Me.lblHeader.Location = New System.Drawing.Point(5, 10)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(223, 35)
        Me.lblHeader.TabIndex = 4
        Me.lblHeader.Text = "Change Canvas Width"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNote
        '
        Me.lblNote.BackColor = System.Drawing.Color.Transparent
        Me.lblNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNote.Location = New System.Drawing.Point(7, 50)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(411, 165)
        Me.lblNote.TabIndex = 5
        Me.lblNote.Text = resources.GetString("lblNote.Text")
        '
        'imgWarning
        '
        Me.imgWarning.BackColor = System.Drawing.Color.Transparent
        Me.imgWarning.Image = Global.ANSI_Editor.My.Resources.Resources.warningicon
        Me.imgWarning.Location = New System.Drawing.Point(385, 10)
        Me.imgWarning.Name = "imgWarning"
        Me.imgWarning.Size = New System.Drawing.Size(48, 48)
        Me.imgWarning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgWarning.TabIndex = 6
        Me.imgWarning.TabStop = False
        '
        'pSelWidth
        '
        Me.pSelWidth.BackColor = System.Drawing.Color.Transparent
        Me.pSelWidth.Controls.Add(Me.rWidthCustom)
        Me.pSelWidth.Controls.Add(Me.rWidth160)
        Me.pSelWidth.Controls.Add(Me.rWidth80)
        Me.pSelWidth.Location = New System.Drawing.Point(10, 235)
        Me.pSelWidth.Name = "pSelWidth"
        Me.pSelWidth.Size = New System.Drawing.Size(169, 90)
        Me.pSelWidth.TabIndex = 10007
        '
        'rWidthCustom
        '
        Me.rWidthCustom.Appearance = System.Windows.Forms.Appearance.Button
        Me.rWidthCustom.BackColor = System.Drawing.Color.Black
        Me.rWidthCustom.Checked = True
        Me.rWidthCustom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rWidthCustom.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.rWidthCustom.FlatAppearance.CheckedBackColor = System.Drawing.Color.Blue
        Me.rWidthCustom.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rWidthCustom.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rWidthCustom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rWidthCustom.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rWidthCustom.ForeColor = System.Drawing.Color.White
        Me.rWidthCustom.Location = New System.Drawing.Point(10, 0)
        Me.rWidthCustom.Margin = New System.Windows.Forms.Padding(0)
        Me.rWidthCustom.Name = "rWidthCustom"
        Me.rWidthCustom.Size = New System.Drawing.Size(149, 24)
        Me.rWidthCustom.TabIndex = 2
        Me.rWidthCustom.TabStop = True
        Me.rWidthCustom.Text = "Custom Width"
        Me.rWidthCustom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rWidthCustom.UseVisualStyleBackColor = False
        '
        'rWidth160
        '
        Me.rWidth160.Appearance = System.Windows.Forms.Appearance.Button
        Me.rWidth160.BackColor = System.Drawing.Color.Black
        Me.rWidth160.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rWidth160.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.rWidth160.FlatAppearance.CheckedBackColor = System.Drawing.Color.Blue
        Me.rWidth160.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rWidth160.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rWidth160.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rWidth160.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.rWidth160.ForeColor = System.Drawing.Color.White
        Me.rWidth160.Location = New System.Drawing.Point(10, 30)
        Me.rWidth160.Margin = New System.Windows.Forms.Padding(0)
        Me.rWidth160.Name = "rWidth160"
        Me.rWidth160.Size = New System.Drawing.Size(149, 24)
        Me.rWidth160.TabIndex = 1
        Me.rWidth160.Text = "160 Characters"
        Me.rWidth160.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rWidth160.UseVisualStyleBackColor = False
        '
        'rWidth80
        '
        Me.rWidth80.Appearance = System.Windows.Forms.Appearance.Button
        Me.rWidth80.BackColor = System.Drawing.Color.Black
        Me.rWidth80.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rWidth80.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.rWidth80.FlatAppearance.CheckedBackColor = System.Drawing.Color.Blue
        Me.rWidth80.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rWidth80.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rWidth80.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rWidth80.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.rWidth80.ForeColor = System.Drawing.Color.White
        Me.rWidth80.Location = New System.Drawing.Point(10, 60)
        Me.rWidth80.Margin = New System.Windows.Forms.Padding(0)
        Me.rWidth80.Name = "rWidth80"
        Me.rWidth80.Size = New System.Drawing.Size(149, 24)
        Me.rWidth80.TabIndex = 0
        Me.rWidth80.Text = " 80 Characters"
        Me.rWidth80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rWidth80.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.rWidth80.UseVisualStyleBackColor = False
        '
        'SetWidth
        '
        Me.AcceptButton = Nothing
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(454, 337)
        Me.Controls.Add(Me.imgWarning)
        Me.Controls.Add(Me.pSelWidth)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.txtWidth)
        Me.Controls.Add(Me.lblSetNewWidth)
        Me.Controls.Add(Me.lblNote)
        Me.Name = "SetWidth"
        Me.Opacity = 0.95R
        Me.Controls.SetChildIndex(Me.lblNote, 0)
        Me.Controls.SetChildIndex(Me.lblSetNewWidth, 0)
        Me.Controls.SetChildIndex(Me.txtWidth, 0)
        Me.Controls.SetChildIndex(Me.lblHeader, 0)
        Me.Controls.SetChildIndex(Me.pSelWidth, 0)
        Me.Controls.SetChildIndex(Me.imgWarning, 0)
        CType(Me.txtWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pSelWidth.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSetNewWidth As Label
    Friend WithEvents txtWidth As NumericUpDown
    Friend WithEvents lblHeader As Label
    Friend WithEvents lblNote As Label
    Friend WithEvents imgWarning As PictureBox
    Friend WithEvents pSelWidth As Panel
    Friend WithEvents rWidthCustom As RadioButton
    Friend WithEvents rWidth160 As RadioButton
    Friend WithEvents rWidth80 As RadioButton
End Class
