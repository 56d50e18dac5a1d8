Partial Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'rBC2
        '
        Me.rBC2.Tag = "2"
        Me.rBC2.Text = "2"
        Me.rBC2.TextDropShadow = False
        Me.rBC2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC2.UseCompatibleTextRendering = True
        Me.rBC2.UseMnemonic = False
        '
        'rbC9
        '
        Me.rbC9.BackImage = Nothing
        Me.rbC9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rbC9.Borderwidth = 6
        Me.rbC9.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.Standard
        Me.rbC9.CheckedBorder3D = True
        Me.rbC9.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rbC9.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rbC9.CheckedImage = Nothing
        Me.rbC9.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbC9.ClickedColorA = System.Drawing.Color.Yellow
        Me.rbC9.ClickedColorB = System.Drawing.Color.Gray
        Me.rbC9.ClickedForeColor = System.Drawing.Color.Blue
        Me.rbC9.ControlStyle = TorvoNor.SpecialButton.eControlStyle.BorderColorable
        Me.rbC9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbC9.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbC9.DisabledBorderColor = System.Drawing.Color.Black
        Me.rbC9.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rbC9.DisabledColorB = System.Drawing.Color.Gray
        Me.rbC9.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rbC9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbC9.ForeColor = System.Drawing.Color.White
        Me.rbC9.HoverBorderColor = System.Drawing.Color.White
        Me.rbC9.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.HoverForeColor = System.Drawing.Color.Yellow
        Me.rbC9.Image = Nothing
        Me.rbC9.Location = New System.Drawing.Point(25, 23)
        Me.rbC9.Margin = New System.Windows.Forms.Padding(0)
        Me.rbC9.Name = "rbC9"
        Me.rbC9.NormalBorderColor = System.Drawing.Color.Silver
        Me.rbC9.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.RadioButtonGroup = Nothing
        Me.rbC9.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rbC9.Size = New System.Drawing.Size(22, 22)
        Me.rbC9.TabIndex = 15
        Me.rbC9.TabStop = False
        Me.rbC9.Tag = "9"
        Me.rbC9.Text = "9"
        Me.rbC9.TextDropShadow = False
        Me.rbC9.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rbC9.UseCompatibleTextRendering = True
        Me.rbC9.UseMnemonic = False
        '
        'rBC1
        '
        Me.rBC1.BackImage = Nothing
        Me.rBC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC1.Borderwidth = 6
        Me.rBC1.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.Standard
        Me.rBC1.CheckedBorder3D = True
        Me.rBC1.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC1.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC1.CheckedImage = Nothing
        Me.rBC1.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC1.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC1.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC1.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC1.ControlStyle = TorvoNor.SpecialButton.eControlStyle.BorderColorable
        Me.rBC1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC1.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC1.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC1.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC1.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC1.ForeColor = System.Drawing.Color.White
        Me.rBC1.HoverBorderColor = System.Drawing.Color.White
        Me.rBC1.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC1.Image = Nothing
        Me.rBC1.Location = New System.Drawing.Point(25, 0)
        Me.rBC1.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC1.Name = "rBC1"
        Me.rBC1.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC1.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.RadioButtonGroup = Nothing
        Me.rBC1.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC1.Size = New System.Drawing.Size(22, 22)
        Me.rBC1.TabIndex = 16
        Me.rBC1.TabStop = False
        Me.rBC1.Tag = "1"
        Me.rBC1.Text = "1"
        Me.rBC1.TextDropShadow = False
        Me.rBC1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC1.UseCompatibleTextRendering = True
        Me.rBC1.UseMnemonic = False
        '
        'rBC8
        '
        Me.rBC8.BackImage = Nothing
        Me.rBC8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC8.Borderwidth = 6
        Me.rBC8.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.Standard
        Me.rBC8.CheckedBorder3D = True
        Me.rBC8.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC8.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC8.CheckedImage = Nothing
        Me.rBC8.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC8.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC8.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC8.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC8.ControlStyle = TorvoNor.SpecialButton.eControlStyle.BorderColorable
        Me.rBC8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC8.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC8.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC8.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC8.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC8.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC8.ForeColor = System.Drawing.Color.White
        Me.rBC8.HoverBorderColor = System.Drawing.Color.White
        Me.rBC8.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC8.Image = Nothing
        Me.rBC8.Location = New System.Drawing.Point(2, 23)
        Me.rBC8.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC8.Name = "rBC8"
        Me.rBC8.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC8.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.RadioButtonGroup = Nothing
        Me.rBC8.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC8.Size = New System.Drawing.Size(22, 22)
        Me.rBC8.TabIndex = 17
        Me.rBC8.TabStop = False
        Me.rBC8.Tag = "8"
        Me.rBC8.Text = "8"
        Me.rBC8.TextDropShadow = False
        Me.rBC8.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC8.UseCompatibleTextRendering = True
        Me.rBC8.UseMnemonic = False
        '
        'rBC0
        '
        Me.rBC0.BackImage = Nothing
        Me.rBC0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC0.Borderwidth = 6
        Me.rBC0.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.Standard
        Me.rBC0.Checked = True
        Me.rBC0.CheckedBorder3D = True
        Me.rBC0.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC0.CheckedColorA = System.Drawing.Color.Black
        Me.rBC0.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC0.CheckedImage = Nothing
        Me.rBC0.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC0.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC0.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC0.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC0.ControlStyle = TorvoNor.SpecialButton.eControlStyle.BorderColorable
        Me.rBC0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC0.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC0.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC0.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC0.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC0.ForeColor = System.Drawing.Color.White
        Me.rBC0.HoverBorderColor = System.Drawing.Color.White
        Me.rBC0.HoverColorA = System.Drawing.Color.Black
        Me.rBC0.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC0.Image = Nothing
        Me.rBC0.Location = New System.Drawing.Point(2, 0)
        Me.rBC0.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC0.Name = "rBC0"
        Me.rBC0.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC0.NormalColorA = System.Drawing.Color.Black
        Me.rBC0.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.RadioButtonGroup = Nothing
        Me.rBC0.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC0.Size = New System.Drawing.Size(22, 22)
        Me.rBC0.TabIndex = 18
        Me.rBC0.TabStop = False
        Me.rBC0.Tag = "0"
        Me.rBC0.Text = "0"
        Me.rBC0.TextDropShadow = False
        Me.rBC0.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC0.UseCompatibleTextRendering = True
        Me.rBC0.UseMnemonic = False
        '
        'pPalSizeSelect
        '
        Me.pPalSizeSelect.Controls.Add(Me.r256Colors)
        Me.pPalSizeSelect.Controls.Add(Me.r16Colors)
        Me.pPalSizeSelect.Location = New System.Drawing.Point(215, 12)
        Me.pPalSizeSelect.Name = "pPalSizeSelect"
        Me.pPalSizeSelect.Size = New System.Drawing.Size(81, 50)
        Me.pPalSizeSelect.TabIndex = 1
        '
        'r256Colors
        '
        Me.r256Colors.BackImage = Nothing
        Me.r256Colors.Borderwidth = 2
        Me.r256Colors.CheckedBorderColor = System.Drawing.Color.Black
        Me.r256Colors.CheckedColorA = System.Drawing.Color.Maroon
        Me.r256Colors.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.r256Colors.CheckedForeColor = System.Drawing.Color.White
        Me.r256Colors.CheckedImage = My.Resources.Resources.checked2
        Me.r256Colors.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.r256Colors.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.r256Colors.ClickedColorA = System.Drawing.Color.Yellow
        Me.r256Colors.ClickedColorB = System.Drawing.Color.Gray
        Me.r256Colors.ClickedForeColor = System.Drawing.Color.Blue
        Me.r256Colors.ControlStyle = TorvoNor.SpecialButton.eControlStyle.BorderColorable
        Me.r256Colors.DialogResult = System.Windows.Forms.DialogResult.None
        Me.r256Colors.DisabledBorderColor = System.Drawing.Color.Black
        Me.r256Colors.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.r256Colors.DisabledColorB = System.Drawing.Color.Gray
        Me.r256Colors.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.r256Colors.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.r256Colors.ForeColor = System.Drawing.Color.White
        Me.r256Colors.HoverBorderColor = System.Drawing.Color.Black
        Me.r256Colors.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.r256Colors.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.r256Colors.HoverForeColor = System.Drawing.Color.Yellow
        Me.r256Colors.Image = Nothing
        Me.r256Colors.Location = New System.Drawing.Point(1, 23)
        Me.r256Colors.Name = "r256Colors"
        Me.r256Colors.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.r256Colors.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.r256Colors.RadioButtonGroup = Me.pPalSizeSelect
        Me.r256Colors.BorderRadius = New RentaZa.Math.Radius(4)
        Me.r256Colors.Size = New System.Drawing.Size(77, 22)
        Me.r256Colors.TabIndex = 1
        Me.r256Colors.Text = "256"
        Me.r256Colors.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.r256Colors, "Custom Palette with " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  up to 256 Colors" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Only supported by .XBin, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ".TND, .ADF, .IDF file formats)")
        '
        'r16Colors
        '
        Me.r16Colors.BackImage = Nothing
        Me.r16Colors.Borderwidth = 2
        Me.r16Colors.Checked = True
        Me.r16Colors.CheckedBorderColor = System.Drawing.Color.Black
        Me.r16Colors.CheckedColorA = System.Drawing.Color.Maroon
        Me.r16Colors.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.r16Colors.CheckedForeColor = System.Drawing.Color.White
        Me.r16Colors.CheckedImage = My.Resources.Resources.checked2
        Me.r16Colors.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.r16Colors.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.r16Colors.ClickedColorA = System.Drawing.Color.Yellow
        Me.r16Colors.ClickedColorB = System.Drawing.Color.Gray
        Me.r16Colors.ClickedForeColor = System.Drawing.Color.Blue
        Me.r16Colors.ControlStyle = TorvoNor.SpecialButton.eControlStyle.BorderColorable
        Me.r16Colors.DialogResult = System.Windows.Forms.DialogResult.None
        Me.r16Colors.DisabledBorderColor = System.Drawing.Color.Black
        Me.r16Colors.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.r16Colors.DisabledColorB = System.Drawing.Color.Gray
        Me.r16Colors.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.r16Colors.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.r16Colors.ForeColor = System.Drawing.Color.White
        Me.r16Colors.HoverBorderColor = System.Drawing.Color.Black
        Me.r16Colors.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.r16Colors.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.r16Colors.HoverForeColor = System.Drawing.Color.Yellow
        Me.r16Colors.Image = Nothing
        Me.r16Colors.Location = New System.Drawing.Point(1, 1)
        Me.r16Colors.Name = "r16Colors"
        Me.r16Colors.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.r16Colors.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.r16Colors.RadioButtonGroup = Me.pPalSizeSelect
        Me.r16Colors.BorderRadius = New RentaZa.Math.Radius(4)
        Me.r16Colors.Size = New System.Drawing.Size(77, 22)
        Me.r16Colors.TabIndex = 0
        Me.r16Colors.Text = "16"
        Me.r16Colors.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.r16Colors, "Custom Palette with the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "default  number of 16 colors" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "available for drawing")
        '
        'btnCancel
        '
        Me.btnCancel.BackImage = Nothing
        Me.btnCancel.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnCancel.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnCancel.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnCancel.CheckedImage = Nothing
        Me.btnCancel.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnCancel.ClickedColorB = System.Drawing.Color.Gray
        Me.btnCancel.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnCancel.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancel.DisabledColorB = System.Drawing.Color.Gray
        Me.btnCancel.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.HoverBorderColor = System.Drawing.Color.Black
        Me.btnCancel.HoverColorA = System.Drawing.Color.Maroon
        Me.btnCancel.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnCancel.Image = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(173, 269)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.NormalColorB = System.Drawing.Color.Maroon
        Me.btnCancel.RadioButtonGroup = Nothing
        Me.btnCancel.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnCancel.Size = New System.Drawing.Size(120, 35)
        Me.btnCancel.TabIndex = 10008
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'btnOkay
        '
        Me.btnOkay.BackImage = Nothing
        Me.btnOkay.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnOkay.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnOkay.CheckedImage = Nothing
        Me.btnOkay.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOkay.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnOkay.ClickedColorB = System.Drawing.Color.Gray
        Me.btnOkay.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnOkay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOkay.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOkay.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnOkay.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOkay.DisabledColorB = System.Drawing.Color.Gray
        Me.btnOkay.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnOkay.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkay.ForeColor = System.Drawing.Color.White
        Me.btnOkay.HoverBorderColor = System.Drawing.Color.Black
        Me.btnOkay.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnOkay.Image = Nothing
        Me.btnOkay.IsDefault = True
        Me.btnOkay.Location = New System.Drawing.Point(24, 269)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.RadioButtonGroup = Nothing
        Me.btnOkay.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnOkay.Size = New System.Drawing.Size(120, 35)
        Me.btnOkay.TabIndex = 10007
        Me.btnOkay.Text = "&Okay"
        Me.btnOkay.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'txtColorID
        '
        Me.txtColorID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtColorID.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtColorID.ForeColor = System.Drawing.Color.Yellow
        Me.txtColorID.Location = New System.Drawing.Point(231, 150)
        Me.txtColorID.Name = "txtColorID"
        Me.txtColorID.Size = New System.Drawing.Size(65, 25)
        Me.txtColorID.TabIndex = 10012
        Me.txtColorID.Text = "-1"
        Me.txtColorID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.txtColorID, "Currently Selected " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Color for Editing")
        '
        'btnExport
        '
        Me.btnExport.BackImage = Nothing
        Me.btnExport.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnExport.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnExport.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExport.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnExport.CheckedImage = Nothing
        Me.btnExport.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnExport.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnExport.ClickedColorB = System.Drawing.Color.Gray
        Me.btnExport.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExport.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnExport.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnExport.DisabledColorB = System.Drawing.Color.Gray
        Me.btnExport.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnExport.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExport.ForeColor = System.Drawing.Color.White
        Me.btnExport.HoverBorderColor = System.Drawing.Color.Black
        Me.btnExport.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnExport.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExport.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnExport.Image = Nothing
        Me.btnExport.IsDefault = True
        Me.btnExport.Location = New System.Drawing.Point(220, 195)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExport.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnExport.RadioButtonGroup = Nothing
        Me.btnExport.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnExport.Size = New System.Drawing.Size(100, 25)
        Me.btnExport.TabIndex = 10013
        Me.btnExport.Text = "Export >"
        Me.btnExport.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnExport, "Export Color Palette")
        '
        'btnImport
        '
        Me.btnImport.BackImage = Nothing
        Me.btnImport.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnImport.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnImport.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnImport.CheckedImage = Nothing
        Me.btnImport.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnImport.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnImport.ClickedColorB = System.Drawing.Color.Gray
        Me.btnImport.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnImport.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnImport.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnImport.DisabledColorB = System.Drawing.Color.Gray
        Me.btnImport.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnImport.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnImport.ForeColor = System.Drawing.Color.White
        Me.btnImport.HoverBorderColor = System.Drawing.Color.Black
        Me.btnImport.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnImport.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnImport.Image = Nothing
        Me.btnImport.IsDefault = True
        Me.btnImport.Location = New System.Drawing.Point(220, 226)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnImport.RadioButtonGroup = Nothing
        Me.btnImport.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnImport.Size = New System.Drawing.Size(100, 25)
        Me.btnImport.TabIndex = 10014
        Me.btnImport.Text = "< Import"
        Me.btnImport.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnImport, "Import Color Palette")
        '
        'pAddColors
        '
        Me.pAddColors.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pAddColors.Controls.Add(Me.color16)
        Me.pAddColors.Controls.Add(Me.Color17)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder1)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder2)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder3)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder4)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder5)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder6)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder7)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder8)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder9)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder10)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder11)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder12)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder13)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder16)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder17)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder18)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder19)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder22)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder24)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder25)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder26)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder27)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder28)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder29)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder30)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder15)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder14)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder31)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder32)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder33)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder34)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder35)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder36)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder37)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder38)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder39)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder40)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder41)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder43)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder44)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder45)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder46)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder48)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder49)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder50)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder51)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder52)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder53)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder54)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder55)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder56)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder57)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder58)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder59)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder60)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder61)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder62)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder47)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder64)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder65)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder66)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder67)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder68)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder69)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder70)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder71)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder72)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder73)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder74)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder75)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder76)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder77)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder78)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder80)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder81)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder82)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder83)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder84)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder86)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder87)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder88)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder89)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder90)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder91)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder92)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder93)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder94)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder85)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder21)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder79)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder23)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder42)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder63)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder95)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder96)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder97)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder98)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder99)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder100)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder101)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder102)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder103)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder104)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder105)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder106)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder107)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder108)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder109)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder110)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder111)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder112)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder113)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder114)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder115)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder116)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder117)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder118)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder119)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder120)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder121)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder122)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder123)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder124)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder125)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder126)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder127)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder128)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder129)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder130)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder131)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder132)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder133)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder134)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder135)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder136)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder137)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder138)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder139)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder140)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder141)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder142)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder143)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder144)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder145)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder146)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder147)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder148)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder149)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder150)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder151)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder152)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder153)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder154)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder155)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder156)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder157)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder158)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder159)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder160)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder161)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder162)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder163)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder164)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder165)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder166)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder167)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder168)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder169)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder170)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder171)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder172)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder173)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder174)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder175)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder176)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder177)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder178)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder179)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder180)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder181)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder182)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder183)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder184)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder185)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder186)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder187)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder188)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder189)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder190)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder191)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder192)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder193)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder194)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder195)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder196)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder197)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder198)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder199)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder200)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder201)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder202)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder203)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder204)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder205)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder206)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder207)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder208)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder209)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder210)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder211)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder212)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder213)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder214)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder215)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder216)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder217)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder218)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder219)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder221)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder222)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder223)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder224)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder225)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder226)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder227)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder228)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder229)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder230)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder231)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder232)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder233)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder234)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder235)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder236)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder237)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder238)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder239)
        Me.pAddColors.Controls.Add(Me.ButtonWithBorder220)
        Me.pAddColors.Location = New System.Drawing.Point(14, 95)
        Me.pAddColors.Name = "pAddColors"
        Me.pAddColors.Size = New System.Drawing.Size(200, 120)
        Me.pAddColors.TabIndex = 10009
        '
        'color16
        '
        Me.color16.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.color16.BorderColor = System.Drawing.Color.Black
        Me.color16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.color16.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.color16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.color16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.color16.Location = New System.Drawing.Point(0, 0)
        Me.color16.Margin = New System.Windows.Forms.Padding(0)
        Me.color16.Name = "color16"
        Me.color16.Size = New System.Drawing.Size(10, 10)
        Me.color16.TabIndex = 0
        Me.color16.UseVisualStyleBackColor = False
        '
        'Color17
        '
        Me.Color17.BackColor = System.Drawing.Color.Black
        Me.Color17.BorderColor = System.Drawing.Color.Silver
        Me.Color17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Color17.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.Color17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Color17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Color17.Location = New System.Drawing.Point(10, 0)
        Me.Color17.Margin = New System.Windows.Forms.Padding(0)
        Me.Color17.Name = "Color17"
        Me.Color17.Size = New System.Drawing.Size(10, 10)
        Me.Color17.TabIndex = 1
        Me.Color17.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder1
        '
        Me.ButtonWithBorder1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder1.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder1.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder1.Location = New System.Drawing.Point(20, 0)
        Me.ButtonWithBorder1.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder1.Name = "ButtonWithBorder1"
        Me.ButtonWithBorder1.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder1.TabIndex = 2
        Me.ButtonWithBorder1.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder2
        '
        Me.ButtonWithBorder2.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder2.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder2.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder2.Location = New System.Drawing.Point(30, 0)
        Me.ButtonWithBorder2.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder2.Name = "ButtonWithBorder2"
        Me.ButtonWithBorder2.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder2.TabIndex = 3
        Me.ButtonWithBorder2.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder3
        '
        Me.ButtonWithBorder3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder3.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder3.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder3.Location = New System.Drawing.Point(40, 0)
        Me.ButtonWithBorder3.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder3.Name = "ButtonWithBorder3"
        Me.ButtonWithBorder3.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder3.TabIndex = 4
        Me.ButtonWithBorder3.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder4
        '
        Me.ButtonWithBorder4.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder4.BorderColor = System.Drawing.Color.Silver
    End Sub

End Class
