Partial Class CustomKeySetEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.pCharsF6.Controls.Add(Me.Label107)
        Me.pCharsF6.Controls.Add(Me.Label108)
        Me.pCharsF6.Controls.Add(Me.Label109)
        Me.pCharsF6.Controls.Add(Me.Label110)
        Me.pCharsF6.Controls.Add(Me.Label111)
        Me.pCharsF6.Controls.Add(Me.Label112)
        Me.pCharsF6.Controls.Add(Me.Label113)
        Me.pCharsF6.Controls.Add(Me.Label114)
        Me.pCharsF6.Controls.Add(Me.Label115)
        Me.pCharsF6.Controls.Add(Me.Label116)
        Me.pCharsF6.Controls.Add(Me.Label117)
        Me.pCharsF6.Location = New System.Drawing.Point(54, 3)
        Me.pCharsF6.Name = "pCharsF6"
        Me.pCharsF6.Size = New System.Drawing.Size(250, 54)
        Me.pCharsF6.TabIndex = 13
        '
        'F6imgF12
        '
        Me.F6imgF12.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF12.Location = New System.Drawing.Point(223, 22)
        Me.F6imgF12.Name = "F6imgF12"
        Me.F6imgF12.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF12.TabIndex = 24
        Me.F6imgF12.TabStop = False
        '
        'F6imgF11
        '
        Me.F6imgF11.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF11.Location = New System.Drawing.Point(203, 22)
        Me.F6imgF11.Name = "F6imgF11"
        Me.F6imgF11.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF11.TabIndex = 23
        Me.F6imgF11.TabStop = False
        '
        'F6imgF10
        '
        Me.F6imgF10.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF10.Location = New System.Drawing.Point(183, 22)
        Me.F6imgF10.Name = "F6imgF10"
        Me.F6imgF10.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF10.TabIndex = 22
        Me.F6imgF10.TabStop = False
        '
        'F6imgF9
        '
        Me.F6imgF9.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF9.Location = New System.Drawing.Point(163, 22)
        Me.F6imgF9.Name = "F6imgF9"
        Me.F6imgF9.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF9.TabIndex = 21
        Me.F6imgF9.TabStop = False
        '
        'F6imgF8
        '
        Me.F6imgF8.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF8.Location = New System.Drawing.Point(143, 22)
        Me.F6imgF8.Name = "F6imgF8"
        Me.F6imgF8.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF8.TabIndex = 20
        Me.F6imgF8.TabStop = False
        '
        'F6imgF7
        '
        Me.F6imgF7.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF7.Location = New System.Drawing.Point(123, 22)
        Me.F6imgF7.Name = "F6imgF7"
        Me.F6imgF7.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF7.TabIndex = 19
        Me.F6imgF7.TabStop = False
        '
        'F6imgF6
        '
        Me.F6imgF6.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF6.Location = New System.Drawing.Point(103, 22)
        Me.F6imgF6.Name = "F6imgF6"
        Me.F6imgF6.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF6.TabIndex = 18
        Me.F6imgF6.TabStop = False
        '
        'F6imgF5
        '
        Me.F6imgF5.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF5.Location = New System.Drawing.Point(83, 22)
        Me.F6imgF5.Name = "F6imgF5"
        Me.F6imgF5.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF5.TabIndex = 17
        Me.F6imgF5.TabStop = False
        '
        'F6imgF4
        '
        Me.F6imgF4.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF4.Location = New System.Drawing.Point(63, 22)
        Me.F6imgF4.Name = "F6imgF4"
        Me.F6imgF4.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF4.TabIndex = 16
        Me.F6imgF4.TabStop = False
        '
        'F6imgF3
        '
        Me.F6imgF3.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF3.Location = New System.Drawing.Point(43, 22)
        Me.F6imgF3.Name = "F6imgF3"
        Me.F6imgF3.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF3.TabIndex = 15
        Me.F6imgF3.TabStop = False
        '
        'F6imgF2
        '
        Me.F6imgF2.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF2.Location = New System.Drawing.Point(23, 22)
        Me.F6imgF2.Name = "F6imgF2"
        Me.F6imgF2.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF2.TabIndex = 14
        Me.F6imgF2.TabStop = False
        '
        'F6imgF1
        '
        Me.F6imgF1.BackColor = System.Drawing.Color.Transparent
        Me.F6imgF1.Location = New System.Drawing.Point(3, 22)
        Me.F6imgF1.Name = "F6imgF1"
        Me.F6imgF1.Size = New System.Drawing.Size(16, 25)
        Me.F6imgF1.TabIndex = 13
        Me.F6imgF1.TabStop = False
        '
        'Label106
        '
        Me.Label106.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label106.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label106.Location = New System.Drawing.Point(223, 3)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(20, 20)
        Me.Label106.TabIndex = 12
        Me.Label106.Text = "12"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label106.UseCompatibleTextRendering = True
        Me.Label106.UseMnemonic = False
        '
        'Label107
        '
        Me.Label107.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label107.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label107.Location = New System.Drawing.Point(203, 3)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(20, 20)
        Me.Label107.TabIndex = 11
        Me.Label107.Text = "11"
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label107.UseCompatibleTextRendering = True
        Me.Label107.UseMnemonic = False
        '
        'Label108
        '
        Me.Label108.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label108.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label108.Location = New System.Drawing.Point(183, 3)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(20, 20)
        Me.Label108.TabIndex = 10
        Me.Label108.Text = "10"
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label108.UseCompatibleTextRendering = True
        Me.Label108.UseMnemonic = False
        '
        'Label109
        '
        Me.Label109.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label109.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label109.Location = New System.Drawing.Point(163, 3)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(20, 20)
        Me.Label109.TabIndex = 9
        Me.Label109.Text = "9"
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label109.UseCompatibleTextRendering = True
        Me.Label109.UseMnemonic = False
        '
        'Label110
        '
        Me.Label110.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label110.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label110.Location = New System.Drawing.Point(143, 3)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(20, 20)
        Me.Label110.TabIndex = 8
        Me.Label110.Text = "8"
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label110.UseCompatibleTextRendering = True
        Me.Label110.UseMnemonic = False
        '
        'Label111
        '
        Me.Label111.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label111.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label111.Location = New System.Drawing.Point(123, 3)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(20, 20)
        Me.Label111.TabIndex = 7
        Me.Label111.Text = "7"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label111.UseCompatibleTextRendering = True
        Me.Label111.UseMnemonic = False
        '
        'Label112
        '
        Me.Label112.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label112.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label112.Location = New System.Drawing.Point(103, 3)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(20, 20)
        Me.Label112.TabIndex = 6
        Me.Label112.Text = "6"
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label112.UseCompatibleTextRendering = True
        Me.Label112.UseMnemonic = False
        '
        'Label113
        '
        Me.Label113.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label113.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label113.Location = New System.Drawing.Point(83, 3)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(20, 20)
        Me.Label113.TabIndex = 5
        Me.Label113.Text = "5"
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label113.UseCompatibleTextRendering = True
        Me.Label113.UseMnemonic = False
        '
        'Label114
        '
        Me.Label114.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label114.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label114.Location = New System.Drawing.Point(63, 3)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(20, 20)
        Me.Label114.TabIndex = 4
        Me.Label114.Text = "4"
        Me.Label114.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label114.UseCompatibleTextRendering = True
        Me.Label114.UseMnemonic = False
        '
        'Label115
        '
        Me.Label115.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label115.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label115.Location = New System.Drawing.Point(43, 3)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(20, 20)
        Me.Label115.TabIndex = 3
        Me.Label115.Text = "3"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label115.UseCompatibleTextRendering = True
        Me.Label115.UseMnemonic = False
        '
        'Label116
        '
        Me.Label116.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label116.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label116.Location = New System.Drawing.Point(23, 3)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(20, 20)
        Me.Label116.TabIndex = 2
        Me.Label116.Text = "2"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label116.UseCompatibleTextRendering = True
        Me.Label116.UseMnemonic = False
        '
        'Label117
        '
        Me.Label117.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label117.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label117.Location = New System.Drawing.Point(3, 3)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(20, 20)
        Me.Label117.TabIndex = 0
        Me.Label117.Text = "F1"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label117.UseCompatibleTextRendering = True
        Me.Label117.UseMnemonic = False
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
        Me.btnImport.Location = New System.Drawing.Point(456, 490)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnImport.RadioButtonGroup = Nothing
        Me.btnImport.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnImport.Size = New System.Drawing.Size(100, 25)
        Me.btnImport.TabIndex = 10049
        Me.btnImport.Text = "< Import"
        Me.btnImport.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnImport, "Import Keys Set")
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
        Me.btnExport.Location = New System.Drawing.Point(456, 459)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExport.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnExport.RadioButtonGroup = Nothing
        Me.btnExport.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnExport.Size = New System.Drawing.Size(100, 25)
        Me.btnExport.TabIndex = 10048
        Me.btnExport.Text = "Export >"
        Me.btnExport.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnExport, "Export Keys Set")
        '
        'btnEndFontEdit
        '
        Me.btnEndFontEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEndFontEdit.AutoSize = True
        Me.btnEndFontEdit.BackImage = Nothing
        Me.btnEndFontEdit.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnEndFontEdit.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnEndFontEdit.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEndFontEdit.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnEndFontEdit.CheckedImage = Nothing
        Me.btnEndFontEdit.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEndFontEdit.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnEndFontEdit.ClickedColorB = System.Drawing.Color.Gray
        Me.btnEndFontEdit.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnEndFontEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEndFontEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnEndFontEdit.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnEndFontEdit.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnEndFontEdit.DisabledColorB = System.Drawing.Color.Gray
        Me.btnEndFontEdit.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnEndFontEdit.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnEndFontEdit.ForeColor = System.Drawing.Color.White
        Me.btnEndFontEdit.HoverBorderColor = System.Drawing.Color.Black
        Me.btnEndFontEdit.HoverColorA = System.Drawing.Color.Maroon
        Me.btnEndFontEdit.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEndFontEdit.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnEndFontEdit.Image = Nothing
        Me.btnEndFontEdit.Location = New System.Drawing.Point(134, 480)
        Me.btnEndFontEdit.Name = "btnEndFontEdit"
        Me.btnEndFontEdit.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEndFontEdit.NormalColorB = System.Drawing.Color.Maroon
        Me.btnEndFontEdit.RadioButtonGroup = Nothing
        Me.btnEndFontEdit.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnEndFontEdit.Size = New System.Drawing.Size(100, 35)
        Me.btnEndFontEdit.TabIndex = 10047
        Me.btnEndFontEdit.Text = "Return"
        Me.btnEndFontEdit.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'btnSaveFntFile
        '
        Me.btnSaveFntFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveFntFile.AutoSize = True
        Me.btnSaveFntFile.BackImage = Nothing
        Me.btnSaveFntFile.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnSaveFntFile.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveFntFile.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveFntFile.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnSaveFntFile.CheckedImage = Nothing
        Me.btnSaveFntFile.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSaveFntFile.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnSaveFntFile.ClickedColorB = System.Drawing.Color.Gray
        Me.btnSaveFntFile.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnSaveFntFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveFntFile.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSaveFntFile.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnSaveFntFile.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSaveFntFile.DisabledColorB = System.Drawing.Color.Gray
        Me.btnSaveFntFile.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnSaveFntFile.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveFntFile.ForeColor = System.Drawing.Color.White
        Me.btnSaveFntFile.HoverBorderColor = System.Drawing.Color.Black
        Me.btnSaveFntFile.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveFntFile.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveFntFile.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnSaveFntFile.Image = Nothing
        Me.btnSaveFntFile.IsDefault = True
        Me.btnSaveFntFile.Location = New System.Drawing.Point(12, 480)
        Me.btnSaveFntFile.Name = "btnSaveFntFile"
        Me.btnSaveFntFile.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveFntFile.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveFntFile.RadioButtonGroup = Nothing
        Me.btnSaveFntFile.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnSaveFntFile.Size = New System.Drawing.Size(100, 35)
        Me.btnSaveFntFile.TabIndex = 10046
        Me.btnSaveFntFile.Text = "Save"
        Me.btnSaveFntFile.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'btnSetDefault
        '
        Me.btnSetDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSetDefault.AutoSize = True
        Me.btnSetDefault.BackImage = Nothing
        Me.btnSetDefault.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnSetDefault.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnSetDefault.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSetDefault.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnSetDefault.CheckedImage = Nothing
        Me.btnSetDefault.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSetDefault.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnSetDefault.ClickedColorB = System.Drawing.Color.Gray
        Me.btnSetDefault.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnSetDefault.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetDefault.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSetDefault.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnSetDefault.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSetDefault.DisabledColorB = System.Drawing.Color.Gray
        Me.btnSetDefault.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnSetDefault.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetDefault.ForeColor = System.Drawing.Color.White
        Me.btnSetDefault.HoverBorderColor = System.Drawing.Color.Black
        Me.btnSetDefault.HoverColorA = System.Drawing.Color.Maroon
        Me.btnSetDefault.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSetDefault.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnSetDefault.Image = Nothing
        Me.btnSetDefault.Location = New System.Drawing.Point(298, 480)
        Me.btnSetDefault.Name = "btnSetDefault"
        Me.btnSetDefault.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSetDefault.NormalColorB = System.Drawing.Color.Maroon
        Me.btnSetDefault.RadioButtonGroup = Nothing
        Me.btnSetDefault.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnSetDefault.Size = New System.Drawing.Size(100, 35)
        Me.btnSetDefault.TabIndex = 10062
        Me.btnSetDefault.Text = "Set Default"
        Me.btnSetDefault.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.ToolTip1.SetToolTip(Me.btnSetDefault, "Set to Default Keys Set")
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "key"
        Me.SaveFileDialog1.FileName = "NewKeySet.key"
        Me.SaveFileDialog1.Filter = "Key Sets (*.key)|*.key|All Files (*.*)|*.*"
        Me.SaveFileDialog1.RestoreDirectory = True
        Me.SaveFileDialog1.Title = "Export Keys Set"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "key"
        Me.OpenFileDialog1.Filter = "Key Sets (*.key)|*.key|All Files (*.*)|*.*"
        Me.OpenFileDialog1.RestoreDirectory = True
        Me.OpenFileDialog1.Title = "Import Keys Set"
        '
        'txtLabel
        '
        Me.txtLabel.LabelBackColor = System.Drawing.SystemColors.Control
        Me.txtLabel.LabelFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLabel.LabelForeColor = System.Drawing.SystemColors.ControlText
        Me.txtLabel.LabelText = "Set Label:"
        Me.txtLabel.Location = New System.Drawing.Point(80, 454)
        Me.txtLabel.MaxLength = 255
        Me.txtLabel.Name = "txtLabel"
        Me.txtLabel.offset = 5
        Me.txtLabel.Size = New System.Drawing.Size(225, 20)
        Me.txtLabel.TabIndex = 10061
        '
        'CustomKeySetEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(723, 527)
        Me.Controls.Add(Me.btnSetDefault)
        Me.Controls.Add(Me.txtLabel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnEndFontEdit)
        Me.Controls.Add(Me.btnSaveFntFile)
        Me.Controls.Add(Me.ToolTipTextF10)
        Me.Controls.Add(Me.ToolTipTextF9)
        Me.Controls.Add(Me.ToolTipTextF8)
        Me.Controls.Add(Me.ToolTipTextF7)
        Me.Controls.Add(Me.ToolTipTextF6)
        Me.Controls.Add(Me.GroupPanelF10)
        Me.Controls.Add(Me.GroupPanelF9)
        Me.Controls.Add(Me.GroupPanelF8)
        Me.Controls.Add(Me.GroupPanelF7)
        Me.Controls.Add(Me.GroupPanelF6)
        Me.Controls.Add(Me.ToolTipTextF5)
        Me.Controls.Add(Me.ToolTipTextF4)
        Me.Controls.Add(Me.ToolTipTextF3)
        Me.Controls.Add(Me.ToolTipTextF2)
        Me.Controls.Add(Me.ToolTipTextF1)
        Me.Controls.Add(Me.GroupPanelF5)
        Me.Controls.Add(Me.GroupPanelF4)
        Me.Controls.Add(Me.GroupPanelF3)
        Me.Controls.Add(Me.GroupPanelF2)
        Me.Controls.Add(Me.GroupPanelF1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "CustomKeySetEditor"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Keys Set Editor"
        Me.GroupPanelF1.ResumeLayout(False)
        Me.pCharsF1.ResumeLayout(False)
        CType(Me.F1imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF2.ResumeLayout(False)
        Me.pCharsF2.ResumeLayout(False)
        CType(Me.F2imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF3.ResumeLayout(False)
        Me.pCharsF3.ResumeLayout(False)
        CType(Me.F3imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F3imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF4.ResumeLayout(False)
        Me.pCharsF4.ResumeLayout(False)
        CType(Me.F4imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F4imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF5.ResumeLayout(False)
        Me.pCharsF5.ResumeLayout(False)
        CType(Me.F5imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F5imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF10.ResumeLayout(False)
        Me.pCharsF10.ResumeLayout(False)
        CType(Me.F10imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F10imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF9.ResumeLayout(False)
        Me.pCharsF9.ResumeLayout(False)
        CType(Me.F9imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F9imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF8.ResumeLayout(False)
        Me.pCharsF8.ResumeLayout(False)
        CType(Me.F8imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F8imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF7.ResumeLayout(False)
        Me.pCharsF7.ResumeLayout(False)
        CType(Me.F7imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F7imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelF6.ResumeLayout(False)
        Me.pCharsF6.ResumeLayout(False)
        CType(Me.F6imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F6imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
