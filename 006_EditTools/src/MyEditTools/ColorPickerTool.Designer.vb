Namespace MyEditTools
Partial Class ColorPickerTool
    Inherits ANSI_Editor.EditToolTemplate

    Private WithEvents lColorPickerFC As System.Windows.Forms.Label
    Private WithEvents lColorPickerBC As System.Windows.Forms.Label
    Private WithEvents lblCPBack As System.Windows.Forms.Label
    Private WithEvents lblCPFore As System.Windows.Forms.Label
    Private WithEvents cpFore As System.Windows.Forms.Label
    Private WithEvents cpBack As System.Windows.Forms.Label
    Private WithEvents cpChar As System.Windows.Forms.PictureBox
    Private WithEvents lChar As System.Windows.Forms.Label
    Private WithEvents lblCPChar As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.lblCPChar = New System.Windows.Forms.Label()
        Me.cpChar = New System.Windows.Forms.PictureBox()
        Me.cpBack = New System.Windows.Forms.Label()
        Me.cpFore = New System.Windows.Forms.Label()
        Me.lblCPFore = New System.Windows.Forms.Label()
        Me.lblCPBack = New System.Windows.Forms.Label()
        Me.lColorPickerBC = New System.Windows.Forms.Label()
        Me.lColorPickerFC = New System.Windows.Forms.Label()
        Me.lChar = New System.Windows.Forms.Label()
        Me.ToolPanel.SuspendLayout()
        CType(Me.cpChar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolPanel
        '
        Me.ToolPanel.Controls.Add(Me.cpBack)
        Me.ToolPanel.Controls.Add(Me.cpFore)
        Me.ToolPanel.Controls.Add(Me.lChar)
        Me.ToolPanel.Controls.Add(Me.lblCPChar)
        Me.ToolPanel.Controls.Add(Me.cpChar)
        Me.ToolPanel.Controls.Add(Me.lblCPFore)
        Me.ToolPanel.Controls.Add(Me.lblCPBack)
        Me.ToolPanel.Controls.Add(Me.lColorPickerBC)
        Me.ToolPanel.Controls.Add(Me.lColorPickerFC)
        Me.ToolPanel.Size = New System.Drawing.Size(245, 100)
        '
        'lblCPChar
        '
        Me.lblCPChar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCPChar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCPChar.Location = New System.Drawing.Point(205, 0)
        Me.lblCPChar.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCPChar.Name = "lblCPChar"
        Me.lblCPChar.Size = New System.Drawing.Size(32, 23)
        Me.lblCPChar.TabIndex = 25
        Me.lblCPChar.Text = "Char"
        Me.lblCPChar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cpChar
        '
        Me.cpChar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cpChar.BackColor = System.Drawing.Color.Transparent
        Me.cpChar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cpChar.Location = New System.Drawing.Point(210, 55)
        Me.cpChar.Name = "cpChar"
        Me.cpChar.Size = New System.Drawing.Size(16, 25)
        Me.cpChar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cpChar.TabIndex = 22
        Me.cpChar.TabStop = False
        '
        'cpBack
        '
        Me.cpBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cpBack.Location = New System.Drawing.Point(168, 56)
        Me.cpBack.Name = "cpBack"
        Me.cpBack.Size = New System.Drawing.Size(26, 23)
        Me.cpBack.TabIndex = 21
        Me.cpBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cpFore
        '
        Me.cpFore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cpFore.Location = New System.Drawing.Point(168, 23)
        Me.cpFore.Name = "cpFore"
        Me.cpFore.Size = New System.Drawing.Size(26, 23)
        Me.cpFore.TabIndex = 20
        Me.cpFore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCPFore
        '
        Me.lblCPFore.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCPFore.Location = New System.Drawing.Point(0, 23)
        Me.lblCPFore.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCPFore.Name = "lblCPFore"
        Me.lblCPFore.Size = New System.Drawing.Size(33, 23)
        Me.lblCPFore.TabIndex = 19
        Me.lblCPFore.Text = "Fore"
        Me.lblCPFore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCPBack
        '
        Me.lblCPBack.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCPBack.Location = New System.Drawing.Point(0, 56)
        Me.lblCPBack.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCPBack.Name = "lblCPBack"
        Me.lblCPBack.Size = New System.Drawing.Size(33, 23)
        Me.lblCPBack.TabIndex = 18
        Me.lblCPBack.Text = "Back"
        Me.lblCPBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lColorPickerBC
        '
        Me.lColorPickerBC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lColorPickerBC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lColorPickerBC.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lColorPickerBC.Location = New System.Drawing.Point(35, 56)
        Me.lColorPickerBC.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lColorPickerBC.Name = "lColorPickerBC"
        Me.lColorPickerBC.Size = New System.Drawing.Size(130, 23)
        Me.lColorPickerBC.TabIndex = 17
        Me.lColorPickerBC.Text = "Black"
        Me.lColorPickerBC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lColorPickerFC
        '
        Me.lColorPickerFC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lColorPickerFC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lColorPickerFC.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lColorPickerFC.Location = New System.Drawing.Point(35, 23)
        Me.lColorPickerFC.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lColorPickerFC.Name = "lColorPickerFC"
        Me.lColorPickerFC.Size = New System.Drawing.Size(130, 23)
        Me.lColorPickerFC.TabIndex = 16
        Me.lColorPickerFC.Text = "Black"
        Me.lColorPickerFC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lChar
        '
        Me.lChar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lChar.Location = New System.Drawing.Point(205, 25)
        Me.lChar.Name = "lChar"
        Me.lChar.Size = New System.Drawing.Size(32, 18)
        Me.lChar.TabIndex = 24
        Me.lChar.Text = "0"
        Me.lChar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColorPickerTool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Height = 100
        Me.Name = "ColorPickerTool"
        Me.ToolLabel = "Color Picker"
        Me.ToolName = "Color Picker"
        Me.ToolPanel.ResumeLayout(False)
        Me.ToolPanel.PerformLayout()
        CType(Me.cpChar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
