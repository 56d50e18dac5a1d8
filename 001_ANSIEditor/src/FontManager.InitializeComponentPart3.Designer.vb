Partial Class FontManager
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'imgF6
        '
        Me.imgF6.Location = New System.Drawing.Point(28, 103)
        Me.imgF6.Name = "imgF6"
        Me.imgF6.Size = New System.Drawing.Size(16, 18)
        Me.imgF6.TabIndex = 18
        Me.imgF6.TabStop = False
        '
        'imgF5
        '
        Me.imgF5.BackColor = System.Drawing.Color.Transparent
        Me.imgF5.Location = New System.Drawing.Point(28, 83)
        Me.imgF5.Name = "imgF5"
        Me.imgF5.Size = New System.Drawing.Size(16, 18)
        Me.imgF5.TabIndex = 17
        Me.imgF5.TabStop = False
        '
        'imgF4
        '
        Me.imgF4.BackColor = System.Drawing.Color.Transparent
        Me.imgF4.Location = New System.Drawing.Point(28, 63)
        Me.imgF4.Name = "imgF4"
        Me.imgF4.Size = New System.Drawing.Size(16, 18)
        Me.imgF4.TabIndex = 16
        Me.imgF4.TabStop = False
        '
        'imgF3
        '
        Me.imgF3.BackColor = System.Drawing.Color.Transparent
        Me.imgF3.Location = New System.Drawing.Point(28, 43)
        Me.imgF3.Name = "imgF3"
        Me.imgF3.Size = New System.Drawing.Size(16, 18)
        Me.imgF3.TabIndex = 15
        Me.imgF3.TabStop = False
        '
        'imgF2
        '
        Me.imgF2.BackColor = System.Drawing.Color.Transparent
        Me.imgF2.Location = New System.Drawing.Point(28, 23)
        Me.imgF2.Name = "imgF2"
        Me.imgF2.Size = New System.Drawing.Size(16, 18)
        Me.imgF2.TabIndex = 14
        Me.imgF2.TabStop = False
        '
        'imgF1
        '
        Me.imgF1.BackColor = System.Drawing.Color.Transparent
        Me.imgF1.Location = New System.Drawing.Point(28, 3)
        Me.imgF1.Name = "imgF1"
        Me.imgF1.Size = New System.Drawing.Size(16, 18)
        Me.imgF1.TabIndex = 13
        Me.imgF1.TabStop = False
        '
        'lblF12
        '
        Me.lblF12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF12.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF12.Location = New System.Drawing.Point(3, 223)
        Me.lblF12.Name = "lblF12"
        Me.lblF12.Size = New System.Drawing.Size(24, 20)
        Me.lblF12.TabIndex = 12
        Me.lblF12.Text = "F12"
        Me.lblF12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF12.UseCompatibleTextRendering = True
        Me.lblF12.UseMnemonic = False
        '
        'lblF11
        '
        Me.lblF11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF11.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF11.Location = New System.Drawing.Point(3, 203)
        Me.lblF11.Name = "lblF11"
        Me.lblF11.Size = New System.Drawing.Size(24, 20)
        Me.lblF11.TabIndex = 11
        Me.lblF11.Text = "F11"
        Me.lblF11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF11.UseCompatibleTextRendering = True
        Me.lblF11.UseMnemonic = False
        '
        'lblF10
        '
        Me.lblF10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF10.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF10.Location = New System.Drawing.Point(3, 183)
        Me.lblF10.Name = "lblF10"
        Me.lblF10.Size = New System.Drawing.Size(24, 20)
        Me.lblF10.TabIndex = 10
        Me.lblF10.Text = "F10"
        Me.lblF10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF10.UseCompatibleTextRendering = True
        Me.lblF10.UseMnemonic = False
        '
        'lblF9
        '
        Me.lblF9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF9.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF9.Location = New System.Drawing.Point(3, 163)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.Size = New System.Drawing.Size(24, 20)
        Me.lblF9.TabIndex = 9
        Me.lblF9.Text = "F09"
        Me.lblF9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF9.UseCompatibleTextRendering = True
        Me.lblF9.UseMnemonic = False
        '
        'lblF8
        '
        Me.lblF8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF8.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF8.Location = New System.Drawing.Point(3, 143)
        Me.lblF8.Name = "lblF8"
        Me.lblF8.Size = New System.Drawing.Size(24, 20)
        Me.lblF8.TabIndex = 8
        Me.lblF8.Text = "F08"
        Me.lblF8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF8.UseCompatibleTextRendering = True
        Me.lblF8.UseMnemonic = False
        '
        'lblF7
        '
        Me.lblF7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF7.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF7.Location = New System.Drawing.Point(3, 123)
        Me.lblF7.Name = "lblF7"
        Me.lblF7.Size = New System.Drawing.Size(24, 20)
        Me.lblF7.TabIndex = 7
        Me.lblF7.Text = "F07"
        Me.lblF7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF7.UseCompatibleTextRendering = True
        Me.lblF7.UseMnemonic = False
        '
        'lblF6
        '
        Me.lblF6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF6.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF6.Location = New System.Drawing.Point(3, 103)
        Me.lblF6.Name = "lblF6"
        Me.lblF6.Size = New System.Drawing.Size(24, 20)
        Me.lblF6.TabIndex = 6
        Me.lblF6.Text = "F06"
        Me.lblF6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF6.UseCompatibleTextRendering = True
        Me.lblF6.UseMnemonic = False
        '
        'lblF5
        '
        Me.lblF5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF5.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF5.Location = New System.Drawing.Point(3, 83)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.Size = New System.Drawing.Size(24, 20)
        Me.lblF5.TabIndex = 5
        Me.lblF5.Text = "F05"
        Me.lblF5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF5.UseCompatibleTextRendering = True
        Me.lblF5.UseMnemonic = False
        '
        'lblF4
        '
        Me.lblF4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF4.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF4.Location = New System.Drawing.Point(3, 63)
        Me.lblF4.Name = "lblF4"
        Me.lblF4.Size = New System.Drawing.Size(24, 20)
        Me.lblF4.TabIndex = 4
        Me.lblF4.Text = "F04"
        Me.lblF4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF4.UseCompatibleTextRendering = True
        Me.lblF4.UseMnemonic = False
        '
        'lblF3
        '
        Me.lblF3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF3.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF3.Location = New System.Drawing.Point(3, 43)
        Me.lblF3.Name = "lblF3"
        Me.lblF3.Size = New System.Drawing.Size(24, 20)
        Me.lblF3.TabIndex = 3
        Me.lblF3.Text = "F03"
        Me.lblF3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF3.UseCompatibleTextRendering = True
        Me.lblF3.UseMnemonic = False
        '
        'lblF2
        '
        Me.lblF2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF2.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF2.Location = New System.Drawing.Point(3, 23)
        Me.lblF2.Name = "lblF2"
        Me.lblF2.Size = New System.Drawing.Size(24, 20)
        Me.lblF2.TabIndex = 2
        Me.lblF2.Text = "F02"
        Me.lblF2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF2.UseCompatibleTextRendering = True
        Me.lblF2.UseMnemonic = False
        '
        'lblF1
        '
        Me.lblF1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF1.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF1.Location = New System.Drawing.Point(3, 3)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(24, 20)
        Me.lblF1.TabIndex = 0
        Me.lblF1.Text = "F01"
        Me.lblF1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF1.UseCompatibleTextRendering = True
        Me.lblF1.UseMnemonic = False
        '
        'pCharsets
        '
        Me.pCharsets.BackColor = System.Drawing.Color.Silver
        Me.pCharsets.Controls.Add(Me.rCS9)
        Me.pCharsets.Controls.Add(Me.rCS8)
        Me.pCharsets.Controls.Add(Me.rCS7)
        Me.pCharsets.Controls.Add(Me.rCS6)
        Me.pCharsets.Controls.Add(Me.rCS5)
        Me.pCharsets.Controls.Add(Me.rCS4)
        Me.pCharsets.Controls.Add(Me.rCS3)
        Me.pCharsets.Controls.Add(Me.rCS2)
        Me.pCharsets.Controls.Add(Me.rCS1)
        Me.pCharsets.Controls.Add(Me.rCS0)
        Me.pCharsets.Location = New System.Drawing.Point(6, 16)
        Me.pCharsets.Name = "pCharsets"
        Me.pCharsets.Size = New System.Drawing.Size(48, 120)
        Me.pCharsets.TabIndex = 3
        '
        'rCS9
        '
        Me.rCS9.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS9.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS9.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS9.ForeColor = System.Drawing.Color.White
        Me.rCS9.Location = New System.Drawing.Point(25, 93)
        Me.rCS9.Name = "rCS9"
        Me.rCS9.Size = New System.Drawing.Size(20, 20)
        Me.rCS9.TabIndex = 10
        Me.rCS9.Tag = "9"
        Me.rCS9.Text = "A"
        Me.rCS9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS9.UseCompatibleTextRendering = True
        Me.rCS9.UseMnemonic = False
        Me.rCS9.UseVisualStyleBackColor = False
        '
        'rCS8
        '
        Me.rCS8.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS8.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS8.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS8.ForeColor = System.Drawing.Color.White
        Me.rCS8.Location = New System.Drawing.Point(3, 93)
        Me.rCS8.Name = "rCS8"
        Me.rCS8.Size = New System.Drawing.Size(20, 20)
        Me.rCS8.TabIndex = 9
        Me.rCS8.Tag = "8"
        Me.rCS8.Text = "9"
        Me.rCS8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS8.UseCompatibleTextRendering = True
        Me.rCS8.UseMnemonic = False
        Me.rCS8.UseVisualStyleBackColor = False
        '
        'rCS7
        '
        Me.rCS7.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS7.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS7.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS7.ForeColor = System.Drawing.Color.White
        Me.rCS7.Location = New System.Drawing.Point(25, 70)
        Me.rCS7.Name = "rCS7"
        Me.rCS7.Size = New System.Drawing.Size(20, 20)
        Me.rCS7.TabIndex = 8
        Me.rCS7.Tag = "7"
        Me.rCS7.Text = "8"
        Me.rCS7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS7.UseCompatibleTextRendering = True
        Me.rCS7.UseMnemonic = False
        Me.rCS7.UseVisualStyleBackColor = False
        '
        'rCS6
        '
        Me.rCS6.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS6.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS6.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS6.ForeColor = System.Drawing.Color.White
        Me.rCS6.Location = New System.Drawing.Point(3, 70)
        Me.rCS6.Name = "rCS6"
        Me.rCS6.Size = New System.Drawing.Size(20, 20)
        Me.rCS6.TabIndex = 7
        Me.rCS6.Tag = "6"
        Me.rCS6.Text = "7"
        Me.rCS6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS6.UseCompatibleTextRendering = True
        Me.rCS6.UseMnemonic = False
        Me.rCS6.UseVisualStyleBackColor = False
        '
        'rCS5
        '
        Me.rCS5.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS5.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS5.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS5.ForeColor = System.Drawing.Color.White
        Me.rCS5.Location = New System.Drawing.Point(25, 48)
        Me.rCS5.Name = "rCS5"
        Me.rCS5.Size = New System.Drawing.Size(20, 20)
        Me.rCS5.TabIndex = 6
        Me.rCS5.Tag = "5"
        Me.rCS5.Text = "6"
        Me.rCS5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS5.UseCompatibleTextRendering = True
        Me.rCS5.UseMnemonic = False
        Me.rCS5.UseVisualStyleBackColor = False
        '
        'rCS4
        '
        Me.rCS4.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS4.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS4.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS4.ForeColor = System.Drawing.Color.White
        Me.rCS4.Location = New System.Drawing.Point(3, 48)
        Me.rCS4.Name = "rCS4"
        Me.rCS4.Size = New System.Drawing.Size(20, 20)
        Me.rCS4.TabIndex = 5
        Me.rCS4.Tag = "4"
        Me.rCS4.Text = "5"
        Me.rCS4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS4.UseCompatibleTextRendering = True
        Me.rCS4.UseMnemonic = False
        Me.rCS4.UseVisualStyleBackColor = False
        '
        'rCS3
        '
        Me.rCS3.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS3.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS3.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS3.ForeColor = System.Drawing.Color.White
        Me.rCS3.Location = New System.Drawing.Point(25, 26)
        Me.rCS3.Name = "rCS3"
        Me.rCS3.Size = New System.Drawing.Size(20, 20)
        Me.rCS3.TabIndex = 4
        Me.rCS3.Tag = "3"
        Me.rCS3.Text = "4"
        Me.rCS3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS3.UseCompatibleTextRendering = True
        Me.rCS3.UseMnemonic = False
        Me.rCS3.UseVisualStyleBackColor = False
        '
        'rCS2
        '
        Me.rCS2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS2.ForeColor = System.Drawing.Color.White
        Me.rCS2.Location = New System.Drawing.Point(3, 26)
        Me.rCS2.Name = "rCS2"
        Me.rCS2.Size = New System.Drawing.Size(20, 20)
        Me.rCS2.TabIndex = 3
        Me.rCS2.Tag = "2"
        Me.rCS2.Text = "3"
        Me.rCS2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS2.UseCompatibleTextRendering = True
        Me.rCS2.UseMnemonic = False
        Me.rCS2.UseVisualStyleBackColor = False
        '
        'rCS1
        '
        Me.rCS1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS1.ForeColor = System.Drawing.Color.White
        Me.rCS1.Location = New System.Drawing.Point(25, 3)
        Me.rCS1.Name = "rCS1"
        Me.rCS1.Size = New System.Drawing.Size(20, 20)
        Me.rCS1.TabIndex = 2
        Me.rCS1.Tag = "1"
        Me.rCS1.Text = "2"
        Me.rCS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS1.UseCompatibleTextRendering = True
        Me.rCS1.UseMnemonic = False
        Me.rCS1.UseVisualStyleBackColor = False
        '
        'rCS0
        '
        Me.rCS0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS0.Checked = True
        Me.rCS0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS0.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS0.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS0.ForeColor = System.Drawing.Color.White
        Me.rCS0.Location = New System.Drawing.Point(3, 3)
        Me.rCS0.Name = "rCS0"
        Me.rCS0.Size = New System.Drawing.Size(20, 20)
        Me.rCS0.TabIndex = 1
        Me.rCS0.TabStop = True
        Me.rCS0.Tag = "0"
        Me.rCS0.Text = "1"
        Me.rCS0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS0.UseCompatibleTextRendering = True
        Me.rCS0.UseMnemonic = False
        Me.rCS0.UseVisualStyleBackColor = False
        '
        'pLetters
        '
        Me.pLetters.BackColor = System.Drawing.Color.Navy
        Me.pLetters.Controls.Add(Me.btnCancelEdit)
        Me.pLetters.Controls.Add(Me.btnEdit)
        Me.pLetters.Controls.Add(Me.pchrs2)
        Me.pLetters.Controls.Add(Me.pchrs1)
        Me.pLetters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pLetters.Location = New System.Drawing.Point(0, 25)
        Me.pLetters.Name = "pLetters"
        Me.pLetters.Size = New System.Drawing.Size(791, 61)
        Me.pLetters.TabIndex = 5
        '
        'btnCancelEdit
        '
        Me.btnCancelEdit.BackImage = Nothing
        Me.btnCancelEdit.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnCancelEdit.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnCancelEdit.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCancelEdit.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnCancelEdit.CheckedImage = Nothing
        Me.btnCancelEdit.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancelEdit.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnCancelEdit.ClickedColorB = System.Drawing.Color.Gray
        Me.btnCancelEdit.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnCancelEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnCancelEdit.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnCancelEdit.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancelEdit.DisabledColorB = System.Drawing.Color.Gray
        Me.btnCancelEdit.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnCancelEdit.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelEdit.ForeColor = System.Drawing.Color.White
        Me.btnCancelEdit.HoverBorderColor = System.Drawing.Color.Black
        Me.btnCancelEdit.HoverColorA = System.Drawing.Color.Maroon
        Me.btnCancelEdit.HoverColorB = System.Drawing.Color.Red
        Me.btnCancelEdit.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnCancelEdit.Image = Nothing
        Me.btnCancelEdit.Location = New System.Drawing.Point(719, 26)
        Me.btnCancelEdit.Name = "btnCancelEdit"
        Me.btnCancelEdit.NormalColorA = System.Drawing.Color.Red
        Me.btnCancelEdit.NormalColorB = System.Drawing.Color.Maroon
        Me.btnCancelEdit.RadioButtonGroup = Nothing
        Me.btnCancelEdit.Size = New System.Drawing.Size(65, 30)
        Me.btnCancelEdit.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.btnCancelEdit.TabIndex = 8
        Me.btnCancelEdit.TabStop = False
        Me.btnCancelEdit.Text = "Cancel"
        Me.btnCancelEdit.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnCancelEdit.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.BackImage = Nothing
        Me.btnEdit.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnEdit.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnEdit.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEdit.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnEdit.CheckedImage = Nothing
        Me.btnEdit.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEdit.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnEdit.ClickedColorB = System.Drawing.Color.Gray
        Me.btnEdit.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnEdit.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnEdit.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnEdit.DisabledColorB = System.Drawing.Color.Gray
        Me.btnEdit.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnEdit.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.ForeColor = System.Drawing.Color.White
        Me.btnEdit.HoverBorderColor = System.Drawing.Color.Black
        Me.btnEdit.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnEdit.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEdit.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnEdit.Image = Nothing
        Me.btnEdit.Location = New System.Drawing.Point(718, 0)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEdit.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnEdit.RadioButtonGroup = Nothing
        Me.btnEdit.Size = New System.Drawing.Size(65, 30)
        Me.btnEdit.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.btnEdit.TabIndex = 7
        Me.btnEdit.TabStop = False
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'pchrs2
        '
        Me.pchrs2.Controls.Add(Me.c126)
        Me.pchrs2.Controls.Add(Me.c125)
        Me.pchrs2.Controls.Add(Me.c124)
        Me.pchrs2.Controls.Add(Me.c123)
        Me.pchrs2.Controls.Add(Me.c122)
        Me.pchrs2.Controls.Add(Me.c121)
        Me.pchrs2.Controls.Add(Me.c120)
        Me.pchrs2.Controls.Add(Me.c119)
        Me.pchrs2.Controls.Add(Me.c118)
        Me.pchrs2.Controls.Add(Me.c117)
        Me.pchrs2.Controls.Add(Me.c116)
        Me.pchrs2.Controls.Add(Me.c115)
        Me.pchrs2.Controls.Add(Me.c114)
        Me.pchrs2.Controls.Add(Me.c113)
        Me.pchrs2.Controls.Add(Me.c112)
        Me.pchrs2.Controls.Add(Me.c111)
        Me.pchrs2.Controls.Add(Me.c110)
        Me.pchrs2.Controls.Add(Me.c109)
        Me.pchrs2.Controls.Add(Me.c108)
        Me.pchrs2.Controls.Add(Me.c107)
        Me.pchrs2.Controls.Add(Me.c106)
        Me.pchrs2.Controls.Add(Me.c105)
        Me.pchrs2.Controls.Add(Me.c104)
        Me.pchrs2.Controls.Add(Me.c103)
        Me.pchrs2.Controls.Add(Me.c102)
        Me.pchrs2.Controls.Add(Me.c101)
        Me.pchrs2.Controls.Add(Me.c100)
        Me.pchrs2.Controls.Add(Me.c99)
        Me.pchrs2.Controls.Add(Me.c98)
        Me.pchrs2.Controls.Add(Me.c97)
        Me.pchrs2.Controls.Add(Me.c96)
        Me.pchrs2.Controls.Add(Me.c95)
        Me.pchrs2.Controls.Add(Me.c94)
        Me.pchrs2.Controls.Add(Me.c93)
        Me.pchrs2.Controls.Add(Me.c92)
        Me.pchrs2.Controls.Add(Me.c91)
        Me.pchrs2.Controls.Add(Me.c90)
        Me.pchrs2.Controls.Add(Me.c89)
        Me.pchrs2.Controls.Add(Me.c88)
        Me.pchrs2.Controls.Add(Me.c87)
        Me.pchrs2.Controls.Add(Me.c86)
        Me.pchrs2.Controls.Add(Me.c85)
        Me.pchrs2.Controls.Add(Me.c84)
        Me.pchrs2.Controls.Add(Me.c81)
        Me.pchrs2.Controls.Add(Me.c83)
        Me.pchrs2.Controls.Add(Me.c82)
        Me.pchrs2.Controls.Add(Me.c80)
        Me.pchrs2.Location = New System.Drawing.Point(3, 28)
        Me.pchrs2.Name = "pchrs2"
        Me.pchrs2.Size = New System.Drawing.Size(710, 23)
        Me.pchrs2.TabIndex = 6
        '
        'c126
        '
        Me.c126.Appearance = System.Windows.Forms.Appearance.Button
        Me.c126.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c126.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c126.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c126.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c126.ForeColor = System.Drawing.Color.White
        Me.c126.Location = New System.Drawing.Point(690, 0)
        Me.c126.Margin = New System.Windows.Forms.Padding(0)
        Me.c126.Name = "c126"
        Me.c126.Size = New System.Drawing.Size(16, 23)
        Me.c126.TabIndex = 46
        Me.c126.Text = "~"
        Me.c126.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c126.UseCompatibleTextRendering = True
        Me.c126.UseMnemonic = False
        Me.c126.UseVisualStyleBackColor = False
        '
        'c125
        '
        Me.c125.Appearance = System.Windows.Forms.Appearance.Button
        Me.c125.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c125.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c125.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c125.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c125.ForeColor = System.Drawing.Color.White
        Me.c125.Location = New System.Drawing.Point(675, 0)
        Me.c125.Margin = New System.Windows.Forms.Padding(0)
        Me.c125.Name = "c125"
        Me.c125.Size = New System.Drawing.Size(15, 23)
        Me.c125.TabIndex = 45
        Me.c125.Text = "}"
        Me.c125.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c125.UseCompatibleTextRendering = True
        Me.c125.UseMnemonic = False
        Me.c125.UseVisualStyleBackColor = False
        '
        'c124
        '
        Me.c124.Appearance = System.Windows.Forms.Appearance.Button
        Me.c124.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c124.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c124.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c124.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c124.ForeColor = System.Drawing.Color.White
        Me.c124.Location = New System.Drawing.Point(660, 0)
        Me.c124.Margin = New System.Windows.Forms.Padding(0)
        Me.c124.Name = "c124"
        Me.c124.Size = New System.Drawing.Size(15, 23)
        Me.c124.TabIndex = 44
        Me.c124.Text = "|"
        Me.c124.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c124.UseCompatibleTextRendering = True
        Me.c124.UseMnemonic = False
        Me.c124.UseVisualStyleBackColor = False
        '
        'c123
        '
        Me.c123.Appearance = System.Windows.Forms.Appearance.Button
        Me.c123.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c123.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c123.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c123.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c123.ForeColor = System.Drawing.Color.White
        Me.c123.Location = New System.Drawing.Point(645, 0)
        Me.c123.Margin = New System.Windows.Forms.Padding(0)
        Me.c123.Name = "c123"
        Me.c123.Size = New System.Drawing.Size(15, 23)
        Me.c123.TabIndex = 43
        Me.c123.Text = "{"
        Me.c123.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c123.UseCompatibleTextRendering = True
        Me.c123.UseMnemonic = False
        Me.c123.UseVisualStyleBackColor = False
        '
        'c122
        '
        Me.c122.Appearance = System.Windows.Forms.Appearance.Button
        Me.c122.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c122.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c122.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c122.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c122.ForeColor = System.Drawing.Color.White
        Me.c122.Location = New System.Drawing.Point(630, 0)
        Me.c122.Margin = New System.Windows.Forms.Padding(0)
        Me.c122.Name = "c122"
        Me.c122.Size = New System.Drawing.Size(15, 23)
        Me.c122.TabIndex = 42
        Me.c122.Text = "z"
        Me.c122.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c122.UseCompatibleTextRendering = True
        Me.c122.UseMnemonic = False
        Me.c122.UseVisualStyleBackColor = False
        '
        'c121
        '
        Me.c121.Appearance = System.Windows.Forms.Appearance.Button
        Me.c121.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c121.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c121.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c121.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c121.ForeColor = System.Drawing.Color.White
        Me.c121.Location = New System.Drawing.Point(615, 0)
        Me.c121.Margin = New System.Windows.Forms.Padding(0)
        Me.c121.Name = "c121"
        Me.c121.Size = New System.Drawing.Size(15, 23)
        Me.c121.TabIndex = 41
        Me.c121.Text = "y"
        Me.c121.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c121.UseCompatibleTextRendering = True
        Me.c121.UseMnemonic = False
        Me.c121.UseVisualStyleBackColor = False
        '
        'c120
        '
        Me.c120.Appearance = System.Windows.Forms.Appearance.Button
        Me.c120.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c120.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c120.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c120.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c120.ForeColor = System.Drawing.Color.White
        Me.c120.Location = New System.Drawing.Point(600, 0)
        Me.c120.Margin = New System.Windows.Forms.Padding(0)
        Me.c120.Name = "c120"
        Me.c120.Size = New System.Drawing.Size(15, 23)
        Me.c120.TabIndex = 40
        Me.c120.Text = "x"
        Me.c120.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c120.UseCompatibleTextRendering = True
        Me.c120.UseMnemonic = False
        Me.c120.UseVisualStyleBackColor = False
        '
        'c119
        '
        Me.c119.Appearance = System.Windows.Forms.Appearance.Button
        Me.c119.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c119.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c119.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c119.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c119.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c119.ForeColor = System.Drawing.Color.White
        Me.c119.Location = New System.Drawing.Point(584, 0)
        Me.c119.Margin = New System.Windows.Forms.Padding(0)
        Me.c119.Name = "c119"
        Me.c119.Size = New System.Drawing.Size(16, 23)
        Me.c119.TabIndex = 39
        Me.c119.Text = "w"
        Me.c119.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c119.UseCompatibleTextRendering = True
        Me.c119.UseMnemonic = False
        Me.c119.UseVisualStyleBackColor = False
        '
        'c118
        '
        Me.c118.Appearance = System.Windows.Forms.Appearance.Button
        Me.c118.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c118.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c118.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c118.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c118.ForeColor = System.Drawing.Color.White
        Me.c118.Location = New System.Drawing.Point(569, 0)
        Me.c118.Margin = New System.Windows.Forms.Padding(0)
        Me.c118.Name = "c118"
        Me.c118.Size = New System.Drawing.Size(15, 23)
        Me.c118.TabIndex = 38
        Me.c118.Text = "v"
        Me.c118.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c118.UseCompatibleTextRendering = True
        Me.c118.UseMnemonic = False
        Me.c118.UseVisualStyleBackColor = False
        '
        'c117
        '
        Me.c117.Appearance = System.Windows.Forms.Appearance.Button
        Me.c117.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c117.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c117.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c117.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c117.ForeColor = System.Drawing.Color.White
        Me.c117.Location = New System.Drawing.Point(554, 0)
        Me.c117.Margin = New System.Windows.Forms.Padding(0)
        Me.c117.Name = "c117"
        Me.c117.Size = New System.Drawing.Size(15, 23)
        Me.c117.TabIndex = 37
        Me.c117.Text = "u"
        Me.c117.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c117.UseCompatibleTextRendering = True
        Me.c117.UseMnemonic = False
        Me.c117.UseVisualStyleBackColor = False
        '
        'c116
        '
        Me.c116.Appearance = System.Windows.Forms.Appearance.Button
        Me.c116.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c116.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c116.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c116.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c116.ForeColor = System.Drawing.Color.White
        Me.c116.Location = New System.Drawing.Point(540, 0)
        Me.c116.Margin = New System.Windows.Forms.Padding(0)
        Me.c116.Name = "c116"
        Me.c116.Size = New System.Drawing.Size(14, 23)
        Me.c116.TabIndex = 36
        Me.c116.Text = "t"
        Me.c116.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c116.UseCompatibleTextRendering = True
        Me.c116.UseMnemonic = False
        Me.c116.UseVisualStyleBackColor = False
        '
        'c115
        '
        Me.c115.Appearance = System.Windows.Forms.Appearance.Button
        Me.c115.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c115.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c115.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c115.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c115.ForeColor = System.Drawing.Color.White
        Me.c115.Location = New System.Drawing.Point(525, 0)
        Me.c115.Margin = New System.Windows.Forms.Padding(0)
        Me.c115.Name = "c115"
        Me.c115.Size = New System.Drawing.Size(15, 23)
        Me.c115.TabIndex = 35
        Me.c115.Text = "s"
        Me.c115.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c115.UseCompatibleTextRendering = True
        Me.c115.UseMnemonic = False
        Me.c115.UseVisualStyleBackColor = False
        '
        'c114
        '
        Me.c114.Appearance = System.Windows.Forms.Appearance.Button
        Me.c114.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c114.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c114.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c114.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c114.ForeColor = System.Drawing.Color.White
        Me.c114.Location = New System.Drawing.Point(510, 0)
        Me.c114.Margin = New System.Windows.Forms.Padding(0)
        Me.c114.Name = "c114"
        Me.c114.Size = New System.Drawing.Size(15, 23)
        Me.c114.TabIndex = 34
        Me.c114.Text = "r"
        Me.c114.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c114.UseCompatibleTextRendering = True
        Me.c114.UseMnemonic = False
        Me.c114.UseVisualStyleBackColor = False
        '
        'c113
        '
        Me.c113.Appearance = System.Windows.Forms.Appearance.Button
        Me.c113.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c113.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c113.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c113.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c113.ForeColor = System.Drawing.Color.White
        Me.c113.Location = New System.Drawing.Point(495, 0)
        Me.c113.Margin = New System.Windows.Forms.Padding(0)
        Me.c113.Name = "c113"
        Me.c113.Size = New System.Drawing.Size(15, 23)
        Me.c113.TabIndex = 33
        Me.c113.Text = "q"
        Me.c113.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c113.UseCompatibleTextRendering = True
        Me.c113.UseMnemonic = False
        Me.c113.UseVisualStyleBackColor = False
        '
        'c112
        '
        Me.c112.Appearance = System.Windows.Forms.Appearance.Button
        Me.c112.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c112.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c112.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c112.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c112.ForeColor = System.Drawing.Color.White
        Me.c112.Location = New System.Drawing.Point(480, 0)
        Me.c112.Margin = New System.Windows.Forms.Padding(0)
        Me.c112.Name = "c112"
        Me.c112.Size = New System.Drawing.Size(15, 23)
        Me.c112.TabIndex = 32
        Me.c112.Text = "p"
        Me.c112.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c112.UseCompatibleTextRendering = True
        Me.c112.UseMnemonic = False
        Me.c112.UseVisualStyleBackColor = False
        '
        'c111
        '
        Me.c111.Appearance = System.Windows.Forms.Appearance.Button
        Me.c111.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c111.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c111.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c111.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c111.ForeColor = System.Drawing.Color.White
        Me.c111.Location = New System.Drawing.Point(465, 0)
        Me.c111.Margin = New System.Windows.Forms.Padding(0)
        Me.c111.Name = "c111"
        Me.c111.Size = New System.Drawing.Size(15, 23)
        Me.c111.TabIndex = 31
        Me.c111.Text = "o"
        Me.c111.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c111.UseCompatibleTextRendering = True
        Me.c111.UseMnemonic = False
        Me.c111.UseVisualStyleBackColor = False
        '
        'c110
        '
        Me.c110.Appearance = System.Windows.Forms.Appearance.Button
        Me.c110.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c110.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c110.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c110.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c110.ForeColor = System.Drawing.Color.White
        Me.c110.Location = New System.Drawing.Point(450, 0)
        Me.c110.Margin = New System.Windows.Forms.Padding(0)
        Me.c110.Name = "c110"
        Me.c110.Size = New System.Drawing.Size(15, 23)
        Me.c110.TabIndex = 30
        Me.c110.Text = "n"
        Me.c110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c110.UseCompatibleTextRendering = True
        Me.c110.UseMnemonic = False
        Me.c110.UseVisualStyleBackColor = False
        '
        'c109
        '
        Me.c109.Appearance = System.Windows.Forms.Appearance.Button
        Me.c109.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c109.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c109.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c109.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c109.ForeColor = System.Drawing.Color.White
        Me.c109.Location = New System.Drawing.Point(433, 0)
        Me.c109.Margin = New System.Windows.Forms.Padding(0)
        Me.c109.Name = "c109"
        Me.c109.Size = New System.Drawing.Size(17, 23)
        Me.c109.TabIndex = 29
        Me.c109.Text = "m"
        Me.c109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c109.UseCompatibleTextRendering = True
        Me.c109.UseMnemonic = False
        Me.c109.UseVisualStyleBackColor = False
        '
        'c108
        '
        Me.c108.Appearance = System.Windows.Forms.Appearance.Button
        Me.c108.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c108.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c108.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c108.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c108.ForeColor = System.Drawing.Color.White
        Me.c108.Location = New System.Drawing.Point(419, 0)
        Me.c108.Margin = New System.Windows.Forms.Padding(0)
        Me.c108.Name = "c108"
        Me.c108.Size = New System.Drawing.Size(14, 23)
        Me.c108.TabIndex = 28
        Me.c108.Text = "l"
        Me.c108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c108.UseCompatibleTextRendering = True
        Me.c108.UseMnemonic = False
        Me.c108.UseVisualStyleBackColor = False
        '
        'c107
        '
        Me.c107.Appearance = System.Windows.Forms.Appearance.Button
        Me.c107.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c107.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c107.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c107.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c107.ForeColor = System.Drawing.Color.White
        Me.c107.Location = New System.Drawing.Point(404, 0)
        Me.c107.Margin = New System.Windows.Forms.Padding(0)
        Me.c107.Name = "c107"
        Me.c107.Size = New System.Drawing.Size(15, 23)
        Me.c107.TabIndex = 27
        Me.c107.Text = "k"
        Me.c107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c107.UseCompatibleTextRendering = True
        Me.c107.UseMnemonic = False
        Me.c107.UseVisualStyleBackColor = False
        '
        'c106
        '
        Me.c106.Appearance = System.Windows.Forms.Appearance.Button
        Me.c106.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c106.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c106.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c106.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c106.ForeColor = System.Drawing.Color.White
        Me.c106.Location = New System.Drawing.Point(389, 0)
        Me.c106.Margin = New System.Windows.Forms.Padding(0)
        Me.c106.Name = "c106"
        Me.c106.Size = New System.Drawing.Size(15, 23)
        Me.c106.TabIndex = 26
        Me.c106.Text = "j"
        Me.c106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c106.UseCompatibleTextRendering = True
        Me.c106.UseMnemonic = False
        Me.c106.UseVisualStyleBackColor = False
        '
        'c105
        '
        Me.c105.Appearance = System.Windows.Forms.Appearance.Button
        Me.c105.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c105.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c105.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c105.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c105.ForeColor = System.Drawing.Color.White
        Me.c105.Location = New System.Drawing.Point(375, 0)
        Me.c105.Margin = New System.Windows.Forms.Padding(0)
        Me.c105.Name = "c105"
        Me.c105.Size = New System.Drawing.Size(14, 23)
        Me.c105.TabIndex = 25
        Me.c105.Text = "i"
        Me.c105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c105.UseCompatibleTextRendering = True
        Me.c105.UseMnemonic = False
        Me.c105.UseVisualStyleBackColor = False
        '
        'c104
        '
        Me.c104.Appearance = System.Windows.Forms.Appearance.Button
        Me.c104.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c104.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c104.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c104.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c104.ForeColor = System.Drawing.Color.White
        Me.c104.Location = New System.Drawing.Point(360, 0)
        Me.c104.Margin = New System.Windows.Forms.Padding(0)
        Me.c104.Name = "c104"
        Me.c104.Size = New System.Drawing.Size(15, 23)
        Me.c104.TabIndex = 24
        Me.c104.Text = "h"
        Me.c104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c104.UseCompatibleTextRendering = True
        Me.c104.UseMnemonic = False
        Me.c104.UseVisualStyleBackColor = False
        '
        'c103
        '
        Me.c103.Appearance = System.Windows.Forms.Appearance.Button
        Me.c103.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c103.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c103.FlatStyle = System.Windows.Forms.FlatStyle.Flat

    End Sub

End Class
