Partial Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'ButtonWithBorder79
        '
        Me.ButtonWithBorder79.Location = New System.Drawing.Point(110, 40)
        Me.ButtonWithBorder79.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder79.Name = "ButtonWithBorder79"
        Me.ButtonWithBorder79.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder79.TabIndex = 81
        Me.ButtonWithBorder79.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder23
        '
        Me.ButtonWithBorder23.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder23.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder23.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder23.Location = New System.Drawing.Point(120, 40)
        Me.ButtonWithBorder23.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder23.Name = "ButtonWithBorder23"
        Me.ButtonWithBorder23.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder23.TabIndex = 24
        Me.ButtonWithBorder23.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder42
        '
        Me.ButtonWithBorder42.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder42.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder42.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder42.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder42.Location = New System.Drawing.Point(130, 40)
        Me.ButtonWithBorder42.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder42.Name = "ButtonWithBorder42"
        Me.ButtonWithBorder42.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder42.TabIndex = 44
        Me.ButtonWithBorder42.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder63
        '
        Me.ButtonWithBorder63.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder63.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder63.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder63.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder63.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder63.Location = New System.Drawing.Point(140, 40)
        Me.ButtonWithBorder63.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder63.Name = "ButtonWithBorder63"
        Me.ButtonWithBorder63.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder63.TabIndex = 65
        Me.ButtonWithBorder63.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder95
        '
        Me.ButtonWithBorder95.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder95.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder95.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder95.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder95.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder95.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder95.Location = New System.Drawing.Point(150, 40)
        Me.ButtonWithBorder95.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder95.Name = "ButtonWithBorder95"
        Me.ButtonWithBorder95.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder95.TabIndex = 100
        Me.ButtonWithBorder95.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder96
        '
        Me.ButtonWithBorder96.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder96.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder96.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder96.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder96.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder96.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder96.Location = New System.Drawing.Point(160, 40)
        Me.ButtonWithBorder96.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder96.Name = "ButtonWithBorder96"
        Me.ButtonWithBorder96.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder96.TabIndex = 97
        Me.ButtonWithBorder96.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder97
        '
        Me.ButtonWithBorder97.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder97.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder97.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder97.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder97.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder97.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder97.Location = New System.Drawing.Point(170, 40)
        Me.ButtonWithBorder97.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder97.Name = "ButtonWithBorder97"
        Me.ButtonWithBorder97.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder97.TabIndex = 98
        Me.ButtonWithBorder97.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder98
        '
        Me.ButtonWithBorder98.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder98.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder98.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder98.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder98.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder98.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder98.Location = New System.Drawing.Point(180, 40)
        Me.ButtonWithBorder98.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder98.Name = "ButtonWithBorder98"
        Me.ButtonWithBorder98.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder98.TabIndex = 99
        Me.ButtonWithBorder98.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder99
        '
        Me.ButtonWithBorder99.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder99.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder99.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder99.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder99.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder99.Location = New System.Drawing.Point(190, 40)
        Me.ButtonWithBorder99.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder99.Name = "ButtonWithBorder99"
        Me.ButtonWithBorder99.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder99.TabIndex = 101
        Me.ButtonWithBorder99.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder100
        '
        Me.ButtonWithBorder100.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder100.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder100.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder100.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder100.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder100.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder100.Location = New System.Drawing.Point(0, 50)
        Me.ButtonWithBorder100.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder100.Name = "ButtonWithBorder100"
        Me.ButtonWithBorder100.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder100.TabIndex = 105
        Me.ButtonWithBorder100.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder101
        '
        Me.ButtonWithBorder101.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder101.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder101.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder101.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder101.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder101.Location = New System.Drawing.Point(10, 50)
        Me.ButtonWithBorder101.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder101.Name = "ButtonWithBorder101"
        Me.ButtonWithBorder101.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder101.TabIndex = 106
        Me.ButtonWithBorder101.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder102
        '
        Me.ButtonWithBorder102.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder102.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder102.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder102.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder102.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder102.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder102.Location = New System.Drawing.Point(20, 50)
        Me.ButtonWithBorder102.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder102.Name = "ButtonWithBorder102"
        Me.ButtonWithBorder102.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder102.TabIndex = 107
        Me.ButtonWithBorder102.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder103
        '
        Me.ButtonWithBorder103.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder103.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder103.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder103.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder103.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder103.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder103.Location = New System.Drawing.Point(30, 50)
        Me.ButtonWithBorder103.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder103.Name = "ButtonWithBorder103"
        Me.ButtonWithBorder103.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder103.TabIndex = 108
        Me.ButtonWithBorder103.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder104
        '
        Me.ButtonWithBorder104.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder104.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder104.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder104.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder104.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder104.Location = New System.Drawing.Point(40, 50)
        Me.ButtonWithBorder104.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder104.Name = "ButtonWithBorder104"
        Me.ButtonWithBorder104.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder104.TabIndex = 109
        Me.ButtonWithBorder104.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder105
        '
        Me.ButtonWithBorder105.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder105.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder105.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder105.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder105.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder105.Location = New System.Drawing.Point(50, 50)
        Me.ButtonWithBorder105.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder105.Name = "ButtonWithBorder105"
        Me.ButtonWithBorder105.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder105.TabIndex = 110
        Me.ButtonWithBorder105.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder106
        '
        Me.ButtonWithBorder106.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder106.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder106.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder106.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder106.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder106.Location = New System.Drawing.Point(60, 50)
        Me.ButtonWithBorder106.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder106.Name = "ButtonWithBorder106"
        Me.ButtonWithBorder106.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder106.TabIndex = 111
        Me.ButtonWithBorder106.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder107
        '
        Me.ButtonWithBorder107.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder107.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder107.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder107.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder107.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder107.Location = New System.Drawing.Point(70, 50)
        Me.ButtonWithBorder107.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder107.Name = "ButtonWithBorder107"
        Me.ButtonWithBorder107.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder107.TabIndex = 112
        Me.ButtonWithBorder107.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder108
        '
        Me.ButtonWithBorder108.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder108.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder108.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder108.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder108.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder108.Location = New System.Drawing.Point(80, 50)
        Me.ButtonWithBorder108.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder108.Name = "ButtonWithBorder108"
        Me.ButtonWithBorder108.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder108.TabIndex = 102
        Me.ButtonWithBorder108.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder109
        '
        Me.ButtonWithBorder109.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder109.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder109.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder109.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder109.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder109.Location = New System.Drawing.Point(90, 50)
        Me.ButtonWithBorder109.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder109.Name = "ButtonWithBorder109"
        Me.ButtonWithBorder109.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder109.TabIndex = 113
        Me.ButtonWithBorder109.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder110
        '
        Me.ButtonWithBorder110.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder110.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder110.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder110.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder110.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder110.Location = New System.Drawing.Point(100, 50)
        Me.ButtonWithBorder110.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder110.Name = "ButtonWithBorder110"
        Me.ButtonWithBorder110.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder110.TabIndex = 114
        Me.ButtonWithBorder110.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder111
        '
        Me.ButtonWithBorder111.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder111.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder111.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder111.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder111.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder111.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder111.Location = New System.Drawing.Point(110, 50)
        Me.ButtonWithBorder111.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder111.Name = "ButtonWithBorder111"
        Me.ButtonWithBorder111.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder111.TabIndex = 115
        Me.ButtonWithBorder111.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder112
        '
        Me.ButtonWithBorder112.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder112.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder112.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder112.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder112.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder112.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder112.Location = New System.Drawing.Point(120, 50)
        Me.ButtonWithBorder112.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder112.Name = "ButtonWithBorder112"
        Me.ButtonWithBorder112.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder112.TabIndex = 116
        Me.ButtonWithBorder112.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder113
        '
        Me.ButtonWithBorder113.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder113.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder113.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder113.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder113.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder113.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder113.Location = New System.Drawing.Point(130, 50)
        Me.ButtonWithBorder113.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder113.Name = "ButtonWithBorder113"
        Me.ButtonWithBorder113.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder113.TabIndex = 117
        Me.ButtonWithBorder113.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder114
        '
        Me.ButtonWithBorder114.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder114.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder114.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder114.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder114.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder114.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder114.Location = New System.Drawing.Point(140, 50)
        Me.ButtonWithBorder114.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder114.Name = "ButtonWithBorder114"
        Me.ButtonWithBorder114.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder114.TabIndex = 118
        Me.ButtonWithBorder114.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder115
        '
        Me.ButtonWithBorder115.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder115.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder115.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder115.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder115.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder115.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder115.Location = New System.Drawing.Point(150, 50)
        Me.ButtonWithBorder115.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder115.Name = "ButtonWithBorder115"
        Me.ButtonWithBorder115.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder115.TabIndex = 119
        Me.ButtonWithBorder115.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder116
        '
        Me.ButtonWithBorder116.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder116.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder116.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder116.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder116.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder116.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder116.Location = New System.Drawing.Point(160, 50)
        Me.ButtonWithBorder116.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder116.Name = "ButtonWithBorder116"
        Me.ButtonWithBorder116.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder116.TabIndex = 120
        Me.ButtonWithBorder116.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder117
        '
        Me.ButtonWithBorder117.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder117.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder117.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder117.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder117.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder117.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder117.Location = New System.Drawing.Point(170, 50)
        Me.ButtonWithBorder117.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder117.Name = "ButtonWithBorder117"
        Me.ButtonWithBorder117.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder117.TabIndex = 121
        Me.ButtonWithBorder117.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder118
        '
        Me.ButtonWithBorder118.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder118.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder118.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder118.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder118.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder118.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder118.Location = New System.Drawing.Point(180, 50)
        Me.ButtonWithBorder118.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder118.Name = "ButtonWithBorder118"
        Me.ButtonWithBorder118.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder118.TabIndex = 122
        Me.ButtonWithBorder118.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder119
        '
        Me.ButtonWithBorder119.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder119.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder119.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder119.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder119.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder119.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder119.Location = New System.Drawing.Point(190, 50)
        Me.ButtonWithBorder119.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder119.Name = "ButtonWithBorder119"
        Me.ButtonWithBorder119.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder119.TabIndex = 123
        Me.ButtonWithBorder119.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder120
        '
        Me.ButtonWithBorder120.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder120.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder120.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder120.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder120.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder120.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder120.Location = New System.Drawing.Point(0, 60)
        Me.ButtonWithBorder120.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder120.Name = "ButtonWithBorder120"
        Me.ButtonWithBorder120.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder120.TabIndex = 125
        Me.ButtonWithBorder120.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder121
        '
        Me.ButtonWithBorder121.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder121.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder121.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder121.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder121.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder121.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder121.Location = New System.Drawing.Point(10, 60)
        Me.ButtonWithBorder121.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder121.Name = "ButtonWithBorder121"
        Me.ButtonWithBorder121.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder121.TabIndex = 126
        Me.ButtonWithBorder121.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder122
        '
        Me.ButtonWithBorder122.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder122.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder122.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder122.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder122.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder122.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder122.Location = New System.Drawing.Point(20, 60)
        Me.ButtonWithBorder122.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder122.Name = "ButtonWithBorder122"
        Me.ButtonWithBorder122.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder122.TabIndex = 127
        Me.ButtonWithBorder122.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder123
        '
        Me.ButtonWithBorder123.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder123.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder123.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder123.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder123.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder123.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder123.Location = New System.Drawing.Point(30, 60)
        Me.ButtonWithBorder123.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder123.Name = "ButtonWithBorder123"
        Me.ButtonWithBorder123.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder123.TabIndex = 128
        Me.ButtonWithBorder123.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder124
        '
        Me.ButtonWithBorder124.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder124.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder124.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder124.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder124.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder124.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder124.Location = New System.Drawing.Point(40, 60)
        Me.ButtonWithBorder124.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder124.Name = "ButtonWithBorder124"
        Me.ButtonWithBorder124.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder124.TabIndex = 130
        Me.ButtonWithBorder124.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder125
        '
        Me.ButtonWithBorder125.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder125.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder125.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder125.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder125.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder125.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder125.Location = New System.Drawing.Point(50, 60)
        Me.ButtonWithBorder125.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder125.Name = "ButtonWithBorder125"
        Me.ButtonWithBorder125.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder125.TabIndex = 131
        Me.ButtonWithBorder125.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder126
        '
        Me.ButtonWithBorder126.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder126.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder126.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder126.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder126.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder126.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder126.Location = New System.Drawing.Point(60, 60)
        Me.ButtonWithBorder126.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder126.Name = "ButtonWithBorder126"
        Me.ButtonWithBorder126.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder126.TabIndex = 132
        Me.ButtonWithBorder126.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder127
        '
        Me.ButtonWithBorder127.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder127.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder127.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder127.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder127.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder127.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder127.Location = New System.Drawing.Point(70, 60)
        Me.ButtonWithBorder127.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder127.Name = "ButtonWithBorder127"
        Me.ButtonWithBorder127.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder127.TabIndex = 133
        Me.ButtonWithBorder127.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder128
        '
        Me.ButtonWithBorder128.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder128.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder128.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder128.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder128.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder128.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder128.Location = New System.Drawing.Point(80, 60)
        Me.ButtonWithBorder128.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder128.Name = "ButtonWithBorder128"
        Me.ButtonWithBorder128.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder128.TabIndex = 134
        Me.ButtonWithBorder128.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder129
        '
        Me.ButtonWithBorder129.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder129.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder129.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder129.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder129.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder129.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder129.Location = New System.Drawing.Point(90, 60)
        Me.ButtonWithBorder129.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder129.Name = "ButtonWithBorder129"
        Me.ButtonWithBorder129.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder129.TabIndex = 135
        Me.ButtonWithBorder129.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder130
        '
        Me.ButtonWithBorder130.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder130.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder130.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder130.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder130.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder130.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder130.Location = New System.Drawing.Point(100, 60)
        Me.ButtonWithBorder130.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder130.Name = "ButtonWithBorder130"
        Me.ButtonWithBorder130.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder130.TabIndex = 136
        Me.ButtonWithBorder130.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder131
        '
        Me.ButtonWithBorder131.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder131.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder131.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder131.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder131.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder131.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder131.Location = New System.Drawing.Point(110, 60)
        Me.ButtonWithBorder131.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder131.Name = "ButtonWithBorder131"
        Me.ButtonWithBorder131.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder131.TabIndex = 137
        Me.ButtonWithBorder131.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder132
        '
        Me.ButtonWithBorder132.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder132.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder132.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder132.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder132.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder132.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder132.Location = New System.Drawing.Point(120, 60)
        Me.ButtonWithBorder132.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder132.Name = "ButtonWithBorder132"
        Me.ButtonWithBorder132.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder132.TabIndex = 138
        Me.ButtonWithBorder132.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder133
        '
        Me.ButtonWithBorder133.BackColor = System.Drawing.Color.Black
        Me.ButtonWithBorder133.BorderColor = System.Drawing.Color.Silver
        Me.ButtonWithBorder133.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonWithBorder133.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ButtonWithBorder133.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWithBorder133.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder133.Location = New System.Drawing.Point(130, 60)
        Me.ButtonWithBorder133.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonWithBorder133.Name = "ButtonWithBorder133"
        Me.ButtonWithBorder133.Size = New System.Drawing.Size(10, 10)
        Me.ButtonWithBorder133.TabIndex = 139
        Me.ButtonWithBorder133.UseVisualStyleBackColor = False
        '
        'ButtonWithBorder134
        '
        Me.ButtonWithBorder134.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonWithBorder134.BorderColor = System.Drawing.Color.Black
        Me.ButtonWithBorder134.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle


    End Sub

End Class
