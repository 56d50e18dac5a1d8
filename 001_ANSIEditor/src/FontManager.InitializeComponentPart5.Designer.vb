Partial Class FontManager
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FontManager))
        Me.c55.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c55.ForeColor = System.Drawing.Color.White
        Me.c55.Location = New System.Drawing.Point(330, 0)
        Me.c55.Margin = New System.Windows.Forms.Padding(0)
        Me.c55.Name = "c55"
        Me.c55.Size = New System.Drawing.Size(15, 22)
        Me.c55.TabIndex = 22
        Me.c55.Text = "7"
        Me.c55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c55.UseCompatibleTextRendering = True
        Me.c55.UseMnemonic = False
        Me.c55.UseVisualStyleBackColor = False
        Me.c54.Appearance = System.Windows.Forms.Appearance.Button
        Me.c54.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c54.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c54.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c54.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c54.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c54.ForeColor = System.Drawing.Color.White
        Me.c54.Location = New System.Drawing.Point(315, 0)
        Me.c54.Margin = New System.Windows.Forms.Padding(0)
        Me.c54.Name = "c54"
        Me.c54.Size = New System.Drawing.Size(15, 22)
        Me.c54.TabIndex = 21
        Me.c54.Text = "6"
        Me.c54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c54.UseCompatibleTextRendering = True
        Me.c54.UseMnemonic = False
        Me.c54.UseVisualStyleBackColor = False
        Me.c53.Appearance = System.Windows.Forms.Appearance.Button
        Me.c53.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c53.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c53.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c53.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c53.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c53.ForeColor = System.Drawing.Color.White
        Me.c53.Location = New System.Drawing.Point(300, 0)
        Me.c53.Margin = New System.Windows.Forms.Padding(0)
        Me.c53.Name = "c53"
        Me.c53.Size = New System.Drawing.Size(15, 22)
        Me.c53.TabIndex = 20
        Me.c53.Text = "5"
        Me.c53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c53.UseCompatibleTextRendering = True
        Me.c53.UseMnemonic = False
        Me.c53.UseVisualStyleBackColor = False
        Me.c52.Appearance = System.Windows.Forms.Appearance.Button
        Me.c52.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c52.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c52.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c52.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c52.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c52.ForeColor = System.Drawing.Color.White
        Me.c52.Location = New System.Drawing.Point(285, 0)
        Me.c52.Margin = New System.Windows.Forms.Padding(0)
        Me.c52.Name = "c52"
        Me.c52.Size = New System.Drawing.Size(15, 22)
        Me.c52.TabIndex = 19
        Me.c52.Text = "4"
        Me.c52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c52.UseCompatibleTextRendering = True
        Me.c52.UseMnemonic = False
        Me.c52.UseVisualStyleBackColor = False
        Me.c51.Appearance = System.Windows.Forms.Appearance.Button
        Me.c51.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c51.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c51.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c51.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c51.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c51.ForeColor = System.Drawing.Color.White
        Me.c51.Location = New System.Drawing.Point(270, 0)
        Me.c51.Margin = New System.Windows.Forms.Padding(0)
        Me.c51.Name = "c51"
        Me.c51.Size = New System.Drawing.Size(15, 22)
        Me.c51.TabIndex = 18
        Me.c51.Text = "3"
        Me.c51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c51.UseCompatibleTextRendering = True
        Me.c51.UseMnemonic = False
        Me.c51.UseVisualStyleBackColor = False
        Me.c50.Appearance = System.Windows.Forms.Appearance.Button
        Me.c50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c50.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c50.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c50.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c50.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c50.ForeColor = System.Drawing.Color.White
        Me.c50.Location = New System.Drawing.Point(255, 0)
        Me.c50.Margin = New System.Windows.Forms.Padding(0)
        Me.c50.Name = "c50"
        Me.c50.Size = New System.Drawing.Size(15, 22)
        Me.c50.TabIndex = 17
        Me.c50.Text = "2"
        Me.c50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c50.UseCompatibleTextRendering = True
        Me.c50.UseMnemonic = False
        Me.c50.UseVisualStyleBackColor = False
        Me.c49.Appearance = System.Windows.Forms.Appearance.Button
        Me.c49.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c49.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c49.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c49.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c49.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c49.ForeColor = System.Drawing.Color.White
        Me.c49.Location = New System.Drawing.Point(240, 0)
        Me.c49.Margin = New System.Windows.Forms.Padding(0)
        Me.c49.Name = "c49"
        Me.c49.Size = New System.Drawing.Size(15, 22)
        Me.c49.TabIndex = 16
        Me.c49.Text = "1"
        Me.c49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c49.UseCompatibleTextRendering = True
        Me.c49.UseMnemonic = False
        Me.c49.UseVisualStyleBackColor = False
        Me.c48.Appearance = System.Windows.Forms.Appearance.Button
        Me.c48.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c48.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c48.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c48.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c48.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c48.ForeColor = System.Drawing.Color.White
        Me.c48.Location = New System.Drawing.Point(225, 0)
        Me.c48.Margin = New System.Windows.Forms.Padding(0)
        Me.c48.Name = "c48"
        Me.c48.Size = New System.Drawing.Size(15, 22)
        Me.c48.TabIndex = 15
        Me.c48.Text = "0"
        Me.c48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c48.UseCompatibleTextRendering = True
        Me.c48.UseMnemonic = False
        Me.c48.UseVisualStyleBackColor = False
        Me.c47.Appearance = System.Windows.Forms.Appearance.Button
        Me.c47.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c47.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c47.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c47.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c47.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c47.ForeColor = System.Drawing.Color.White
        Me.c47.Location = New System.Drawing.Point(210, 0)
        Me.c47.Margin = New System.Windows.Forms.Padding(0)
        Me.c47.Name = "c47"
        Me.c47.Size = New System.Drawing.Size(15, 22)
        Me.c47.TabIndex = 14
        Me.c47.Text = "/"
        Me.c47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c47.UseCompatibleTextRendering = True
        Me.c47.UseMnemonic = False
        Me.c47.UseVisualStyleBackColor = False
        Me.c46.Appearance = System.Windows.Forms.Appearance.Button
        Me.c46.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c46.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c46.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c46.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c46.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c46.ForeColor = System.Drawing.Color.White
        Me.c46.Location = New System.Drawing.Point(195, 0)
        Me.c46.Margin = New System.Windows.Forms.Padding(0)
        Me.c46.Name = "c46"
        Me.c46.Size = New System.Drawing.Size(15, 22)
        Me.c46.TabIndex = 13
        Me.c46.Text = "."
        Me.c46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c46.UseCompatibleTextRendering = True
        Me.c46.UseMnemonic = False
        Me.c46.UseVisualStyleBackColor = False
        Me.c45.Appearance = System.Windows.Forms.Appearance.Button
        Me.c45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c45.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c45.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c45.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c45.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c45.ForeColor = System.Drawing.Color.White
        Me.c45.Location = New System.Drawing.Point(180, 0)
        Me.c45.Margin = New System.Windows.Forms.Padding(0)
        Me.c45.Name = "c45"
        Me.c45.Size = New System.Drawing.Size(15, 22)
        Me.c45.TabIndex = 12
        Me.c45.Text = "-"
        Me.c45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c45.UseCompatibleTextRendering = True
        Me.c45.UseMnemonic = False
        Me.c45.UseVisualStyleBackColor = False
        Me.c44.Appearance = System.Windows.Forms.Appearance.Button
        Me.c44.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c44.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c44.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c44.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c44.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c44.ForeColor = System.Drawing.Color.White
        Me.c44.Location = New System.Drawing.Point(165, 0)
        Me.c44.Margin = New System.Windows.Forms.Padding(0)
        Me.c44.Name = "c44"
        Me.c44.Size = New System.Drawing.Size(15, 22)
        Me.c44.TabIndex = 11
        Me.c44.Text = ","
        Me.c44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c44.UseCompatibleTextRendering = True
        Me.c44.UseMnemonic = False
        Me.c44.UseVisualStyleBackColor = False
        Me.c43.Appearance = System.Windows.Forms.Appearance.Button
        Me.c43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c43.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c43.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c43.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c43.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c43.ForeColor = System.Drawing.Color.White
        Me.c43.Location = New System.Drawing.Point(150, 0)
        Me.c43.Margin = New System.Windows.Forms.Padding(0)
        Me.c43.Name = "c43"
        Me.c43.Size = New System.Drawing.Size(15, 22)
        Me.c43.TabIndex = 10
        Me.c43.Text = "+"
        Me.c43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c43.UseCompatibleTextRendering = True
        Me.c43.UseMnemonic = False
        Me.c43.UseVisualStyleBackColor = False
        Me.c42.Appearance = System.Windows.Forms.Appearance.Button
        Me.c42.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c42.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c42.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c42.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c42.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c42.ForeColor = System.Drawing.Color.White
        Me.c42.Location = New System.Drawing.Point(135, 0)
        Me.c42.Margin = New System.Windows.Forms.Padding(0)
        Me.c42.Name = "c42"
        Me.c42.Size = New System.Drawing.Size(15, 22)
        Me.c42.TabIndex = 9
        Me.c42.Text = "*"
        Me.c42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c42.UseCompatibleTextRendering = True
        Me.c42.UseMnemonic = False
        Me.c42.UseVisualStyleBackColor = False
        Me.c41.Appearance = System.Windows.Forms.Appearance.Button
        Me.c41.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c41.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c41.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c41.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c41.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c41.ForeColor = System.Drawing.Color.White
        Me.c41.Location = New System.Drawing.Point(120, 0)
        Me.c41.Margin = New System.Windows.Forms.Padding(0)
        Me.c41.Name = "c41"
        Me.c41.Size = New System.Drawing.Size(15, 22)
        Me.c41.TabIndex = 8
        Me.c41.Text = ")"
        Me.c41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c41.UseCompatibleTextRendering = True
        Me.c41.UseMnemonic = False
        Me.c41.UseVisualStyleBackColor = False
        Me.c40.Appearance = System.Windows.Forms.Appearance.Button
        Me.c40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c40.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c40.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c40.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c40.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c40.ForeColor = System.Drawing.Color.White
        Me.c40.Location = New System.Drawing.Point(105, 0)
        Me.c40.Margin = New System.Windows.Forms.Padding(0)
        Me.c40.Name = "c40"
        Me.c40.Size = New System.Drawing.Size(15, 22)
        Me.c40.TabIndex = 7
        Me.c40.Text = "("
        Me.c40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c40.UseCompatibleTextRendering = True
        Me.c40.UseMnemonic = False
        Me.c40.UseVisualStyleBackColor = False
        Me.c39.Appearance = System.Windows.Forms.Appearance.Button
        Me.c39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c39.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c39.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c39.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c39.ForeColor = System.Drawing.Color.White
        Me.c39.Location = New System.Drawing.Point(92, 0)
        Me.c39.Margin = New System.Windows.Forms.Padding(0)
        Me.c39.Name = "c39"
        Me.c39.Size = New System.Drawing.Size(13, 22)
        Me.c39.TabIndex = 6
        Me.c39.Text = "'"
        Me.c39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c39.UseCompatibleTextRendering = True
        Me.c39.UseMnemonic = False
        Me.c39.UseVisualStyleBackColor = False
        Me.c38.Appearance = System.Windows.Forms.Appearance.Button
        Me.c38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c38.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c38.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c38.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c38.ForeColor = System.Drawing.Color.White
        Me.c38.Location = New System.Drawing.Point(77, 0)
        Me.c38.Margin = New System.Windows.Forms.Padding(0)
        Me.c38.Name = "c38"
        Me.c38.Size = New System.Drawing.Size(15, 22)
        Me.c38.TabIndex = 5
        Me.c38.Text = "&"
        Me.c38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c38.UseCompatibleTextRendering = True
        Me.c38.UseMnemonic = False
        Me.c38.UseVisualStyleBackColor = False
        Me.c37.Appearance = System.Windows.Forms.Appearance.Button
        Me.c37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c37.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c37.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c37.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c37.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c37.ForeColor = System.Drawing.Color.White
        Me.c37.Location = New System.Drawing.Point(60, 0)
        Me.c37.Margin = New System.Windows.Forms.Padding(0)
        Me.c37.Name = "c37"
        Me.c37.Size = New System.Drawing.Size(17, 22)
        Me.c37.TabIndex = 4
        Me.c37.Text = "%"
        Me.c37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c37.UseCompatibleTextRendering = True
        Me.c37.UseMnemonic = False
        Me.c37.UseVisualStyleBackColor = False
        Me.c34.Appearance = System.Windows.Forms.Appearance.Button
        Me.c34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c34.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c34.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c34.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c34.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c34.ForeColor = System.Drawing.Color.White
        Me.c34.Location = New System.Drawing.Point(15, 0)
        Me.c34.Margin = New System.Windows.Forms.Padding(0)
        Me.c34.Name = "c34"
        Me.c34.Size = New System.Drawing.Size(15, 22)
        Me.c34.TabIndex = 3
        Me.c34.Text = """"
        Me.c34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c34.UseCompatibleTextRendering = True
        Me.c34.UseMnemonic = False
        Me.c34.UseVisualStyleBackColor = False
        Me.c36.Appearance = System.Windows.Forms.Appearance.Button
        Me.c36.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c36.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c36.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c36.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c36.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c36.ForeColor = System.Drawing.Color.White
        Me.c36.Location = New System.Drawing.Point(45, 0)
        Me.c36.Margin = New System.Windows.Forms.Padding(0)
        Me.c36.Name = "c36"
        Me.c36.Size = New System.Drawing.Size(15, 22)
        Me.c36.TabIndex = 2
        Me.c36.Text = "$"
        Me.c36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c36.UseCompatibleTextRendering = True
        Me.c36.UseMnemonic = False
        Me.c36.UseVisualStyleBackColor = False
        Me.c35.Appearance = System.Windows.Forms.Appearance.Button
        Me.c35.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c35.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c35.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c35.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c35.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c35.ForeColor = System.Drawing.Color.White
        Me.c35.Location = New System.Drawing.Point(30, 0)
        Me.c35.Margin = New System.Windows.Forms.Padding(0)
        Me.c35.Name = "c35"
        Me.c35.Size = New System.Drawing.Size(15, 22)
        Me.c35.TabIndex = 1
        Me.c35.Text = "#"
        Me.c35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c35.UseCompatibleTextRendering = True
        Me.c35.UseMnemonic = False
        Me.c35.UseVisualStyleBackColor = False
        Me.c33.Appearance = System.Windows.Forms.Appearance.Button
        Me.c33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c33.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c33.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c33.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c33.ForeColor = System.Drawing.Color.White
        Me.c33.Location = New System.Drawing.Point(0, 0)
        Me.c33.Margin = New System.Windows.Forms.Padding(0)
        Me.c33.Name = "c33"
        Me.c33.Size = New System.Drawing.Size(15, 22)
        Me.c33.TabIndex = 0
        Me.c33.Text = "!"
        Me.c33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c33.UseCompatibleTextRendering = True
        Me.c33.UseMnemonic = False
        Me.c33.UseVisualStyleBackColor = False
        '
        'topMenu
        '
        Me.topMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.topMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFiles, Me.mnuEditFont})
        Me.topMenu.Location = New System.Drawing.Point(0, 0)
        Me.topMenu.Name = "topMenu"
        Me.topMenu.Size = New System.Drawing.Size(934, 25)
        Me.topMenu.Stretch = True
        Me.topMenu.TabIndex = 1
        Me.topMenu.Text = "topMenu"
        '
        'mnuFiles
        '
        Me.mnuFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewFont, Me.mnuLoadFont, Me.mnuImportTDF, Me.ToolStripSeparator2, Me.mnuUseThisFont, Me.mnuFontProperties, Me.mnuFontRefreshPreview, Me.mnuEditThisFont, Me.mnuFontRemapColors, Me.mnuFontDuplicate, Me.ToolStripSeparator1, Me.mnuSaveFont, Me.mnuExportTDF, Me.mnuSavePreviewImg, Me.mnuDeleteFont, Me.ToolStripSeparator3, Me.mnuBackup, Me.mnuClose})
        Me.mnuFiles.Image = CType(resources.GetObject("mnuFiles.Image"), System.Drawing.Image)
        Me.mnuFiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuFiles.Name = "mnuFiles"
        Me.mnuFiles.Size = New System.Drawing.Size(43, 22)
        Me.mnuFiles.Text = "&Files"
        '
        'mnuNewFont
        '
        Me.mnuNewFont.Image = My.Resources.Resources.icoNewFile
        Me.mnuNewFont.Name = "mnuNewFont"
        Me.mnuNewFont.Size = New System.Drawing.Size(202, 22)
        Me.mnuNewFont.Text = "&New Font"
        '
        'mnuLoadFont
        '
        Me.mnuLoadFont.Image = My.Resources.Resources.icoOpenFile
        Me.mnuLoadFont.Name = "mnuLoadFont"
        Me.mnuLoadFont.Size = New System.Drawing.Size(202, 22)
        Me.mnuLoadFont.Text = "&Load Font"
        '
        'mnuImportTDF
        '
        Me.mnuImportTDF.Image = My.Resources.Resources.icoImport
        Me.mnuImportTDF.Name = "mnuImportTDF"
        Me.mnuImportTDF.Size = New System.Drawing.Size(202, 22)
        Me.mnuImportTDF.Text = "Import &TheDraw Font"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(199, 6)
        '
        'mnuUseThisFont
        '
        Me.mnuUseThisFont.Image = My.Resources.Resources.iconUseFont
        Me.mnuUseThisFont.Name = "mnuUseThisFont"
        Me.mnuUseThisFont.Size = New System.Drawing.Size(202, 22)
        Me.mnuUseThisFont.Text = "Use This Font"
        '
        'mnuFontProperties
        '
        Me.mnuFontProperties.Image = My.Resources.Resources.icoRename
        Me.mnuFontProperties.Name = "mnuFontProperties"
        Me.mnuFontProperties.Size = New System.Drawing.Size(202, 22)
        Me.mnuFontProperties.Text = "Font &Properties"
        '
        'mnuFontRefreshPreview
        '
        Me.mnuFontRefreshPreview.Image = My.Resources.Resources.icoRefresh
        Me.mnuFontRefreshPreview.Name = "mnuFontRefreshPreview"
        Me.mnuFontRefreshPreview.Size = New System.Drawing.Size(202, 22)
        Me.mnuFontRefreshPreview.Text = "Refresh Preview"
        '
        'mnuEditThisFont
        '
        Me.mnuEditThisFont.Image = My.Resources.Resources.icoEdit
        Me.mnuEditThisFont.Name = "mnuEditThisFont"
        Me.mnuEditThisFont.Size = New System.Drawing.Size(202, 22)
        Me.mnuEditThisFont.Text = "Edit This Font"
        '
        'mnuFontRemapColors
        '
        Me.mnuFontRemapColors.Image = My.Resources.Resources.icoPalette
        Me.mnuFontRemapColors.Name = "mnuFontRemapColors"
        Me.mnuFontRemapColors.Size = New System.Drawing.Size(202, 22)
        Me.mnuFontRemapColors.Text = "Remap Colors"
        '
        'mnuFontDuplicate
        '
        Me.mnuFontDuplicate.Image = My.Resources.Resources.icoDuplicate
        Me.mnuFontDuplicate.Name = "mnuFontDuplicate"
        Me.mnuFontDuplicate.Size = New System.Drawing.Size(202, 22)
        Me.mnuFontDuplicate.Text = "Duplicate Font"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(199, 6)
        '
        'mnuSaveFont
        '
        Me.mnuSaveFont.Image = My.Resources.Resources.icoSave
        Me.mnuSaveFont.Name = "mnuSaveFont"
        Me.mnuSaveFont.Size = New System.Drawing.Size(202, 22)
        Me.mnuSaveFont.Text = "&Save Single Font"
        '
        'mnuExportTDF
        '
        Me.mnuExportTDF.Image = My.Resources.Resources.icoExport
        Me.mnuExportTDF.Name = "mnuExportTDF"
        Me.mnuExportTDF.Size = New System.Drawing.Size(202, 22)
        Me.mnuExportTDF.Text = "Export as .TDF Font"
        '
        'mnuSavePreviewImg
        '
        Me.mnuSavePreviewImg.Image = My.Resources.Resources.icoPicture
        Me.mnuSavePreviewImg.Name = "mnuSavePreviewImg"
        Me.mnuSavePreviewImg.Size = New System.Drawing.Size(202, 22)
        Me.mnuSavePreviewImg.Text = "Save Preview Image"
        '
        'mnuDeleteFont
        '
        Me.mnuDeleteFont.Image = My.Resources.Resources.icoDelete
        Me.mnuDeleteFont.Name = "mnuDeleteFont"
        Me.mnuDeleteFont.Size = New System.Drawing.Size(202, 22)
        Me.mnuDeleteFont.Text = "&Delete Selected Font"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(199, 6)
        '
        'mnuBackup
        '
        Me.mnuBackup.Image = My.Resources.Resources.icoBackup
        Me.mnuBackup.Name = "mnuBackup"
        Me.mnuBackup.Size = New System.Drawing.Size(202, 22)
        Me.mnuBackup.Text = "Backup Fonts Collection"
        '
        'mnuClose
        '
        Me.mnuClose.Image = My.Resources.Resources.icoExit
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(202, 22)
        Me.mnuClose.Text = "&Close Font Manager"
        '
        'mnuEditFont
        '
        Me.mnuEditFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuEditFont.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyChar, Me.mnuDeleteChar, Me.mnuSaveChar})
        Me.mnuEditFont.Image = CType(resources.GetObject("mnuEditFont.Image"), System.Drawing.Image)
        Me.mnuEditFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuEditFont.Name = "mnuEditFont"
        Me.mnuEditFont.Size = New System.Drawing.Size(67, 22)
        Me.mnuEditFont.Text = "&Edit Font"
        Me.mnuEditFont.Visible = False
        '
        'mnuCopyChar
        '
        Me.mnuCopyChar.Image = My.Resources.Resources.icoCopy
        Me.mnuCopyChar.Name = "mnuCopyChar"
        Me.mnuCopyChar.Size = New System.Drawing.Size(161, 22)
        Me.mnuCopyChar.Text = "&Copy Character"
        '
        'mnuDeleteChar
        '
        Me.mnuDeleteChar.Image = My.Resources.Resources.icoDelete
        Me.mnuDeleteChar.Name = "mnuDeleteChar"
        Me.mnuDeleteChar.Size = New System.Drawing.Size(161, 22)
        Me.mnuDeleteChar.Text = "&Delete Character"
        '
        'mnuSaveChar
        '
        Me.mnuSaveChar.Image = My.Resources.Resources.icoSave
        Me.mnuSaveChar.Name = "mnuSaveChar"
        Me.mnuSaveChar.Size = New System.Drawing.Size(161, 22)
        Me.mnuSaveChar.Text = "&Save Character"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'Status
        '
        Me.Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblX, Me.lblY, Me.lblFClbl, Me.lblForeColor, Me.lblBClbl, Me.lblBackColor, Me.lblChars, Me.lblMouseX, Me.lblMouseY, Me.lblIns, Me.oFade, Me.lblCanvasWidth, Me.lblCanvasHeight})
        Me.Status.Location = New System.Drawing.Point(0, 539)
        Me.Status.Name = "Status"
        Me.Status.ShowItemToolTips = True
        Me.Status.Size = New System.Drawing.Size(934, 26)
        Me.Status.SizingGrip = False
        Me.Status.TabIndex = 2
        Me.Status.Text = "My Status"
        '
        'lblX
        '
        Me.lblX.AutoSize = False
        Me.lblX.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblX.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(45, 21)
        Me.lblX.Text = "1"
        '
        'lblY
        '
        Me.lblY.AutoSize = False
        Me.lblY.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblY.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(45, 21)
        Me.lblY.Text = "1"
        '
        'lblFClbl
        '
        Me.lblFClbl.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFClbl.Name = "lblFClbl"
        Me.lblFClbl.Size = New System.Drawing.Size(23, 21)
        Me.lblFClbl.Text = "FC:"
        '
        'lblForeColor
        '
        Me.lblForeColor.AutoSize = False
        Me.lblForeColor.AutoToolTip = True
        Me.lblForeColor.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblForeColor.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblForeColor.Name = "lblForeColor"
        Me.lblForeColor.Size = New System.Drawing.Size(21, 21)
        Me.lblForeColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblForeColor.ToolTipText = "Gray"
        '
        'lblBClbl
        '
        Me.lblBClbl.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBClbl.Name = "lblBClbl"
        Me.lblBClbl.Size = New System.Drawing.Size(25, 21)
        Me.lblBClbl.Text = "BC:"
        '
        'lblBackColor
        '
        Me.lblBackColor.AutoSize = False
        Me.lblBackColor.AutoToolTip = True
        Me.lblBackColor.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblBackColor.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblBackColor.Name = "lblBackColor"
        Me.lblBackColor.Size = New System.Drawing.Size(21, 21)
        Me.lblBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBackColor.ToolTipText = "Black"
        '
        'lblChars
        '
        Me.lblChars.AutoSize = False
        Me.lblChars.BackColor = System.Drawing.Color.Transparent
        Me.lblChars.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.lblChars.Name = "lblChars"
        Me.lblChars.Size = New System.Drawing.Size(200, 21)
        '
        'lblMouseX
        '
        Me.lblMouseX.AutoSize = False
        Me.lblMouseX.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblMouseX.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblMouseX.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMouseX.Name = "lblMouseX"
        Me.lblMouseX.Size = New System.Drawing.Size(50, 21)
        Me.lblMouseX.Text = "0"
        '
        'lblMouseY
        '
        Me.lblMouseY.AutoSize = False
        Me.lblMouseY.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblMouseY.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblMouseY.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMouseY.Name = "lblMouseY"
        Me.lblMouseY.Size = New System.Drawing.Size(50, 21)
        Me.lblMouseY.Text = "0"
        '
        'lblIns
        '
        Me.lblIns.AutoSize = False
        Me.lblIns.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblIns.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblIns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblIns.Name = "lblIns"
        Me.lblIns.Size = New System.Drawing.Size(29, 21)
        Me.lblIns.Text = "INS"
        Me.lblIns.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'oFade
        '
        Me.oFade.AutoFade = True
        Me.oFade.AutoSize = False
        Me.oFade.BackColor = System.Drawing.Color.Transparent
        Me.oFade.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oFade.Label = ""
        Me.oFade.Name = "oFade"
        Me.oFade.Size = New System.Drawing.Size(300, 24)
        Me.oFade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCanvasWidth
        '
        Me.lblCanvasWidth.AutoSize = False
        Me.lblCanvasWidth.AutoToolTip = True
        Me.lblCanvasWidth.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblCanvasWidth.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblCanvasWidth.Name = "lblCanvasWidth"
        Me.lblCanvasWidth.Size = New System.Drawing.Size(35, 21)
        Me.lblCanvasWidth.Text = "0"
        Me.lblCanvasWidth.ToolTipText = "Canvas Width"
        '
        'lblCanvasHeight
        '
        Me.lblCanvasHeight.AutoSize = False
        Me.lblCanvasHeight.AutoToolTip = True
        Me.lblCanvasHeight.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblCanvasHeight.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblCanvasHeight.Name = "lblCanvasHeight"
        Me.lblCanvasHeight.Size = New System.Drawing.Size(35, 21)
        Me.lblCanvasHeight.Text = "0"
        Me.lblCanvasHeight.ToolTipText = "Canvas Height"
        '
        'FontManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 565)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.topMenu)
        Me.Controls.Add(Me.splitter)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FontManager"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Font Manager"
        Me.splitter.Panel1.ResumeLayout(False)
        Me.splitter.Panel2.ResumeLayout(False)
        CType(Me.splitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitter.ResumeLayout(False)
        Me.cms_fnts.ResumeLayout(False)
        CType(Me.AnsiFontBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pPreview.ResumeLayout(False)
        CType(Me.preview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pEdit.ResumeLayout(False)
        Me.pcl.ResumeLayout(False)
        CType(Me.piclblcolselectcolorsbanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFC.ResumeLayout(False)
        Me.pBC.ResumeLayout(False)
        Me.pcs.ResumeLayout(False)
        Me.pcs.PerformLayout()
        Me.pChars.ResumeLayout(False)
        CType(Me.imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pCharsets.ResumeLayout(False)
        Me.pLetters.ResumeLayout(False)
        Me.pchrs2.ResumeLayout(False)
        Me.pchrs1.ResumeLayout(False)
        Me.topMenu.ResumeLayout(False)
        Me.topMenu.PerformLayout()
        Me.Status.ResumeLayout(False)
        Me.Status.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
