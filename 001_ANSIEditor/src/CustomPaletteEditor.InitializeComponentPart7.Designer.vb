Partial Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        '
        'ButtonWithBorder176
        '
        Me.ButtonWithBorder176.TabIndex = 177
        Me.ButtonWithBorder176.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder177
        '
        Me.ButtonWithBorder177.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder177.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder177.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder177.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder177.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder177.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder177.Location = New System.Drawing.Point(170, 80)
        Me.ButtonWithBorder177.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder177.Name = "ButtonWithBorder177"
        Me.ButtonWithBorder177.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder177.TabIndex = 178
        Me.ButtonWithBorder177.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder178
        '
        Me.ButtonWithBorder178.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder178.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder178.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder178.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder178.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder178.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder178.Location = New System.Drawing.Point(180, 80)
        Me.ButtonWithBorder178.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder178.Name = "ButtonWithBorder178"
        Me.ButtonWithBorder178.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder178.TabIndex = 179
        Me.ButtonWithBorder178.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder179
        '
        Me.ButtonWithBorder179.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder179.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder179.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder179.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder179.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder179.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder179.Location = New System.Drawing.Point(190, 80)
        Me.ButtonWithBorder179.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder179.Name = "ButtonWithBorder179"
        Me.ButtonWithBorder179.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder179.TabIndex = 181
        Me.ButtonWithBorder179.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder180
        '
        Me.ButtonWithBorder180.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder180.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder180.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder180.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder180.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder180.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder180.Location = New System.Drawing.Point(0, 90)
        Me.ButtonWithBorder180.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder180.Name = "ButtonWithBorder180"
        Me.ButtonWithBorder180.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder180.TabIndex = 186
        Me.ButtonWithBorder180.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder181
        '
        Me.ButtonWithBorder181.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder181.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder181.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder181.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder181.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder181.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder181.Location = New System.Drawing.Point(10, 90)
        Me.ButtonWithBorder181.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder181.Name = "ButtonWithBorder181"
        Me.ButtonWithBorder181.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder181.TabIndex = 187
        Me.ButtonWithBorder181.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder182
        '
        Me.ButtonWithBorder182.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder182.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder182.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder182.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder182.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder182.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder182.Location = New System.Drawing.Point(20, 90)
        Me.ButtonWithBorder182.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder182.Name = "ButtonWithBorder182"
        Me.ButtonWithBorder182.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder182.TabIndex = 188
        Me.ButtonWithBorder182.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder183
        '
        Me.ButtonWithBorder183.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder183.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder183.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder183.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder183.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder183.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder183.Location = New System.Drawing.Point(30, 90)
        Me.ButtonWithBorder183.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder183.Name = "ButtonWithBorder183"
        Me.ButtonWithBorder183.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder183.TabIndex = 189
        Me.ButtonWithBorder183.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder184
        '
        Me.ButtonWithBorder184.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder184.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder184.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder184.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder184.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder184.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder184.Location = New System.Drawing.Point(40, 90)
        Me.ButtonWithBorder184.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder184.Name = "ButtonWithBorder184"
        Me.ButtonWithBorder184.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder184.TabIndex = 190
        Me.ButtonWithBorder184.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder185
        '
        Me.ButtonWithBorder185.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder185.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder185.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder185.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder185.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder185.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder185.Location = New System.Drawing.Point(50, 90)
        Me.ButtonWithBorder185.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder185.Name = "ButtonWithBorder185"
        Me.ButtonWithBorder185.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder185.TabIndex = 191
        Me.ButtonWithBorder185.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder186
        '
        Me.ButtonWithBorder186.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder186.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder186.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder186.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder186.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder186.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder186.Location = New System.Drawing.Point(60, 90)
        Me.ButtonWithBorder186.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder186.Name = "ButtonWithBorder186"
        Me.ButtonWithBorder186.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder186.TabIndex = 192
        Me.ButtonWithBorder186.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder187
        '
        Me.ButtonWithBorder187.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder187.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder187.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder187.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder187.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder187.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder187.Location = New System.Drawing.Point(70, 90)
        Me.ButtonWithBorder187.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder187.Name = "ButtonWithBorder187"
        Me.ButtonWithBorder187.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder187.TabIndex = 193
        Me.ButtonWithBorder187.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder188
        '
        Me.ButtonWithBorder188.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder188.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder188.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder188.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder188.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder188.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder188.Location = New System.Drawing.Point(80, 90)
        Me.ButtonWithBorder188.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder188.Name = "ButtonWithBorder188"
        Me.ButtonWithBorder188.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder188.TabIndex = 194
        Me.ButtonWithBorder188.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder189
        '
        Me.ButtonWithBorder189.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder189.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder189.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder189.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder189.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder189.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder189.Location = New System.Drawing.Point(90, 90)
        Me.ButtonWithBorder189.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder189.Name = "ButtonWithBorder189"
        Me.ButtonWithBorder189.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder189.TabIndex = 195
        Me.ButtonWithBorder189.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder190
        '
        Me.ButtonWithBorder190.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder190.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder190.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder190.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder190.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder190.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder190.Location = New System.Drawing.Point(100, 90)
        Me.ButtonWithBorder190.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder190.Name = "ButtonWithBorder190"
        Me.ButtonWithBorder190.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder190.TabIndex = 196
        Me.ButtonWithBorder190.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder191
        '
        Me.ButtonWithBorder191.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder191.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder191.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder191.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder191.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder191.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder191.Location = New System.Drawing.Point(110, 90)
        Me.ButtonWithBorder191.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder191.Name = "ButtonWithBorder191"
        Me.ButtonWithBorder191.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder191.TabIndex = 197
        Me.ButtonWithBorder191.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder192
        '
        Me.ButtonWithBorder192.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder192.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder192.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder192.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder192.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder192.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder192.Location = New System.Drawing.Point(120, 90)
        Me.ButtonWithBorder192.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder192.Name = "ButtonWithBorder192"
        Me.ButtonWithBorder192.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder192.TabIndex = 198
        Me.ButtonWithBorder192.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder193
        '
        Me.ButtonWithBorder193.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder193.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder193.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder193.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder193.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder193.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder193.Location = New System.Drawing.Point(130, 90)
        Me.ButtonWithBorder193.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder193.Name = "ButtonWithBorder193"
        Me.ButtonWithBorder193.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder193.TabIndex = 199
        Me.ButtonWithBorder193.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder194
        '
        Me.ButtonWithBorder194.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder194.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder194.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder194.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder194.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder194.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder194.Location = New System.Drawing.Point(140, 90)
        Me.ButtonWithBorder194.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder194.Name = "ButtonWithBorder194"
        Me.ButtonWithBorder194.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder194.TabIndex = 200
        Me.ButtonWithBorder194.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder195
        '
        Me.ButtonWithBorder195.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder195.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder195.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder195.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder195.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder195.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder195.Location = New System.Drawing.Point(150, 90)
        Me.ButtonWithBorder195.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder195.Name = "ButtonWithBorder195"
        Me.ButtonWithBorder195.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder195.TabIndex = 202
        Me.ButtonWithBorder195.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder196
        '
        Me.ButtonWithBorder196.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder196.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder196.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder196.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder196.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder196.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder196.Location = New System.Drawing.Point(160, 90)
        Me.ButtonWithBorder196.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder196.Name = "ButtonWithBorder196"
        Me.ButtonWithBorder196.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder196.TabIndex = 203
        Me.ButtonWithBorder196.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder197
        '
        Me.ButtonWithBorder197.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder197.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder197.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder197.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder197.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder197.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder197.Location = New System.Drawing.Point(170, 90)
        Me.ButtonWithBorder197.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder197.Name = "ButtonWithBorder197"
        Me.ButtonWithBorder197.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder197.TabIndex = 204
        Me.ButtonWithBorder197.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder198
        '
        Me.ButtonWithBorder198.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder198.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder198.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder198.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder198.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder198.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder198.Location = New System.Drawing.Point(180, 90)
        Me.ButtonWithBorder198.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder198.Name = "ButtonWithBorder198"
        Me.ButtonWithBorder198.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder198.TabIndex = 205
        Me.ButtonWithBorder198.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder199
        '
        Me.ButtonWithBorder199.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder199.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder199.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder199.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder199.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder199.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder199.Location = New System.Drawing.Point(190, 90)
        Me.ButtonWithBorder199.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder199.Name = "ButtonWithBorder199"
        Me.ButtonWithBorder199.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder199.TabIndex = 206
        Me.ButtonWithBorder199.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder200
        '
        Me.ButtonWithBorder200.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder200.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder200.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder200.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder200.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder200.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder200.Location = New System.Drawing.Point(0, 100)
        Me.ButtonWithBorder200.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder200.Name = "ButtonWithBorder200"
        Me.ButtonWithBorder200.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder200.TabIndex = 208
        Me.ButtonWithBorder200.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder201
        '
        Me.ButtonWithBorder201.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder201.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder201.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder201.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder201.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder201.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder201.Location = New System.Drawing.Point(10, 100)
        Me.ButtonWithBorder201.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder201.Name = "ButtonWithBorder201"
        Me.ButtonWithBorder201.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder201.TabIndex = 209
        Me.ButtonWithBorder201.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder202
        '
        Me.ButtonWithBorder202.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder202.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder202.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder202.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder202.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder202.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder202.Location = New System.Drawing.Point(20, 100)
        Me.ButtonWithBorder202.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder202.Name = "ButtonWithBorder202"
        Me.ButtonWithBorder202.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder202.TabIndex = 210
        Me.ButtonWithBorder202.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder203
        '
        Me.ButtonWithBorder203.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder203.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder203.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder203.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder203.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder203.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder203.Location = New System.Drawing.Point(30, 100)
        Me.ButtonWithBorder203.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder203.Name = "ButtonWithBorder203"
        Me.ButtonWithBorder203.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder203.TabIndex = 211
        Me.ButtonWithBorder203.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder204
        '
        Me.ButtonWithBorder204.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder204.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder204.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder204.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder204.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder204.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder204.Location = New System.Drawing.Point(40, 100)
        Me.ButtonWithBorder204.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder204.Name = "ButtonWithBorder204"
        Me.ButtonWithBorder204.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder204.TabIndex = 212
        Me.ButtonWithBorder204.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder205
        '
        Me.ButtonWithBorder205.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder205.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder205.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder205.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder205.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder205.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder205.Location = New System.Drawing.Point(50, 100)
        Me.ButtonWithBorder205.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder205.Name = "ButtonWithBorder205"
        Me.ButtonWithBorder205.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder205.TabIndex = 213
        Me.ButtonWithBorder205.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder206
        '
        Me.ButtonWithBorder206.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder206.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder206.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder206.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder206.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder206.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder206.Location = New System.Drawing.Point(60, 100)
        Me.ButtonWithBorder206.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder206.Name = "ButtonWithBorder206"
        Me.ButtonWithBorder206.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder206.TabIndex = 214
        Me.ButtonWithBorder206.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder207
        '
        Me.ButtonWithBorder207.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder207.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder207.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder207.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder207.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder207.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder207.Location = New System.Drawing.Point(70, 100)
        Me.ButtonWithBorder207.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder207.Name = "ButtonWithBorder207"
        Me.ButtonWithBorder207.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder207.TabIndex = 215
        Me.ButtonWithBorder207.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder208
        '
        Me.ButtonWithBorder208.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder208.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder208.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder208.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder208.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder208.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder208.Location = New System.Drawing.Point(80, 100)
        Me.ButtonWithBorder208.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder208.Name = "ButtonWithBorder208"
        Me.ButtonWithBorder208.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder208.TabIndex = 216
        Me.ButtonWithBorder208.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder209
        '
        Me.ButtonWithBorder209.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder209.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder209.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder209.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder209.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder209.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder209.Location = New System.Drawing.Point(90, 100)
        Me.ButtonWithBorder209.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder209.Name = "ButtonWithBorder209"
        Me.ButtonWithBorder209.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder209.TabIndex = 207
        Me.ButtonWithBorder209.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder210
        '
        Me.ButtonWithBorder210.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder210.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder210.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder210.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder210.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder210.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder210.Location = New System.Drawing.Point(100, 100)
        Me.ButtonWithBorder210.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder210.Name = "ButtonWithBorder210"
        Me.ButtonWithBorder210.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder210.TabIndex = 182
        Me.ButtonWithBorder210.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder211
        '
        Me.ButtonWithBorder211.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder211.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder211.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder211.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder211.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder211.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder211.Location = New System.Drawing.Point(110, 100)
        Me.ButtonWithBorder211.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder211.Name = "ButtonWithBorder211"
        Me.ButtonWithBorder211.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder211.TabIndex = 201
        Me.ButtonWithBorder211.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder212
        '
        Me.ButtonWithBorder212.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder212.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder212.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder212.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder212.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder212.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder212.Location = New System.Drawing.Point(120, 100)
        Me.ButtonWithBorder212.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder212.Name = "ButtonWithBorder212"
        Me.ButtonWithBorder212.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder212.TabIndex = 183
        Me.ButtonWithBorder212.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder213
        '
        Me.ButtonWithBorder213.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder213.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder213.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder213.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder213.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder213.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder213.Location = New System.Drawing.Point(130, 100)
        Me.ButtonWithBorder213.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder213.Name = "ButtonWithBorder213"
        Me.ButtonWithBorder213.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder213.TabIndex = 184
        Me.ButtonWithBorder213.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder214
        '
        Me.ButtonWithBorder214.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder214.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder214.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder214.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder214.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder214.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder214.Location = New System.Drawing.Point(140, 100)
        Me.ButtonWithBorder214.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder214.Name = "ButtonWithBorder214"
        Me.ButtonWithBorder214.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder214.TabIndex = 185
        Me.ButtonWithBorder214.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder215
        '
        Me.ButtonWithBorder215.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder215.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder215.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder215.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder215.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder215.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder215.Location = New System.Drawing.Point(150, 100)
        Me.ButtonWithBorder215.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder215.Name = "ButtonWithBorder215"
        Me.ButtonWithBorder215.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder215.TabIndex = 220
        Me.ButtonWithBorder215.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder216
        '
        Me.ButtonWithBorder216.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder216.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder216.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder216.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder216.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder216.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder216.Location = New System.Drawing.Point(160, 100)
        Me.ButtonWithBorder216.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder216.Name = "ButtonWithBorder216"
        Me.ButtonWithBorder216.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder216.TabIndex = 217
        Me.ButtonWithBorder216.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder217
        '
        Me.ButtonWithBorder217.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder217.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder217.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder217.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder217.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder217.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder217.Location = New System.Drawing.Point(170, 100)
        Me.ButtonWithBorder217.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder217.Name = "ButtonWithBorder217"
        Me.ButtonWithBorder217.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder217.TabIndex = 218
        Me.ButtonWithBorder217.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder218
        '
        Me.ButtonWithBorder218.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder218.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder218.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder218.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder218.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder218.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder218.Location = New System.Drawing.Point(180, 100)
        Me.ButtonWithBorder218.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder218.Name = "ButtonWithBorder218"
        Me.ButtonWithBorder218.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder218.TabIndex = 219
        Me.ButtonWithBorder218.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder219
        '
        Me.ButtonWithBorder219.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder219.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder219.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder219.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder219.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder219.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    End Sub

End Class
