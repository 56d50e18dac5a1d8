Imports TorvoNor
Partial Class FontManager
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'rFC11
        '
        Me.rFC11.TabIndex = 2
        Me.rFC11.TabStop = False
        Me.rFC11.Tag = "11"
        Me.rFC11.Text = "B"
        Me.rFC11.TextDropShadow = False
        Me.rFC11.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC11.UseCompatibleTextRendering = True
        Me.rFC11.UseMnemonic = False
        '
        'rFC10
        '
        Me.rFC10.BackImage = Nothing
        Me.rFC10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC10.Borderwidth = 4
        Me.rFC10.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC10.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC10.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC10.CheckedImage = Nothing
        Me.rFC10.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC10.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC10.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC10.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC10.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC10.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC10.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC10.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC10.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC10.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC10.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC10.ForeColor = System.Drawing.Color.Black
        Me.rFC10.HoverBorderColor = System.Drawing.Color.White
        Me.rFC10.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.HoverForeColor = System.Drawing.Color.Black
        Me.rFC10.Image = Nothing
        Me.rFC10.Location = New System.Drawing.Point(2, 229)
        Me.rFC10.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC10.Name = "rFC10"
        Me.rFC10.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.RadioButtonGroup = Me.pFC
        Me.rFC10.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC10.Size = New System.Drawing.Size(20, 20)
        Me.rFC10.TabIndex = 2
        Me.rFC10.TabStop = False
        Me.rFC10.Tag = "10"
        Me.rFC10.Text = "A"
        Me.rFC10.TextDropShadow = False
        Me.rFC10.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC10.UseCompatibleTextRendering = True
        Me.rFC10.UseMnemonic = False
        '
        'rFC9
        '
        Me.rFC9.BackImage = Nothing
        Me.rFC9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC9.Borderwidth = 4
        Me.rFC9.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC9.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC9.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC9.CheckedImage = Nothing
        Me.rFC9.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC9.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC9.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC9.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC9.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC9.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC9.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC9.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC9.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC9.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC9.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC9.ForeColor = System.Drawing.Color.White
        Me.rFC9.HoverBorderColor = System.Drawing.Color.White
        Me.rFC9.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC9.Image = Nothing
        Me.rFC9.Location = New System.Drawing.Point(2, 207)
        Me.rFC9.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC9.Name = "rFC9"
        Me.rFC9.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.RadioButtonGroup = Me.pFC
        Me.rFC9.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC9.Size = New System.Drawing.Size(20, 20)
        Me.rFC9.TabIndex = 2
        Me.rFC9.TabStop = False
        Me.rFC9.Tag = "9"
        Me.rFC9.Text = "9"
        Me.rFC9.TextDropShadow = False
        Me.rFC9.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC9.UseCompatibleTextRendering = True
        Me.rFC9.UseMnemonic = False
        '
        'rFC8
        '
        Me.rFC8.BackImage = Nothing
        Me.rFC8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC8.Borderwidth = 4
        Me.rFC8.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC8.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC8.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC8.CheckedImage = Nothing
        Me.rFC8.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC8.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC8.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC8.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC8.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC8.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC8.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC8.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC8.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC8.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC8.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC8.ForeColor = System.Drawing.Color.White
        Me.rFC8.HoverBorderColor = System.Drawing.Color.White
        Me.rFC8.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC8.Image = Nothing
        Me.rFC8.Location = New System.Drawing.Point(2, 185)
        Me.rFC8.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC8.Name = "rFC8"
        Me.rFC8.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.RadioButtonGroup = Me.pFC
        Me.rFC8.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC8.Size = New System.Drawing.Size(20, 20)
        Me.rFC8.TabIndex = 2
        Me.rFC8.TabStop = False
        Me.rFC8.Tag = "8"
        Me.rFC8.Text = "8"
        Me.rFC8.TextDropShadow = False
        Me.rFC8.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC8.UseCompatibleTextRendering = True
        Me.rFC8.UseMnemonic = False
        '
        'rFC7
        '
        Me.rFC7.BackImage = Nothing
        Me.rFC7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC7.Borderwidth = 4
        Me.rFC7.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC7.Checked = True
        Me.rFC7.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC7.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC7.CheckedImage = Nothing
        Me.rFC7.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC7.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC7.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC7.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC7.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC7.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC7.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC7.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC7.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC7.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC7.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC7.ForeColor = System.Drawing.Color.Black
        Me.rFC7.HoverBorderColor = System.Drawing.Color.White
        Me.rFC7.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.HoverForeColor = System.Drawing.Color.Black
        Me.rFC7.Image = Nothing
        Me.rFC7.Location = New System.Drawing.Point(2, 156)
        Me.rFC7.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC7.Name = "rFC7"
        Me.rFC7.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.RadioButtonGroup = Me.pFC
        Me.rFC7.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC7.Size = New System.Drawing.Size(20, 20)
        Me.rFC7.TabIndex = 2
        Me.rFC7.TabStop = False
        Me.rFC7.Tag = "7"
        Me.rFC7.Text = "7"
        Me.rFC7.TextDropShadow = False
        Me.rFC7.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC7.UseCompatibleTextRendering = True
        Me.rFC7.UseMnemonic = False
        '
        'rFC6
        '
        Me.rFC6.BackImage = Nothing
        Me.rFC6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC6.Borderwidth = 4
        Me.rFC6.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC6.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC6.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC6.CheckedImage = Nothing
        Me.rFC6.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC6.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC6.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC6.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC6.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC6.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC6.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC6.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC6.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC6.ForeColor = System.Drawing.Color.White
        Me.rFC6.HoverBorderColor = System.Drawing.Color.White
        Me.rFC6.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC6.Image = Nothing
        Me.rFC6.Location = New System.Drawing.Point(2, 134)
        Me.rFC6.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC6.Name = "rFC6"
        Me.rFC6.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.RadioButtonGroup = Me.pFC
        Me.rFC6.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC6.Size = New System.Drawing.Size(20, 20)
        Me.rFC6.TabIndex = 2
        Me.rFC6.TabStop = False
        Me.rFC6.Tag = "6"
        Me.rFC6.Text = "6"
        Me.rFC6.TextDropShadow = False
        Me.rFC6.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC6.UseCompatibleTextRendering = True
        Me.rFC6.UseMnemonic = False
        '
        'rFC5
        '
        Me.rFC5.BackImage = Nothing
        Me.rFC5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC5.Borderwidth = 4
        Me.rFC5.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC5.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC5.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC5.CheckedImage = Nothing
        Me.rFC5.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC5.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC5.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC5.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC5.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC5.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC5.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC5.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC5.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC5.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC5.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC5.ForeColor = System.Drawing.Color.White
        Me.rFC5.HoverBorderColor = System.Drawing.Color.White
        Me.rFC5.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC5.Image = Nothing
        Me.rFC5.Location = New System.Drawing.Point(2, 112)
        Me.rFC5.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC5.Name = "rFC5"
        Me.rFC5.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.RadioButtonGroup = Me.pFC
        Me.rFC5.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC5.Size = New System.Drawing.Size(20, 20)
        Me.rFC5.TabIndex = 2
        Me.rFC5.TabStop = False
        Me.rFC5.Tag = "5"
        Me.rFC5.Text = "5"
        Me.rFC5.TextDropShadow = False
        Me.rFC5.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC5.UseCompatibleTextRendering = True
        Me.rFC5.UseMnemonic = False
        '
        'rFC4
        '
        Me.rFC4.BackImage = Nothing
        Me.rFC4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC4.Borderwidth = 4
        Me.rFC4.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC4.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC4.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC4.CheckedImage = Nothing
        Me.rFC4.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC4.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC4.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC4.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC4.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC4.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC4.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC4.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC4.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC4.ForeColor = System.Drawing.Color.White
        Me.rFC4.HoverBorderColor = System.Drawing.Color.White
        Me.rFC4.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC4.Image = Nothing
        Me.rFC4.Location = New System.Drawing.Point(2, 90)
        Me.rFC4.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC4.Name = "rFC4"
        Me.rFC4.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.RadioButtonGroup = Me.pFC
        Me.rFC4.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC4.Size = New System.Drawing.Size(20, 20)
        Me.rFC4.TabIndex = 2
        Me.rFC4.TabStop = False
        Me.rFC4.Tag = "4"
        Me.rFC4.Text = "4"
        Me.rFC4.TextDropShadow = False
        Me.rFC4.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC4.UseCompatibleTextRendering = True
        Me.rFC4.UseMnemonic = False
        '
        'rFC3
        '
        Me.rFC3.BackImage = Nothing
        Me.rFC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC3.Borderwidth = 4
        Me.rFC3.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC3.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC3.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC3.CheckedImage = Nothing
        Me.rFC3.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC3.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC3.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC3.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC3.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC3.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC3.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC3.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC3.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC3.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC3.ForeColor = System.Drawing.Color.White
        Me.rFC3.HoverBorderColor = System.Drawing.Color.White
        Me.rFC3.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC3.Image = Nothing
        Me.rFC3.Location = New System.Drawing.Point(2, 68)
        Me.rFC3.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC3.Name = "rFC3"
        Me.rFC3.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.RadioButtonGroup = Me.pFC
        Me.rFC3.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC3.Size = New System.Drawing.Size(20, 20)
        Me.rFC3.TabIndex = 2
        Me.rFC3.TabStop = False
        Me.rFC3.Tag = "3"
        Me.rFC3.Text = "3"
        Me.rFC3.TextDropShadow = False
        Me.rFC3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC3.UseCompatibleTextRendering = True
        Me.rFC3.UseMnemonic = False
        '
        'rFC2
        '
        Me.rFC2.BackImage = Nothing
        Me.rFC2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC2.Borderwidth = 4
        Me.rFC2.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC2.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC2.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC2.CheckedImage = Nothing
        Me.rFC2.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC2.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC2.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC2.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC2.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC2.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC2.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC2.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC2.ForeColor = System.Drawing.Color.White
        Me.rFC2.HoverBorderColor = System.Drawing.Color.White
        Me.rFC2.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC2.Image = Nothing
        Me.rFC2.Location = New System.Drawing.Point(2, 46)
        Me.rFC2.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC2.Name = "rFC2"
        Me.rFC2.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.RadioButtonGroup = Me.pFC
        Me.rFC2.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC2.Size = New System.Drawing.Size(20, 20)
        Me.rFC2.TabIndex = 2
        Me.rFC2.TabStop = False
        Me.rFC2.Tag = "2"
        Me.rFC2.Text = "2"
        Me.rFC2.TextDropShadow = False
        Me.rFC2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC2.UseCompatibleTextRendering = True
        Me.rFC2.UseMnemonic = False
        '
        'rFC1
        '
        Me.rFC1.BackImage = Nothing
        Me.rFC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC1.Borderwidth = 4
        Me.rFC1.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC1.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC1.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC1.CheckedImage = Nothing
        Me.rFC1.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC1.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC1.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC1.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC1.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC1.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC1.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC1.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC1.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC1.ForeColor = System.Drawing.Color.White
        Me.rFC1.HoverBorderColor = System.Drawing.Color.White
        Me.rFC1.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC1.Image = Nothing
        Me.rFC1.Location = New System.Drawing.Point(2, 24)
        Me.rFC1.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC1.Name = "rFC1"
        Me.rFC1.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.RadioButtonGroup = Me.pFC
        Me.rFC1.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC1.Size = New System.Drawing.Size(20, 20)
        Me.rFC1.TabIndex = 2
        Me.rFC1.TabStop = False
        Me.rFC1.Tag = "1"
        Me.rFC1.Text = "1"
        Me.rFC1.TextDropShadow = False
        Me.rFC1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC1.UseCompatibleTextRendering = True
        Me.rFC1.UseMnemonic = False
        '
        'rFC0
        '
        Me.rFC0.BackImage = Nothing
        Me.rFC0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC0.Borderwidth = 4
        Me.rFC0.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rFC0.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rFC0.CheckedColorA = System.Drawing.Color.Black
        Me.rFC0.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rFC0.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC0.CheckedImage = Nothing
        Me.rFC0.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC0.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC0.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC0.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC0.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rFC0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC0.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC0.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC0.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC0.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC0.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC0.ForeColor = System.Drawing.Color.White
        Me.rFC0.HoverBorderColor = System.Drawing.Color.White
        Me.rFC0.HoverColorA = System.Drawing.Color.Black
        Me.rFC0.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rFC0.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC0.Image = Nothing
        Me.rFC0.Location = New System.Drawing.Point(2, 2)
        Me.rFC0.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC0.Name = "rFC0"
        Me.rFC0.NormalColorA = System.Drawing.Color.Black
        Me.rFC0.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rFC0.RadioButtonGroup = Me.pFC
        Me.rFC0.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC0.Size = New System.Drawing.Size(20, 20)
        Me.rFC0.TabIndex = 2
        Me.rFC0.TabStop = False
        Me.rFC0.Tag = "0"
        Me.rFC0.Text = "0"
        Me.rFC0.TextDropShadow = False
        Me.rFC0.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC0.UseCompatibleTextRendering = True
        Me.rFC0.UseMnemonic = False
        '
        'pBC
        '
        Me.pBC.BackColor = System.Drawing.Color.Transparent
        Me.pBC.Controls.Add(Me.rBC7)
        Me.pBC.Controls.Add(Me.rBC6)
        Me.pBC.Controls.Add(Me.rBC5)
        Me.pBC.Controls.Add(Me.rBC4)
        Me.pBC.Controls.Add(Me.rBC3)
        Me.pBC.Controls.Add(Me.rBC2)
        Me.pBC.Controls.Add(Me.rBC1)
        Me.pBC.Controls.Add(Me.rBC0)
        Me.pBC.Location = New System.Drawing.Point(3, 17)
        Me.pBC.Name = "pBC"
        Me.pBC.Size = New System.Drawing.Size(26, 188)
        Me.pBC.TabIndex = 7
        '
        'rBC7
        '
        Me.rBC7.BackImage = Nothing
        Me.rBC7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC7.Borderwidth = 4
        Me.rBC7.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rBC7.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rBC7.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.CheckedForeColor = System.Drawing.Color.Black
        Me.rBC7.CheckedImage = Nothing
        Me.rBC7.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC7.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC7.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC7.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC7.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rBC7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC7.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC7.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC7.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC7.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC7.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC7.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC7.ForeColor = System.Drawing.Color.Black
        Me.rBC7.HoverBorderColor = System.Drawing.Color.White
        Me.rBC7.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.HoverForeColor = System.Drawing.Color.Black
        Me.rBC7.Image = Nothing
        Me.rBC7.Location = New System.Drawing.Point(2, 156)
        Me.rBC7.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC7.Name = "rBC7"
        Me.rBC7.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.RadioButtonGroup = Me.pBC
        Me.rBC7.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC7.Size = New System.Drawing.Size(20, 20)
        Me.rBC7.TabIndex = 2
        Me.rBC7.TabStop = False
        Me.rBC7.Tag = "7"
        Me.rBC7.Text = "7"
        Me.rBC7.TextDropShadow = False
        Me.rBC7.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC7.UseCompatibleTextRendering = True
        Me.rBC7.UseMnemonic = False
        '
        'rBC6
        '
        Me.rBC6.BackImage = Nothing
        Me.rBC6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC6.Borderwidth = 4
        Me.rBC6.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rBC6.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rBC6.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC6.CheckedImage = Nothing
        Me.rBC6.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC6.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC6.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC6.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rBC6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC6.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC6.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC6.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC6.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC6.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC6.ForeColor = System.Drawing.Color.White
        Me.rBC6.HoverBorderColor = System.Drawing.Color.White
        Me.rBC6.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC6.Image = Nothing
        Me.rBC6.Location = New System.Drawing.Point(2, 134)
        Me.rBC6.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC6.Name = "rBC6"
        Me.rBC6.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.RadioButtonGroup = Me.pBC
        Me.rBC6.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC6.Size = New System.Drawing.Size(20, 20)
        Me.rBC6.TabIndex = 2
        Me.rBC6.TabStop = False
        Me.rBC6.Tag = "6"
        Me.rBC6.Text = "6"
        Me.rBC6.TextDropShadow = False
        Me.rBC6.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC6.UseCompatibleTextRendering = True
        Me.rBC6.UseMnemonic = False
        '
        'rBC5
        '
        Me.rBC5.BackImage = Nothing
        Me.rBC5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC5.Borderwidth = 4
        Me.rBC5.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rBC5.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rBC5.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC5.CheckedImage = Nothing
        Me.rBC5.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC5.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC5.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC5.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC5.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rBC5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC5.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC5.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC5.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC5.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC5.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC5.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC5.ForeColor = System.Drawing.Color.White
        Me.rBC5.HoverBorderColor = System.Drawing.Color.White
        Me.rBC5.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC5.Image = Nothing
        Me.rBC5.Location = New System.Drawing.Point(2, 112)
        Me.rBC5.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC5.Name = "rBC5"
        Me.rBC5.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.RadioButtonGroup = Me.pBC
        Me.rBC5.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC5.Size = New System.Drawing.Size(20, 20)
        Me.rBC5.TabIndex = 2
        Me.rBC5.TabStop = False
        Me.rBC5.Tag = "5"
        Me.rBC5.Text = "5"
        Me.rBC5.TextDropShadow = False
        Me.rBC5.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC5.UseCompatibleTextRendering = True
        Me.rBC5.UseMnemonic = False
        '
        'rBC4
        '
        Me.rBC4.BackImage = Nothing
        Me.rBC4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC4.Borderwidth = 4
        Me.rBC4.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rBC4.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rBC4.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC4.CheckedImage = Nothing
        Me.rBC4.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC4.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC4.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC4.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rBC4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC4.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC4.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC4.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC4.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC4.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC4.ForeColor = System.Drawing.Color.White
        Me.rBC4.HoverBorderColor = System.Drawing.Color.White
        Me.rBC4.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC4.Image = Nothing
        Me.rBC4.Location = New System.Drawing.Point(2, 90)
        Me.rBC4.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC4.Name = "rBC4"
        Me.rBC4.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.RadioButtonGroup = Me.pBC
        Me.rBC4.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC4.Size = New System.Drawing.Size(20, 20)
        Me.rBC4.TabIndex = 2
        Me.rBC4.TabStop = False
        Me.rBC4.Tag = "4"
        Me.rBC4.Text = "4"
        Me.rBC4.TextDropShadow = False
        Me.rBC4.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC4.UseCompatibleTextRendering = True
        Me.rBC4.UseMnemonic = False
        '
        'rBC3
        '
        Me.rBC3.BackImage = Nothing
        Me.rBC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC3.Borderwidth = 4
        Me.rBC3.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rBC3.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rBC3.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC3.CheckedImage = Nothing
        Me.rBC3.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC3.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC3.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC3.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC3.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rBC3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC3.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC3.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC3.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC3.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC3.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC3.ForeColor = System.Drawing.Color.White
        Me.rBC3.HoverBorderColor = System.Drawing.Color.White
        Me.rBC3.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC3.Image = Nothing
        Me.rBC3.Location = New System.Drawing.Point(2, 68)
        Me.rBC3.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC3.Name = "rBC3"
        Me.rBC3.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.RadioButtonGroup = Me.pBC
        Me.rBC3.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC3.Size = New System.Drawing.Size(20, 20)
        Me.rBC3.TabIndex = 2
        Me.rBC3.TabStop = False
        Me.rBC3.Tag = "3"
        Me.rBC3.Text = "3"
        Me.rBC3.TextDropShadow = False
        Me.rBC3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC3.UseCompatibleTextRendering = True
        Me.rBC3.UseMnemonic = False
        '
        'rBC2
        '
        Me.rBC2.BackImage = Nothing
        Me.rBC2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC2.Borderwidth = 4
        Me.rBC2.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rBC2.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rBC2.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC2.CheckedImage = Nothing
        Me.rBC2.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC2.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC2.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC2.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rBC2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC2.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC2.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC2.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC2.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC2.ForeColor = System.Drawing.Color.White
        Me.rBC2.HoverBorderColor = System.Drawing.Color.White
        Me.rBC2.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC2.Image = Nothing
        Me.rBC2.Location = New System.Drawing.Point(2, 46)
        Me.rBC2.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC2.Name = "rBC2"
        Me.rBC2.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.RadioButtonGroup = Me.pBC
        Me.rBC2.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC2.Size = New System.Drawing.Size(20, 20)
        Me.rBC2.TabIndex = 2
        Me.rBC2.TabStop = False
        Me.rBC2.Tag = "2"
        Me.rBC2.Text = "2"
        Me.rBC2.TextDropShadow = False
        Me.rBC2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC2.UseCompatibleTextRendering = True
        Me.rBC2.UseMnemonic = False
        '
        'rBC1
        '
        Me.rBC1.BackImage = Nothing
        Me.rBC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC1.Borderwidth = 4
        Me.rBC1.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rBC1.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rBC1.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC1.CheckedImage = Nothing
        Me.rBC1.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC1.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC1.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC1.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC1.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rBC1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC1.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC1.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC1.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC1.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC1.ForeColor = System.Drawing.Color.White
        Me.rBC1.HoverBorderColor = System.Drawing.Color.White
        Me.rBC1.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC1.Image = Nothing
        Me.rBC1.Location = New System.Drawing.Point(2, 24)
        Me.rBC1.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC1.Name = "rBC1"
        Me.rBC1.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.RadioButtonGroup = Me.pBC
        Me.rBC1.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC1.Size = New System.Drawing.Size(20, 20)
        Me.rBC1.TabIndex = 2
        Me.rBC1.TabStop = False
        Me.rBC1.Tag = "1"
        Me.rBC1.Text = "1"
        Me.rBC1.TextDropShadow = False
        Me.rBC1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC1.UseCompatibleTextRendering = True
        Me.rBC1.UseMnemonic = False
        '
        'rBC0
        '
        Me.rBC0.BackImage = Nothing
        Me.rBC0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC0.Borderwidth = 4
        Me.rBC0.ButtonStyle = SpecialButton.ButtonStyles.Rectangle
        Me.rBC0.Checked = True
        Me.rBC0.CheckedBorderColor = System.Drawing.Color.Transparent
        Me.rBC0.CheckedColorA = System.Drawing.Color.Black
        Me.rBC0.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC0.CheckedImage = Nothing
        Me.rBC0.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC0.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC0.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC0.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC0.ControlStyle = SpecialButton.eControlStyle.RadioButton
        Me.rBC0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC0.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC0.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC0.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC0.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC0.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC0.ForeColor = System.Drawing.Color.White
        Me.rBC0.HoverBorderColor = System.Drawing.Color.White
        Me.rBC0.HoverColorA = System.Drawing.Color.Black
        Me.rBC0.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC0.Image = Nothing
        Me.rBC0.Location = New System.Drawing.Point(2, 2)
        Me.rBC0.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC0.Name = "rBC0"
        Me.rBC0.NormalColorA = System.Drawing.Color.Black
        Me.rBC0.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.RadioButtonGroup = Me.pBC
        Me.rBC0.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC0.Size = New System.Drawing.Size(20, 20)
        Me.rBC0.TabIndex = 2
        Me.rBC0.TabStop = False
        Me.rBC0.Tag = "0"
        Me.rBC0.Text = "0"
        Me.rBC0.TextDropShadow = False
        Me.rBC0.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC0.UseCompatibleTextRendering = True
        Me.rBC0.UseMnemonic = False
        '
        'pcs
        '
        Me.pcs.BackColor = System.Drawing.Color.Silver
        Me.pcs.Controls.Add(Me.lblSHSPC2)
        Me.pcs.Controls.Add(Me.lblSHSPC1)
        Me.pcs.Controls.Add(Me.chkShowHardSpaces)
        Me.pcs.Controls.Add(Me.lblCharSets)
        Me.pcs.Controls.Add(Me.pChars)
        Me.pcs.Controls.Add(Me.pCharsets)
        Me.pcs.Dock = System.Windows.Forms.DockStyle.Right
        Me.pcs.Location = New System.Drawing.Point(538, 0)
        Me.pcs.Name = "pcs"
        Me.pcs.SelBackColor = 0
        Me.pcs.SelCharSet = 6
        Me.pcs.SelForeColor = 7
        Me.pcs.Size = New System.Drawing.Size(58, 444)
        Me.pcs.TabIndex = 8
        '
        'lblSHSPC2
        '
        Me.lblSHSPC2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSHSPC2.Location = New System.Drawing.Point(15, 420)
        Me.lblSHSPC2.Name = "lblSHSPC2"
        Me.lblSHSPC2.Size = New System.Drawing.Size(38, 16)
        Me.lblSHSPC2.TabIndex = 8
        Me.lblSHSPC2.Text = "Hrd Spc"
        Me.ToolTip1.SetToolTip(Me.lblSHSPC2, "Show/Hide ""Hard Space""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " in font layout")
        Me.lblSHSPC2.UseCompatibleTextRendering = True
        '
        'lblSHSPC1
        '
        Me.lblSHSPC1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSHSPC1.Location = New System.Drawing.Point(22, 404)
        Me.lblSHSPC1.Name = "lblSHSPC1"
        Me.lblSHSPC1.Size = New System.Drawing.Size(30, 16)
        Me.lblSHSPC1.TabIndex = 7
        Me.lblSHSPC1.Text = "Show"
        Me.ToolTip1.SetToolTip(Me.lblSHSPC1, "Show/Hide ""Hard Space""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " in font layout")
        Me.lblSHSPC1.UseCompatibleTextRendering = True
        '
        'chkShowHardSpaces
        '
        Me.chkShowHardSpaces.AutoSize = True
        Me.chkShowHardSpaces.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkShowHardSpaces.Location = New System.Drawing.Point(3, 408)
        Me.chkShowHardSpaces.Name = "chkShowHardSpaces"
        Me.chkShowHardSpaces.Size = New System.Drawing.Size(15, 14)
        Me.chkShowHardSpaces.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.chkShowHardSpaces, "Show/Hide ""Hard Space""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " in font layout")
        Me.chkShowHardSpaces.UseVisualStyleBackColor = True
        '
        'lblCharSets
        '
        Me.lblCharSets.AutoSize = True
        Me.lblCharSets.Location = New System.Drawing.Point(3, 0)
        Me.lblCharSets.Name = "lblCharSets"
        Me.lblCharSets.Size = New System.Drawing.Size(48, 13)
        Me.lblCharSets.TabIndex = 5
        Me.lblCharSets.Text = "Charsets"
        '
        'pChars
        '
        Me.pChars.BackColor = System.Drawing.Color.Silver
        Me.pChars.Controls.Add(Me.imgF12)
        Me.pChars.Controls.Add(Me.imgF11)
        Me.pChars.Controls.Add(Me.imgF10)
        Me.pChars.Controls.Add(Me.imgF9)
        Me.pChars.Controls.Add(Me.imgF8)
        Me.pChars.Controls.Add(Me.imgF7)
        Me.pChars.Controls.Add(Me.imgF6)
        Me.pChars.Controls.Add(Me.imgF5)
        Me.pChars.Controls.Add(Me.imgF4)
        Me.pChars.Controls.Add(Me.imgF3)
        Me.pChars.Controls.Add(Me.imgF2)
        Me.pChars.Controls.Add(Me.imgF1)
        Me.pChars.Controls.Add(Me.lblF12)
        Me.pChars.Controls.Add(Me.lblF11)
        Me.pChars.Controls.Add(Me.lblF10)
        Me.pChars.Controls.Add(Me.lblF9)
        Me.pChars.Controls.Add(Me.lblF8)
        Me.pChars.Controls.Add(Me.lblF7)
        Me.pChars.Controls.Add(Me.lblF6)
        Me.pChars.Controls.Add(Me.lblF5)
        Me.pChars.Controls.Add(Me.lblF4)
        Me.pChars.Controls.Add(Me.lblF3)
        Me.pChars.Controls.Add(Me.lblF2)
        Me.pChars.Controls.Add(Me.lblF1)
        Me.pChars.Location = New System.Drawing.Point(0, 145)
        Me.pChars.Name = "pChars"
        Me.pChars.Size = New System.Drawing.Size(58, 248)
        Me.pChars.TabIndex = 4
        '
        'imgF12
        '
        Me.imgF12.BackColor = System.Drawing.Color.Transparent
        Me.imgF12.Location = New System.Drawing.Point(28, 223)
        Me.imgF12.Name = "imgF12"
        Me.imgF12.Size = New System.Drawing.Size(16, 18)
        Me.imgF12.TabIndex = 24
        Me.imgF12.TabStop = False
        '
        'imgF11
        '
        Me.imgF11.BackColor = System.Drawing.Color.Transparent
        Me.imgF11.Location = New System.Drawing.Point(28, 203)
        Me.imgF11.Name = "imgF11"
        Me.imgF11.Size = New System.Drawing.Size(16, 18)
        Me.imgF11.TabIndex = 23
        Me.imgF11.TabStop = False
        '
        'imgF10
        '
        Me.imgF10.BackColor = System.Drawing.Color.Transparent
        Me.imgF10.Location = New System.Drawing.Point(28, 183)
        Me.imgF10.Name = "imgF10"
        Me.imgF10.Size = New System.Drawing.Size(16, 18)
        Me.imgF10.TabIndex = 22
        Me.imgF10.TabStop = False
        '
        'imgF9
        '
        Me.imgF9.BackColor = System.Drawing.Color.Transparent
        Me.imgF9.Location = New System.Drawing.Point(28, 163)
        Me.imgF9.Name = "imgF9"
        Me.imgF9.Size = New System.Drawing.Size(16, 18)
        Me.imgF9.TabIndex = 21
        Me.imgF9.TabStop = False
        '
        'imgF8
        '
        Me.imgF8.BackColor = System.Drawing.Color.Transparent
        Me.imgF8.Location = New System.Drawing.Point(28, 143)
        Me.imgF8.Name = "imgF8"
        Me.imgF8.Size = New System.Drawing.Size(16, 18)
        Me.imgF8.TabIndex = 20
        Me.imgF8.TabStop = False
        '
        'imgF7
        '
        Me.imgF7.BackColor = System.Drawing.Color.Transparent
        Me.imgF7.Location = New System.Drawing.Point(28, 123)
        Me.imgF7.Name = "imgF7"
        Me.imgF7.Size = New System.Drawing.Size(16, 18)
        Me.imgF7.TabIndex = 19
        Me.imgF7.TabStop = False
        '
        'imgF6
        '
        Me.imgF6.BackColor = System.Drawing.Color.Transparent
    End Sub

End Class
