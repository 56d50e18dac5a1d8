Partial Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        ButtonWithBorder219.Location = New System.Drawing.Point(190, 100)
        ButtonWithBorder219.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder219.Name = "ButtonWithBorder219"
        ButtonWithBorder219.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder219.TabIndex = 221
        ButtonWithBorder219.UseVisualStyleBackColor = False
        ButtonWithBorder221.BackColor = System.Drawing.Color.Black
        ButtonWithBorder221.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder221.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder221.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder221.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder221.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder221.Location = New System.Drawing.Point(0, 110)
        ButtonWithBorder221.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder221.Name = "ButtonWithBorder221"
        ButtonWithBorder221.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder221.TabIndex = 229
        ButtonWithBorder221.UseVisualStyleBackColor = False
        ButtonWithBorder222.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder222.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder222.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder222.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder222.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder222.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder222.Location = New System.Drawing.Point(10, 110)
        ButtonWithBorder222.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder222.Name = "ButtonWithBorder222"
        ButtonWithBorder222.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder222.TabIndex = 230
        ButtonWithBorder222.UseVisualStyleBackColor = False
        ButtonWithBorder223.BackColor = System.Drawing.Color.Black
        ButtonWithBorder223.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder223.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder223.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder223.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder223.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder223.Location = New System.Drawing.Point(20, 110)
        ButtonWithBorder223.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder223.Name = "ButtonWithBorder223"
        ButtonWithBorder223.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder223.TabIndex = 231
        ButtonWithBorder223.UseVisualStyleBackColor = False
        ButtonWithBorder224.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder224.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder224.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder224.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder224.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder224.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder224.Location = New System.Drawing.Point(30, 110)
        ButtonWithBorder224.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder224.Name = "ButtonWithBorder224"
        ButtonWithBorder224.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder224.TabIndex = 232
        ButtonWithBorder224.UseVisualStyleBackColor = False
        ButtonWithBorder225.BackColor = System.Drawing.Color.Black
        ButtonWithBorder225.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder225.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder225.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder225.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder225.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder225.Location = New System.Drawing.Point(40, 110)
        ButtonWithBorder225.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder225.Name = "ButtonWithBorder225"
        ButtonWithBorder225.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder225.TabIndex = 233
        ButtonWithBorder225.UseVisualStyleBackColor = False
        ButtonWithBorder226.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder226.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder226.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder226.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder226.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder226.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder226.Location = New System.Drawing.Point(50, 110)
        ButtonWithBorder226.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder226.Name = "ButtonWithBorder226"
        ButtonWithBorder226.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder226.TabIndex = 234
        ButtonWithBorder226.UseVisualStyleBackColor = False
        ButtonWithBorder227.BackColor = System.Drawing.Color.Black
        ButtonWithBorder227.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder227.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder227.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder227.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder227.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder227.Location = New System.Drawing.Point(60, 110)
        ButtonWithBorder227.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder227.Name = "ButtonWithBorder227"
        ButtonWithBorder227.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder227.TabIndex = 235
        ButtonWithBorder227.UseVisualStyleBackColor = False
        ButtonWithBorder228.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder228.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder228.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder228.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder228.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder228.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder228.Location = New System.Drawing.Point(70, 110)
        ButtonWithBorder228.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder228.Name = "ButtonWithBorder228"
        ButtonWithBorder228.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder228.TabIndex = 236
        ButtonWithBorder228.UseVisualStyleBackColor = False
        ButtonWithBorder229.BackColor = System.Drawing.Color.Black
        ButtonWithBorder229.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder229.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder229.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder229.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder229.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder229.Location = New System.Drawing.Point(80, 110)
        ButtonWithBorder229.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder229.Name = "ButtonWithBorder229"
        ButtonWithBorder229.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder229.TabIndex = 227
        ButtonWithBorder229.UseVisualStyleBackColor = False
        ButtonWithBorder230.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder230.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder230.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder230.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder230.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder230.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder230.Location = New System.Drawing.Point(90, 110)
        ButtonWithBorder230.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder230.Name = "ButtonWithBorder230"
        ButtonWithBorder230.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder230.TabIndex = 222
        ButtonWithBorder230.UseVisualStyleBackColor = False
        ButtonWithBorder231.BackColor = System.Drawing.Color.Black
        ButtonWithBorder231.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder231.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder231.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder231.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder231.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder231.Location = New System.Drawing.Point(100, 110)
        ButtonWithBorder231.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder231.Name = "ButtonWithBorder231"
        ButtonWithBorder231.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder231.TabIndex = 226
        ButtonWithBorder231.UseVisualStyleBackColor = False
        ButtonWithBorder232.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder232.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder232.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder232.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder232.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder232.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder232.Location = New System.Drawing.Point(110, 110)
        ButtonWithBorder232.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder232.Name = "ButtonWithBorder232"
        ButtonWithBorder232.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder232.TabIndex = 223
        ButtonWithBorder232.UseVisualStyleBackColor = False
        ButtonWithBorder233.BackColor = System.Drawing.Color.Black
        ButtonWithBorder233.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder233.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder233.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder233.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder233.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder233.Location = New System.Drawing.Point(120, 110)
        ButtonWithBorder233.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder233.Name = "ButtonWithBorder233"
        ButtonWithBorder233.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder233.TabIndex = 224
        ButtonWithBorder233.UseVisualStyleBackColor = False
        ButtonWithBorder234.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder234.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder234.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder234.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder234.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder234.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder234.Location = New System.Drawing.Point(130, 110)
        ButtonWithBorder234.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder234.Name = "ButtonWithBorder234"
        ButtonWithBorder234.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder234.TabIndex = 225
        ButtonWithBorder234.UseVisualStyleBackColor = False
        ButtonWithBorder235.BackColor = System.Drawing.Color.Black
        ButtonWithBorder235.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder235.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder235.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder235.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder235.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder235.Location = New System.Drawing.Point(140, 110)
        ButtonWithBorder235.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder235.Name = "ButtonWithBorder235"
        ButtonWithBorder235.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder235.TabIndex = 240
        ButtonWithBorder235.UseVisualStyleBackColor = False
        ButtonWithBorder236.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder236.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder236.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder236.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder236.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder236.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder236.Location = New System.Drawing.Point(150, 110)
        ButtonWithBorder236.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder236.Name = "ButtonWithBorder236"
        ButtonWithBorder236.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder236.TabIndex = 237
        ButtonWithBorder236.UseVisualStyleBackColor = False
        ButtonWithBorder237.BackColor = System.Drawing.Color.Black
        ButtonWithBorder237.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder237.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder237.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder237.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder237.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder237.Location = New System.Drawing.Point(160, 110)
        ButtonWithBorder237.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder237.Name = "ButtonWithBorder237"
        ButtonWithBorder237.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder237.TabIndex = 238
        ButtonWithBorder237.UseVisualStyleBackColor = False
        ButtonWithBorder238.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder238.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder238.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder238.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder238.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder238.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder238.Location = New System.Drawing.Point(170, 110)
        ButtonWithBorder238.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder238.Name = "ButtonWithBorder238"
        ButtonWithBorder238.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder238.TabIndex = 239
        ButtonWithBorder238.UseVisualStyleBackColor = False
        ButtonWithBorder239.BackColor = System.Drawing.Color.Black
        ButtonWithBorder239.BorderColor = System.Drawing.Color.Silver
        ButtonWithBorder239.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder239.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder239.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder239.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder239.Location = New System.Drawing.Point(180, 110)
        ButtonWithBorder239.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder239.Name = "ButtonWithBorder239"
        ButtonWithBorder239.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder239.TabIndex = 241
        ButtonWithBorder239.UseVisualStyleBackColor = False
        ButtonWithBorder220.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder220.BorderColor = System.Drawing.Color.Black
        ButtonWithBorder220.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ButtonWithBorder220.ButtonBorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        ButtonWithBorder220.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        ButtonWithBorder220.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ButtonWithBorder220.Location = New System.Drawing.Point(190, 110)
        ButtonWithBorder220.Margin = New System.Windows.Forms.Padding(0)
        ButtonWithBorder220.Name = "ButtonWithBorder220"
        ButtonWithBorder220.Size = New System.Drawing.Size(10, 10)
        ButtonWithBorder220.TabIndex = 228
        ButtonWithBorder220.UseVisualStyleBackColor = False
        '
        'lblAddColors
        '
        Me.lblAddColors.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddColors.ForeColor = System.Drawing.Color.White
        Me.lblAddColors.Location = New System.Drawing.Point(9, 70)
        Me.lblAddColors.Name = "lblAddColors"
        Me.lblAddColors.Size = New System.Drawing.Size(133, 20)
        Me.lblAddColors.TabIndex = 10011
        Me.lblAddColors.Text = "Additional Colors"
        Me.lblAddColors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "pal"
        Me.SaveFileDialog1.Filter = "Color Palette (*.pal)|*.pal"
        Me.SaveFileDialog1.RestoreDirectory = True
        Me.SaveFileDialog1.Title = "Save Color Palette"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "pal"
        Me.OpenFileDialog1.Filter = "Color Palette (*.pal)|*.pal"
        Me.OpenFileDialog1.RestoreDirectory = True
        Me.OpenFileDialog1.Title = "Import Color Palette"
        '
        'ColorPicker1
        '
        Me.ColorPicker1.Color = System.Drawing.Color.Gray
        Me.ColorPicker1.Location = New System.Drawing.Point(320, 13)
        Me.ColorPicker1.Name = "ColorPicker1"
        Me.ColorPicker1.ShowCancelButton = False
        Me.ColorPicker1.ShowSelectButton = False
        Me.ColorPicker1.Size = New System.Drawing.Size(642, 291)
        Me.ColorPicker1.TabIndex = 10010
        '
        'labelSelColorID
        '
        Me.labelSelColorID.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSelColorID.ForeColor = System.Drawing.Color.White
        Me.labelSelColorID.Location = New System.Drawing.Point(228, 130)
        Me.labelSelColorID.Name = "labelSelColorID"
        Me.labelSelColorID.Size = New System.Drawing.Size(68, 20)
        Me.labelSelColorID.TabIndex = 10015
        Me.labelSelColorID.Text = "Selected"
        Me.labelSelColorID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.labelSelColorID, "Selected Color #")
        '
        'CustomPaletteEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1013, 329)
        Me.Controls.Add(Me.labelSelColorID)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.txtColorID)
        Me.Controls.Add(Me.lblAddColors)
        Me.Controls.Add(Me.ColorPicker1)
        Me.Controls.Add(Me.pAddColors)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.pPalSizeSelect)
        Me.Controls.Add(Me.pBaseColors)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "CustomPaletteEditor"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Palette Editor"
        Me.pBaseColors.ResumeLayout(False)
        Me.pPalSizeSelect.ResumeLayout(False)
        Me.pAddColors.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
