Namespace MyEditTools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaintRollerTool
    Inherits ANSI_Editor.EditToolTemplate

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
        Me.lblBrushSize = New System.Windows.Forms.Label()
        Me.txtBrushSize = New System.Windows.Forms.NumericUpDown()
        Me.lblBCMask = New System.Windows.Forms.Label()
        Me.lblFCMask = New System.Windows.Forms.Label()
        Me.chkBCMask = New System.Windows.Forms.CheckBox()
        Me.chkFCMask = New System.Windows.Forms.CheckBox()
        Me.selForeColor = New ANSI_Editor.AnsiColorDropDownBox()
        Me.selBackColor = New ANSI_Editor.AnsiColorDropDownBox()
        Me.ToolPanel.SuspendLayout()
        CType(Me.txtBrushSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolPanel
        '
        Me.ToolPanel.Controls.Add(Me.selBackColor)
        Me.ToolPanel.Controls.Add(Me.selForeColor)
        Me.ToolPanel.Controls.Add(Me.lblBCMask)
        Me.ToolPanel.Controls.Add(Me.lblFCMask)
        Me.ToolPanel.Controls.Add(Me.chkBCMask)
        Me.ToolPanel.Controls.Add(Me.chkFCMask)
        Me.ToolPanel.Controls.Add(Me.lblBrushSize)
        Me.ToolPanel.Controls.Add(Me.txtBrushSize)
        '
        'lblBrushSize
        '
        Me.lblBrushSize.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBrushSize.Location = New System.Drawing.Point(3, 23)
        Me.lblBrushSize.Name = "lblBrushSize"
        Me.lblBrushSize.Size = New System.Drawing.Size(78, 25)
        Me.lblBrushSize.TabIndex = 3
        Me.lblBrushSize.Text = "Brush Size:"
        Me.lblBrushSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBrushSize
        '
        Me.txtBrushSize.BackColor = System.Drawing.Color.White
        Me.txtBrushSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBrushSize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtBrushSize.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBrushSize.Location = New System.Drawing.Point(85, 20)
        Me.txtBrushSize.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBrushSize.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtBrushSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtBrushSize.Name = "txtBrushSize"
        Me.txtBrushSize.Size = New System.Drawing.Size(65, 29)
        Me.txtBrushSize.TabIndex = 2
        Me.txtBrushSize.TabStop = False
        Me.txtBrushSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtBrushSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblBCMask
        '
        Me.lblBCMask.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBCMask.ForeColor = System.Drawing.Color.Gray
        Me.lblBCMask.Location = New System.Drawing.Point(6, 96)
        Me.lblBCMask.Name = "lblBCMask"
        Me.lblBCMask.Size = New System.Drawing.Size(91, 23)
        Me.lblBCMask.TabIndex = 10
        Me.lblBCMask.Text = "Back Color"
        Me.lblBCMask.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFCMask
        '
        Me.lblFCMask.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFCMask.ForeColor = System.Drawing.Color.Gray
        Me.lblFCMask.Location = New System.Drawing.Point(6, 51)
        Me.lblFCMask.Name = "lblFCMask"
        Me.lblFCMask.Size = New System.Drawing.Size(91, 23)
        Me.lblFCMask.TabIndex = 9
        Me.lblFCMask.Text = "Fore Color"
        Me.lblFCMask.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkBCMask
        '
        Me.chkBCMask.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkBCMask.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.chkBCMask.Location = New System.Drawing.Point(6, 121)
        Me.chkBCMask.Name = "chkBCMask"
        Me.chkBCMask.Size = New System.Drawing.Size(95, 20)
        Me.chkBCMask.TabIndex = 8
        Me.chkBCMask.TabStop = False
        Me.chkBCMask.Text = "Use Mask"
        '
        'chkFCMask
        '
        Me.chkFCMask.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkFCMask.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.chkFCMask.Location = New System.Drawing.Point(6, 76)
        Me.chkFCMask.Name = "chkFCMask"
        Me.chkFCMask.Size = New System.Drawing.Size(95, 20)
        Me.chkFCMask.TabIndex = 7
        Me.chkFCMask.TabStop = False
        Me.chkFCMask.Text = "Use Mask"
        '
        'selForeColor
        '
        Me.selForeColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.selForeColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.selForeColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.selForeColor.FormattingEnabled = True
        Me.selForeColor.Location = New System.Drawing.Point(105, 76)
        Me.selForeColor.Name = "selForeColor"
        Me.selForeColor.Size = New System.Drawing.Size(120, 21)
        Me.selForeColor.TabIndex = 11
        Me.selForeColor.Visible = False
        '
        'selBackColor
        '
        Me.selBackColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.selBackColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.selBackColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.selBackColor.FormattingEnabled = True
        Me.selBackColor.isBackColors = True
        Me.selBackColor.Location = New System.Drawing.Point(107, 120)
        Me.selBackColor.Name = "selBackColor"
        Me.selBackColor.Size = New System.Drawing.Size(120, 21)
        Me.selBackColor.TabIndex = 12
        Me.selBackColor.Visible = False
        '
        'PaintRollerTool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "PaintRollerTool"
        Me.ToolLabel = "Paint Roller"
        Me.ToolName = "Paint Roller"
        Me.ToolPanel.ResumeLayout(False)
        CType(Me.txtBrushSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBrushSize As System.Windows.Forms.Label
    Friend WithEvents txtBrushSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBCMask As System.Windows.Forms.Label
    Friend WithEvents lblFCMask As System.Windows.Forms.Label
    Friend WithEvents chkBCMask As System.Windows.Forms.CheckBox
    Friend WithEvents chkFCMask As System.Windows.Forms.CheckBox
    Friend WithEvents selBackColor As ANSI_Editor.AnsiColorDropDownBox
    Friend WithEvents selForeColor As ANSI_Editor.AnsiColorDropDownBox
End Class
End Namespace
