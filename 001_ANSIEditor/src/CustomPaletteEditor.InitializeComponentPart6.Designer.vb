Partial Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        '
        'ButtonWithBorder134
        '
        Me.ButtonWithBorder134.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder134.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder134.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder134.Location = New System.Drawing.Point(140, 60)
        Me.ButtonWithBorder134.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder134.Name = "ButtonWithBorder134"
        Me.ButtonWithBorder134.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder134.TabIndex = 140
        Me.ButtonWithBorder134.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder135
        '
        Me.ButtonWithBorder135.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder135.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder135.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder135.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder135.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder135.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder135.Location = New System.Drawing.Point(150, 60)
        Me.ButtonWithBorder135.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder135.Name = "ButtonWithBorder135"
        Me.ButtonWithBorder135.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder135.TabIndex = 141
        Me.ButtonWithBorder135.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder136
        '
        Me.ButtonWithBorder136.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder136.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder136.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder136.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder136.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder136.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder136.Location = New System.Drawing.Point(160, 60)
        Me.ButtonWithBorder136.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder136.Name = "ButtonWithBorder136"
        Me.ButtonWithBorder136.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder136.TabIndex = 142
        Me.ButtonWithBorder136.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder137
        '
        Me.ButtonWithBorder137.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder137.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder137.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder137.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder137.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder137.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder137.Location = New System.Drawing.Point(170, 60)
        Me.ButtonWithBorder137.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder137.Name = "ButtonWithBorder137"
        Me.ButtonWithBorder137.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder137.TabIndex = 143
        Me.ButtonWithBorder137.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder138
        '
        Me.ButtonWithBorder138.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder138.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder138.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder138.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder138.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder138.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder138.Location = New System.Drawing.Point(180, 60)
        Me.ButtonWithBorder138.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder138.Name = "ButtonWithBorder138"
        Me.ButtonWithBorder138.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder138.TabIndex = 144
        Me.ButtonWithBorder138.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder139
        '
        Me.ButtonWithBorder139.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder139.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder139.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder139.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder139.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder139.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder139.Location = New System.Drawing.Point(190, 60)
        Me.ButtonWithBorder139.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder139.Name = "ButtonWithBorder139"
        Me.ButtonWithBorder139.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder139.TabIndex = 129
        Me.ButtonWithBorder139.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder140
        '
        Me.ButtonWithBorder140.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder140.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder140.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder140.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder140.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder140.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder140.Location = New System.Drawing.Point(0, 70)
        Me.ButtonWithBorder140.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder140.Name = "ButtonWithBorder140"
        Me.ButtonWithBorder140.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder140.TabIndex = 146
        Me.ButtonWithBorder140.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder141
        '
        Me.ButtonWithBorder141.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder141.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder141.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder141.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder141.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder141.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder141.Location = New System.Drawing.Point(10, 70)
        Me.ButtonWithBorder141.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder141.Name = "ButtonWithBorder141"
        Me.ButtonWithBorder141.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder141.TabIndex = 147
        Me.ButtonWithBorder141.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder142
        '
        Me.ButtonWithBorder142.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder142.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder142.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder142.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder142.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder142.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder142.Location = New System.Drawing.Point(20, 70)
        Me.ButtonWithBorder142.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder142.Name = "ButtonWithBorder142"
        Me.ButtonWithBorder142.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder142.TabIndex = 148
        Me.ButtonWithBorder142.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder143
        '
        Me.ButtonWithBorder143.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder143.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder143.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder143.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder143.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder143.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder143.Location = New System.Drawing.Point(30, 70)
        Me.ButtonWithBorder143.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder143.Name = "ButtonWithBorder143"
        Me.ButtonWithBorder143.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder143.TabIndex = 149
        Me.ButtonWithBorder143.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder144
        '
        Me.ButtonWithBorder144.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder144.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder144.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder144.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder144.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder144.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder144.Location = New System.Drawing.Point(40, 70)
        Me.ButtonWithBorder144.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder144.Name = "ButtonWithBorder144"
        Me.ButtonWithBorder144.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder144.TabIndex = 150
        Me.ButtonWithBorder144.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder145
        '
        Me.ButtonWithBorder145.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder145.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder145.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder145.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder145.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder145.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder145.Location = New System.Drawing.Point(50, 70)
        Me.ButtonWithBorder145.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder145.Name = "ButtonWithBorder145"
        Me.ButtonWithBorder145.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder145.TabIndex = 151
        Me.ButtonWithBorder145.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder146
        '
        Me.ButtonWithBorder146.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder146.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder146.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder146.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder146.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder146.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder146.Location = New System.Drawing.Point(60, 70)
        Me.ButtonWithBorder146.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder146.Name = "ButtonWithBorder146"
        Me.ButtonWithBorder146.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder146.TabIndex = 152
        Me.ButtonWithBorder146.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder147
        '
        Me.ButtonWithBorder147.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder147.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder147.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder147.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder147.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder147.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder147.Location = New System.Drawing.Point(70, 70)
        Me.ButtonWithBorder147.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder147.Name = "ButtonWithBorder147"
        Me.ButtonWithBorder147.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder147.TabIndex = 153
        Me.ButtonWithBorder147.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder148
        '
        Me.ButtonWithBorder148.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder148.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder148.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder148.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder148.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder148.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder148.Location = New System.Drawing.Point(80, 70)
        Me.ButtonWithBorder148.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder148.Name = "ButtonWithBorder148"
        Me.ButtonWithBorder148.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder148.TabIndex = 154
        Me.ButtonWithBorder148.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder149
        '
        Me.ButtonWithBorder149.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder149.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder149.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder149.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder149.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder149.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder149.Location = New System.Drawing.Point(90, 70)
        Me.ButtonWithBorder149.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder149.Name = "ButtonWithBorder149"
        Me.ButtonWithBorder149.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder149.TabIndex = 155
        Me.ButtonWithBorder149.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder150
        '
        Me.ButtonWithBorder150.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder150.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder150.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder150.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder150.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder150.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder150.Location = New System.Drawing.Point(100, 70)
        Me.ButtonWithBorder150.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder150.Name = "ButtonWithBorder150"
        Me.ButtonWithBorder150.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder150.TabIndex = 156
        Me.ButtonWithBorder150.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder151
        '
        Me.ButtonWithBorder151.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder151.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder151.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder151.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder151.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder151.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder151.Location = New System.Drawing.Point(110, 70)
        Me.ButtonWithBorder151.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder151.Name = "ButtonWithBorder151"
        Me.ButtonWithBorder151.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder151.TabIndex = 157
        Me.ButtonWithBorder151.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder152
        '
        Me.ButtonWithBorder152.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder152.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder152.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder152.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder152.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder152.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder152.Location = New System.Drawing.Point(120, 70)
        Me.ButtonWithBorder152.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder152.Name = "ButtonWithBorder152"
        Me.ButtonWithBorder152.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder152.TabIndex = 158
        Me.ButtonWithBorder152.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder153
        '
        Me.ButtonWithBorder153.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder153.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder153.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder153.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder153.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder153.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder153.Location = New System.Drawing.Point(130, 70)
        Me.ButtonWithBorder153.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder153.Name = "ButtonWithBorder153"
        Me.ButtonWithBorder153.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder153.TabIndex = 159
        Me.ButtonWithBorder153.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder154
        '
        Me.ButtonWithBorder154.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder154.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder154.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder154.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder154.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder154.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder154.Location = New System.Drawing.Point(140, 70)
        Me.ButtonWithBorder154.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder154.Name = "ButtonWithBorder154"
        Me.ButtonWithBorder154.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder154.TabIndex = 160
        Me.ButtonWithBorder154.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder155
        '
        Me.ButtonWithBorder155.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder155.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder155.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder155.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder155.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder155.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder155.Location = New System.Drawing.Point(150, 70)
        Me.ButtonWithBorder155.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder155.Name = "ButtonWithBorder155"
        Me.ButtonWithBorder155.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder155.TabIndex = 162
        Me.ButtonWithBorder155.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder156
        '
        Me.ButtonWithBorder156.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder156.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder156.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder156.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder156.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder156.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder156.Location = New System.Drawing.Point(160, 70)
        Me.ButtonWithBorder156.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder156.Name = "ButtonWithBorder156"
        Me.ButtonWithBorder156.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder156.TabIndex = 163
        Me.ButtonWithBorder156.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder157
        '
        Me.ButtonWithBorder157.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder157.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder157.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder157.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder157.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder157.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder157.Location = New System.Drawing.Point(170, 70)
        Me.ButtonWithBorder157.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder157.Name = "ButtonWithBorder157"
        Me.ButtonWithBorder157.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder157.TabIndex = 164
        Me.ButtonWithBorder157.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder158
        '
        Me.ButtonWithBorder158.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder158.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder158.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder158.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder158.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder158.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder158.Location = New System.Drawing.Point(180, 70)
        Me.ButtonWithBorder158.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder158.Name = "ButtonWithBorder158"
        Me.ButtonWithBorder158.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder158.TabIndex = 165
        Me.ButtonWithBorder158.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder159
        '
        Me.ButtonWithBorder159.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder159.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder159.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder159.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder159.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder159.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder159.Location = New System.Drawing.Point(190, 70)
        Me.ButtonWithBorder159.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder159.Name = "ButtonWithBorder159"
        Me.ButtonWithBorder159.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder159.TabIndex = 166
        Me.ButtonWithBorder159.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder160
        '
        Me.ButtonWithBorder160.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder160.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder160.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder160.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder160.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder160.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder160.Location = New System.Drawing.Point(0, 80)
        Me.ButtonWithBorder160.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder160.Name = "ButtonWithBorder160"
        Me.ButtonWithBorder160.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder160.TabIndex = 168
        Me.ButtonWithBorder160.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder161
        '
        Me.ButtonWithBorder161.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder161.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder161.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder161.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder161.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder161.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder161.Location = New System.Drawing.Point(10, 80)
        Me.ButtonWithBorder161.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder161.Name = "ButtonWithBorder161"
        Me.ButtonWithBorder161.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder161.TabIndex = 169
        Me.ButtonWithBorder161.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder162
        '
        Me.ButtonWithBorder162.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder162.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder162.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder162.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder162.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder162.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder162.Location = New System.Drawing.Point(20, 80)
        Me.ButtonWithBorder162.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder162.Name = "ButtonWithBorder162"
        Me.ButtonWithBorder162.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder162.TabIndex = 170
        Me.ButtonWithBorder162.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder163
        '
        Me.ButtonWithBorder163.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder163.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder163.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder163.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder163.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder163.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder163.Location = New System.Drawing.Point(30, 80)
        Me.ButtonWithBorder163.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder163.Name = "ButtonWithBorder163"
        Me.ButtonWithBorder163.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder163.TabIndex = 171
        Me.ButtonWithBorder163.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder164
        '
        Me.ButtonWithBorder164.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder164.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder164.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder164.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder164.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder164.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder164.Location = New System.Drawing.Point(40, 80)
        Me.ButtonWithBorder164.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder164.Name = "ButtonWithBorder164"
        Me.ButtonWithBorder164.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder164.TabIndex = 172
        Me.ButtonWithBorder164.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder165
        '
        Me.ButtonWithBorder165.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder165.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder165.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder165.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder165.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder165.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder165.Location = New System.Drawing.Point(50, 80)
        Me.ButtonWithBorder165.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder165.Name = "ButtonWithBorder165"
        Me.ButtonWithBorder165.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder165.TabIndex = 173
        Me.ButtonWithBorder165.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder166
        '
        Me.ButtonWithBorder166.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder166.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder166.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder166.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder166.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder166.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder166.Location = New System.Drawing.Point(60, 80)
        Me.ButtonWithBorder166.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder166.Name = "ButtonWithBorder166"
        Me.ButtonWithBorder166.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder166.TabIndex = 174
        Me.ButtonWithBorder166.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder167
        '
        Me.ButtonWithBorder167.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder167.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder167.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder167.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder167.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder167.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder167.Location = New System.Drawing.Point(70, 80)
        Me.ButtonWithBorder167.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder167.Name = "ButtonWithBorder167"
        Me.ButtonWithBorder167.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder167.TabIndex = 175
        Me.ButtonWithBorder167.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder168
        '
        Me.ButtonWithBorder168.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder168.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder168.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder168.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder168.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder168.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder168.Location = New System.Drawing.Point(80, 80)
        Me.ButtonWithBorder168.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder168.Name = "ButtonWithBorder168"
        Me.ButtonWithBorder168.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder168.TabIndex = 176
        Me.ButtonWithBorder168.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder169
        '
        Me.ButtonWithBorder169.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder169.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder169.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder169.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder169.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder169.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder169.Location = New System.Drawing.Point(90, 80)
        Me.ButtonWithBorder169.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder169.Name = "ButtonWithBorder169"
        Me.ButtonWithBorder169.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder169.TabIndex = 167
        Me.ButtonWithBorder169.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder170
        '
        Me.ButtonWithBorder170.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder170.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder170.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder170.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder170.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder170.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder170.Location = New System.Drawing.Point(100, 80)
        Me.ButtonWithBorder170.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder170.Name = "ButtonWithBorder170"
        Me.ButtonWithBorder170.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder170.TabIndex = 103
        Me.ButtonWithBorder170.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder171
        '
        Me.ButtonWithBorder171.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder171.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder171.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder171.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder171.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder171.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder171.Location = New System.Drawing.Point(110, 80)
        Me.ButtonWithBorder171.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder171.Name = "ButtonWithBorder171"
        Me.ButtonWithBorder171.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder171.TabIndex = 161
        Me.ButtonWithBorder171.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder172
        '
        Me.ButtonWithBorder172.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder172.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder172.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder172.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder172.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder172.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder172.Location = New System.Drawing.Point(120, 80)
        Me.ButtonWithBorder172.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder172.Name = "ButtonWithBorder172"
        Me.ButtonWithBorder172.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder172.TabIndex = 104
        Me.ButtonWithBorder172.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder173
        '
        Me.ButtonWithBorder173.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder173.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder173.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder173.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder173.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder173.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder173.Location = New System.Drawing.Point(130, 80)
        Me.ButtonWithBorder173.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder173.Name = "ButtonWithBorder173"
        Me.ButtonWithBorder173.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder173.TabIndex = 124
        Me.ButtonWithBorder173.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder174
        '
        Me.ButtonWithBorder174.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder174.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder174.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder174.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder174.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder174.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder174.Location = New System.Drawing.Point(140, 80)
        Me.ButtonWithBorder174.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder174.Name = "ButtonWithBorder174"
        Me.ButtonWithBorder174.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder174.TabIndex = 145
        Me.ButtonWithBorder174.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder175
        '
        Me.ButtonWithBorder175.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder175.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder175.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder175.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder175.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder175.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder175.Location = New System.Drawing.Point(150, 80)
        Me.ButtonWithBorder175.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder175.Name = "ButtonWithBorder175"
        Me.ButtonWithBorder175.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder175.TabIndex = 180
        Me.ButtonWithBorder175.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder176
        '
        Me.ButtonWithBorder176.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder176.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder176.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder176.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder176.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder176.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder176.Location = New System.Drawing.Point(160, 80)
        Me.ButtonWithBorder176.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder176.Name = "ButtonWithBorder176"
        Me.ButtonWithBorder176.Size = New System.Drawing.Size(10, 10)
    End Sub
End Class
