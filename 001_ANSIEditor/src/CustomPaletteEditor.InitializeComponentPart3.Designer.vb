Partial Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'ButtonWithBorder4
        '
        Me.ButtonWithBorder4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder4.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder4.Location = New System.Drawing.Point(50, 0)
        Me.ButtonWithBorder4.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder4.Name = "ButtonWithBorder4"
        Me.ButtonWithBorder4.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder4.TabIndex = 5
        Me.ButtonWithBorder4.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder5
        '
        Me.ButtonWithBorder5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder5.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder5.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder5.Location = New System.Drawing.Point(60, 0)
        Me.ButtonWithBorder5.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder5.Name = "ButtonWithBorder5"
        Me.ButtonWithBorder5.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder5.TabIndex = 6
        Me.ButtonWithBorder5.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder6
        '
        Me.ButtonWithBorder6.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder6.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder6.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder6.Location = New System.Drawing.Point(70, 0)
        Me.ButtonWithBorder6.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder6.Name = "ButtonWithBorder6"
        Me.ButtonWithBorder6.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder6.TabIndex = 7
        Me.ButtonWithBorder6.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder7
        '
        Me.ButtonWithBorder7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder7.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder7.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder7.Location = New System.Drawing.Point(80, 0)
        Me.ButtonWithBorder7.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder7.Name = "ButtonWithBorder7"
        Me.ButtonWithBorder7.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder7.TabIndex = 8
        Me.ButtonWithBorder7.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder8
        '
        Me.ButtonWithBorder8.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder8.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder8.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder8.Location = New System.Drawing.Point(90, 0)
        Me.ButtonWithBorder8.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder8.Name = "ButtonWithBorder8"
        Me.ButtonWithBorder8.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder8.TabIndex = 9
        Me.ButtonWithBorder8.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder9
        '
        Me.ButtonWithBorder9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder9.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder9.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder9.Location = New System.Drawing.Point(100, 0)
        Me.ButtonWithBorder9.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder9.Name = "ButtonWithBorder9"
        Me.ButtonWithBorder9.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder9.TabIndex = 10
        Me.ButtonWithBorder9.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder10
        '
        Me.ButtonWithBorder10.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder10.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder10.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder10.Location = New System.Drawing.Point(110, 0)
        Me.ButtonWithBorder10.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder10.Name = "ButtonWithBorder10"
        Me.ButtonWithBorder10.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder10.TabIndex = 11
        Me.ButtonWithBorder10.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder11
        '
        Me.ButtonWithBorder11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder11.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder11.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder11.Location = New System.Drawing.Point(120, 0)
        Me.ButtonWithBorder11.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder11.Name = "ButtonWithBorder11"
        Me.ButtonWithBorder11.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder11.TabIndex = 12
        Me.ButtonWithBorder11.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder12
        '
        Me.ButtonWithBorder12.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder12.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder12.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder12.Location = New System.Drawing.Point(130, 0)
        Me.ButtonWithBorder12.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder12.Name = "ButtonWithBorder12"
        Me.ButtonWithBorder12.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder12.TabIndex = 13
        Me.ButtonWithBorder12.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder13
        '
        Me.ButtonWithBorder13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder13.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder13.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder13.Location = New System.Drawing.Point(140, 0)
        Me.ButtonWithBorder13.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder13.Name = "ButtonWithBorder13"
        Me.ButtonWithBorder13.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder13.TabIndex = 14
        Me.ButtonWithBorder13.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder16
        '
        Me.ButtonWithBorder16.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder16.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder16.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder16.Location = New System.Drawing.Point(150, 0)
        Me.ButtonWithBorder16.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder16.Name = "ButtonWithBorder16"
        Me.ButtonWithBorder16.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder16.TabIndex = 17
        Me.ButtonWithBorder16.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder17
        '
        Me.ButtonWithBorder17.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder17.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder17.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder17.Location = New System.Drawing.Point(160, 0)
        Me.ButtonWithBorder17.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder17.Name = "ButtonWithBorder17"
        Me.ButtonWithBorder17.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder17.TabIndex = 18
        Me.ButtonWithBorder17.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder18
        '
        Me.ButtonWithBorder18.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder18.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder18.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder18.Location = New System.Drawing.Point(170, 0)
        Me.ButtonWithBorder18.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder18.Name = "ButtonWithBorder18"
        Me.ButtonWithBorder18.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder18.TabIndex = 19
        Me.ButtonWithBorder18.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder19
        '
        Me.ButtonWithBorder19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder19.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder19.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder19.Location = New System.Drawing.Point(180, 0)
        Me.ButtonWithBorder19.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder19.Name = "ButtonWithBorder19"
        Me.ButtonWithBorder19.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder19.TabIndex = 20
        Me.ButtonWithBorder19.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder22
        '
        Me.ButtonWithBorder22.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder22.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder22.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder22.Location = New System.Drawing.Point(190, 0)
        Me.ButtonWithBorder22.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder22.Name = "ButtonWithBorder22"
        Me.ButtonWithBorder22.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder22.TabIndex = 23
        Me.ButtonWithBorder22.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder24
        '
        Me.ButtonWithBorder24.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder24.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder24.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder24.Location = New System.Drawing.Point(0, 10)
        Me.ButtonWithBorder24.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder24.Name = "ButtonWithBorder24"
        Me.ButtonWithBorder24.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder24.TabIndex = 25
        Me.ButtonWithBorder24.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder25
        '
        Me.ButtonWithBorder25.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder25.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder25.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder25.Location = New System.Drawing.Point(10, 10)
        Me.ButtonWithBorder25.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder25.Name = "ButtonWithBorder25"
        Me.ButtonWithBorder25.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder25.TabIndex = 26
        Me.ButtonWithBorder25.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder26
        '
        Me.ButtonWithBorder26.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder26.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder26.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder26.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder26.Location = New System.Drawing.Point(20, 10)
        Me.ButtonWithBorder26.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder26.Name = "ButtonWithBorder26"
        Me.ButtonWithBorder26.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder26.TabIndex = 27
        Me.ButtonWithBorder26.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder27
        '
        Me.ButtonWithBorder27.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder27.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder27.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder27.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder27.Location = New System.Drawing.Point(30, 10)
        Me.ButtonWithBorder27.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder27.Name = "ButtonWithBorder27"
        Me.ButtonWithBorder27.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder27.TabIndex = 28
        Me.ButtonWithBorder27.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder28
        '
        Me.ButtonWithBorder28.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder28.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder28.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder28.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder28.Location = New System.Drawing.Point(40, 10)
        Me.ButtonWithBorder28.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder28.Name = "ButtonWithBorder28"
        Me.ButtonWithBorder28.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder28.TabIndex = 29
        Me.ButtonWithBorder28.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder29
        '
        Me.ButtonWithBorder29.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder29.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder29.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder29.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder29.Location = New System.Drawing.Point(50, 10)
        Me.ButtonWithBorder29.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder29.Name = "ButtonWithBorder29"
        Me.ButtonWithBorder29.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder29.TabIndex = 30
        Me.ButtonWithBorder29.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder30
        '
        Me.ButtonWithBorder30.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder30.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder30.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder30.Location = New System.Drawing.Point(60, 10)
        Me.ButtonWithBorder30.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder30.Name = "ButtonWithBorder30"
        Me.ButtonWithBorder30.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder30.TabIndex = 31
        Me.ButtonWithBorder30.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder15
        '
        Me.ButtonWithBorder15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder15.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder15.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder15.Location = New System.Drawing.Point(70, 10)
        Me.ButtonWithBorder15.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder15.Name = "ButtonWithBorder15"
        Me.ButtonWithBorder15.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder15.TabIndex = 32
        Me.ButtonWithBorder15.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder14
        '
        Me.ButtonWithBorder14.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder14.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder14.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder14.Location = New System.Drawing.Point(80, 10)
        Me.ButtonWithBorder14.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder14.Name = "ButtonWithBorder14"
        Me.ButtonWithBorder14.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder14.TabIndex = 15
        Me.ButtonWithBorder14.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder31
        '
        Me.ButtonWithBorder31.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder31.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder31.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder31.Location = New System.Drawing.Point(90, 10)
        Me.ButtonWithBorder31.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder31.Name = "ButtonWithBorder31"
        Me.ButtonWithBorder31.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder31.TabIndex = 33
        Me.ButtonWithBorder31.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder32
        '
        Me.ButtonWithBorder32.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder32.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder32.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder32.Location = New System.Drawing.Point(100, 10)
        Me.ButtonWithBorder32.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder32.Name = "ButtonWithBorder32"
        Me.ButtonWithBorder32.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder32.TabIndex = 34
        Me.ButtonWithBorder32.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder33
        '
        Me.ButtonWithBorder33.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder33.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder33.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder33.Location = New System.Drawing.Point(110, 10)
        Me.ButtonWithBorder33.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder33.Name = "ButtonWithBorder33"
        Me.ButtonWithBorder33.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder33.TabIndex = 35
        Me.ButtonWithBorder33.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder34
        '
        Me.ButtonWithBorder34.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder34.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder34.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder34.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder34.Location = New System.Drawing.Point(120, 10)
        Me.ButtonWithBorder34.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder34.Name = "ButtonWithBorder34"
        Me.ButtonWithBorder34.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder34.TabIndex = 36
        Me.ButtonWithBorder34.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder35
        '
        Me.ButtonWithBorder35.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder35.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder35.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder35.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder35.Location = New System.Drawing.Point(130, 10)
        Me.ButtonWithBorder35.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder35.Name = "ButtonWithBorder35"
        Me.ButtonWithBorder35.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder35.TabIndex = 37
        Me.ButtonWithBorder35.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder36
        '
        Me.ButtonWithBorder36.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder36.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder36.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder36.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder36.Location = New System.Drawing.Point(140, 10)
        Me.ButtonWithBorder36.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder36.Name = "ButtonWithBorder36"
        Me.ButtonWithBorder36.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder36.TabIndex = 38
        Me.ButtonWithBorder36.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder37
        '
        Me.ButtonWithBorder37.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder37.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder37.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder37.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder37.Location = New System.Drawing.Point(150, 10)
        Me.ButtonWithBorder37.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder37.Name = "ButtonWithBorder37"
        Me.ButtonWithBorder37.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder37.TabIndex = 39
        Me.ButtonWithBorder37.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder38
        '
        Me.ButtonWithBorder38.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder38.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder38.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder38.Location = New System.Drawing.Point(160, 10)
        Me.ButtonWithBorder38.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder38.Name = "ButtonWithBorder38"
        Me.ButtonWithBorder38.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder38.TabIndex = 40
        Me.ButtonWithBorder38.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder39
        '
        Me.ButtonWithBorder39.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder39.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder39.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder39.Location = New System.Drawing.Point(170, 10)
        Me.ButtonWithBorder39.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder39.Name = "ButtonWithBorder39"
        Me.ButtonWithBorder39.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder39.TabIndex = 41
        Me.ButtonWithBorder39.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder40
        '
        Me.ButtonWithBorder40.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder40.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder40.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder40.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder40.Location = New System.Drawing.Point(180, 10)
        Me.ButtonWithBorder40.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder40.Name = "ButtonWithBorder40"
        Me.ButtonWithBorder40.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder40.TabIndex = 42
        Me.ButtonWithBorder40.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder41
        '
        Me.ButtonWithBorder41.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder41.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder41.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder41.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder41.Location = New System.Drawing.Point(190, 10)
        Me.ButtonWithBorder41.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder41.Name = "ButtonWithBorder41"
        Me.ButtonWithBorder41.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder41.TabIndex = 43
        Me.ButtonWithBorder41.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder43
        '
        Me.ButtonWithBorder43.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder43.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder43.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder43.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder43.Location = New System.Drawing.Point(0, 20)
        Me.ButtonWithBorder43.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder43.Name = "ButtonWithBorder43"
        Me.ButtonWithBorder43.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder43.TabIndex = 45
        Me.ButtonWithBorder43.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder44
        '
        Me.ButtonWithBorder44.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder44.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder44.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder44.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder44.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder44.Location = New System.Drawing.Point(10, 20)
        Me.ButtonWithBorder44.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder44.Name = "ButtonWithBorder44"
        Me.ButtonWithBorder44.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder44.TabIndex = 46
        Me.ButtonWithBorder44.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder45
        '
        Me.ButtonWithBorder45.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder45.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder45.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder45.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder45.Location = New System.Drawing.Point(20, 20)
        Me.ButtonWithBorder45.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder45.Name = "ButtonWithBorder45"
        Me.ButtonWithBorder45.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder45.TabIndex = 47
        Me.ButtonWithBorder45.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder46
        '
        Me.ButtonWithBorder46.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder46.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder46.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder46.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder46.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder46.Location = New System.Drawing.Point(30, 20)
        Me.ButtonWithBorder46.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder46.Name = "ButtonWithBorder46"
        Me.ButtonWithBorder46.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder46.TabIndex = 48
        Me.ButtonWithBorder46.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder48
        '
        Me.ButtonWithBorder48.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder48.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder48.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder48.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder48.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder48.Location = New System.Drawing.Point(40, 20)
        Me.ButtonWithBorder48.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder48.Name = "ButtonWithBorder48"
        Me.ButtonWithBorder48.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder48.TabIndex = 50
        Me.ButtonWithBorder48.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder49
        '
        Me.ButtonWithBorder49.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder49.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder49.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder49.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder49.Location = New System.Drawing.Point(50, 20)
        Me.ButtonWithBorder49.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder49.Name = "ButtonWithBorder49"
        Me.ButtonWithBorder49.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder49.TabIndex = 51
        Me.ButtonWithBorder49.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder50
        '
        Me.ButtonWithBorder50.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder50.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder50.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder50.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder50.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder50.Location = New System.Drawing.Point(60, 20)
        Me.ButtonWithBorder50.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder50.Name = "ButtonWithBorder50"
        Me.ButtonWithBorder50.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder50.TabIndex = 52
        Me.ButtonWithBorder50.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder51
        '
        Me.ButtonWithBorder51.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder51.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder51.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder51.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder51.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder51.Location = New System.Drawing.Point(70, 20)
        Me.ButtonWithBorder51.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder51.Name = "ButtonWithBorder51"
        Me.ButtonWithBorder51.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder51.TabIndex = 53
        Me.ButtonWithBorder51.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder52
        '
        Me.ButtonWithBorder52.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder52.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder52.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder52.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    End Sub
End Class
