Partial Class CustomKeySetEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'F10imgF6
        '
        Me.F10imgF6.Location = New System.Drawing.Point(103, 22)
        Me.F10imgF6.Name = "F10imgF6"
        Me.F10imgF6.Size = New System.Drawing.Size(16, 25)
        Me.F10imgF6.TabIndex = 18
        Me.F10imgF6.TabStop = False
        '
        'F10imgF5
        '
        Me.F10imgF5.BackColor = System.Drawing.Color.Transparent
        Me.F10imgF5.Location = New System.Drawing.Point(83, 22)
        Me.F10imgF5.Name = "F10imgF5"
        Me.F10imgF5.Size = New System.Drawing.Size(16, 25)
        Me.F10imgF5.TabIndex = 17
        Me.F10imgF5.TabStop = False
        '
        'F10imgF4
        '
        Me.F10imgF4.BackColor = System.Drawing.Color.Transparent
        Me.F10imgF4.Location = New System.Drawing.Point(63, 22)
        Me.F10imgF4.Name = "F10imgF4"
        Me.F10imgF4.Size = New System.Drawing.Size(16, 25)
        Me.F10imgF4.TabIndex = 16
        Me.F10imgF4.TabStop = False
        '
        'F10imgF3
        '
        Me.F10imgF3.BackColor = System.Drawing.Color.Transparent
        Me.F10imgF3.Location = New System.Drawing.Point(43, 22)
        Me.F10imgF3.Name = "F10imgF3"
        Me.F10imgF3.Size = New System.Drawing.Size(16, 25)
        Me.F10imgF3.TabIndex = 15
        Me.F10imgF3.TabStop = False
        '
        'F10imgF2
        '
        Me.F10imgF2.BackColor = System.Drawing.Color.Transparent
        Me.F10imgF2.Location = New System.Drawing.Point(23, 22)
        Me.F10imgF2.Name = "F10imgF2"
        Me.F10imgF2.Size = New System.Drawing.Size(16, 25)
        Me.F10imgF2.TabIndex = 14
        Me.F10imgF2.TabStop = False
        '
        'F10imgF1
        '
        Me.F10imgF1.BackColor = System.Drawing.Color.Transparent
        Me.F10imgF1.Location = New System.Drawing.Point(3, 22)
        Me.F10imgF1.Name = "F10imgF1"
        Me.F10imgF1.Size = New System.Drawing.Size(16, 25)
        Me.F10imgF1.TabIndex = 13
        Me.F10imgF1.TabStop = False
        '
        'Label54
        '
        Me.Label54.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label54.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label54.Location = New System.Drawing.Point(223, 3)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(20, 20)
        Me.Label54.TabIndex = 12
        Me.Label54.Text = "12"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label54.UseCompatibleTextRendering = True
        Me.Label54.UseMnemonic = False
        '
        'Label55
        '
        Me.Label55.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label55.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label55.Location = New System.Drawing.Point(203, 3)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(20, 20)
        Me.Label55.TabIndex = 11
        Me.Label55.Text = "11"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label55.UseCompatibleTextRendering = True
        Me.Label55.UseMnemonic = False
        '
        'Label56
        '
        Me.Label56.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label56.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label56.Location = New System.Drawing.Point(183, 3)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(20, 20)
        Me.Label56.TabIndex = 10
        Me.Label56.Text = "10"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label56.UseCompatibleTextRendering = True
        Me.Label56.UseMnemonic = False
        '
        'Label57
        '
        Me.Label57.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label57.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label57.Location = New System.Drawing.Point(163, 3)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(20, 20)
        Me.Label57.TabIndex = 9
        Me.Label57.Text = "9"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label57.UseCompatibleTextRendering = True
        Me.Label57.UseMnemonic = False
        '
        'Label58
        '
        Me.Label58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label58.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label58.Location = New System.Drawing.Point(143, 3)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(20, 20)
        Me.Label58.TabIndex = 8
        Me.Label58.Text = "8"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label58.UseCompatibleTextRendering = True
        Me.Label58.UseMnemonic = False
        '
        'Label59
        '
        Me.Label59.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label59.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label59.Location = New System.Drawing.Point(123, 3)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(20, 20)
        Me.Label59.TabIndex = 7
        Me.Label59.Text = "7"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label59.UseCompatibleTextRendering = True
        Me.Label59.UseMnemonic = False
        '
        'Label60
        '
        Me.Label60.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label60.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label60.Location = New System.Drawing.Point(103, 3)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(20, 20)
        Me.Label60.TabIndex = 6
        Me.Label60.Text = "6"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label60.UseCompatibleTextRendering = True
        Me.Label60.UseMnemonic = False
        '
        'Label61
        '
        Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label61.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label61.Location = New System.Drawing.Point(83, 3)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(20, 20)
        Me.Label61.TabIndex = 5
        Me.Label61.Text = "5"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label61.UseCompatibleTextRendering = True
        Me.Label61.UseMnemonic = False
        '
        'Label62
        '
        Me.Label62.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label62.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label62.Location = New System.Drawing.Point(63, 3)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(20, 20)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "4"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label62.UseCompatibleTextRendering = True
        Me.Label62.UseMnemonic = False
        '
        'Label63
        '
        Me.Label63.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label63.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label63.Location = New System.Drawing.Point(43, 3)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(20, 20)
        Me.Label63.TabIndex = 3
        Me.Label63.Text = "3"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label63.UseCompatibleTextRendering = True
        Me.Label63.UseMnemonic = False
        '
        'Label64
        '
        Me.Label64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label64.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label64.Location = New System.Drawing.Point(23, 3)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(20, 20)
        Me.Label64.TabIndex = 2
        Me.Label64.Text = "2"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label64.UseCompatibleTextRendering = True
        Me.Label64.UseMnemonic = False
        '
        'Label65
        '
        Me.Label65.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label65.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label65.Location = New System.Drawing.Point(3, 3)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(20, 20)
        Me.Label65.TabIndex = 0
        Me.Label65.Text = "F1"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label65.UseCompatibleTextRendering = True
        Me.Label65.UseMnemonic = False
        '
        'GroupPanelF9
        '
        Me.GroupPanelF9.Controls.Add(Me.groupLabelF9)
        Me.GroupPanelF9.Controls.Add(Me.pCharsF9)
        Me.GroupPanelF9.Location = New System.Drawing.Point(359, 267)
        Me.GroupPanelF9.Name = "GroupPanelF9"
        Me.GroupPanelF9.Size = New System.Drawing.Size(310, 60)
        Me.GroupPanelF9.TabIndex = 35
        '
        'groupLabelF9
        '
        Me.groupLabelF9.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupLabelF9.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupLabelF9.Location = New System.Drawing.Point(0, 0)
        Me.groupLabelF9.Name = "groupLabelF9"
        Me.groupLabelF9.Size = New System.Drawing.Size(39, 60)
        Me.groupLabelF9.TabIndex = 14
        Me.groupLabelF9.Text = "F9"
        Me.groupLabelF9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pCharsF9
        '
        Me.pCharsF9.BackColor = System.Drawing.Color.Transparent
        Me.pCharsF9.Controls.Add(Me.F9imgF12)
        Me.pCharsF9.Controls.Add(Me.F9imgF11)
        Me.pCharsF9.Controls.Add(Me.F9imgF10)
        Me.pCharsF9.Controls.Add(Me.F9imgF9)
        Me.pCharsF9.Controls.Add(Me.F9imgF8)
        Me.pCharsF9.Controls.Add(Me.F9imgF7)
        Me.pCharsF9.Controls.Add(Me.F9imgF6)
        Me.pCharsF9.Controls.Add(Me.F9imgF5)
        Me.pCharsF9.Controls.Add(Me.F9imgF4)
        Me.pCharsF9.Controls.Add(Me.F9imgF3)
        Me.pCharsF9.Controls.Add(Me.F9imgF2)
        Me.pCharsF9.Controls.Add(Me.F9imgF1)
        Me.pCharsF9.Controls.Add(Me.Label67)
        Me.pCharsF9.Controls.Add(Me.Label68)
        Me.pCharsF9.Controls.Add(Me.Label69)
        Me.pCharsF9.Controls.Add(Me.Label70)
        Me.pCharsF9.Controls.Add(Me.Label71)
        Me.pCharsF9.Controls.Add(Me.Label72)
        Me.pCharsF9.Controls.Add(Me.Label73)
        Me.pCharsF9.Controls.Add(Me.Label74)
        Me.pCharsF9.Controls.Add(Me.Label75)
        Me.pCharsF9.Controls.Add(Me.Label76)
        Me.pCharsF9.Controls.Add(Me.Label77)
        Me.pCharsF9.Controls.Add(Me.Label78)
        Me.pCharsF9.Location = New System.Drawing.Point(54, 3)
        Me.pCharsF9.Name = "pCharsF9"
        Me.pCharsF9.Size = New System.Drawing.Size(250, 54)
        Me.pCharsF9.TabIndex = 13
        '
        'F9imgF12
        '
        Me.F9imgF12.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF12.Location = New System.Drawing.Point(223, 22)
        Me.F9imgF12.Name = "F9imgF12"
        Me.F9imgF12.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF12.TabIndex = 24
        Me.F9imgF12.TabStop = False
        '
        'F9imgF11
        '
        Me.F9imgF11.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF11.Location = New System.Drawing.Point(203, 22)
        Me.F9imgF11.Name = "F9imgF11"
        Me.F9imgF11.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF11.TabIndex = 23
        Me.F9imgF11.TabStop = False
        '
        'F9imgF10
        '
        Me.F9imgF10.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF10.Location = New System.Drawing.Point(183, 22)
        Me.F9imgF10.Name = "F9imgF10"
        Me.F9imgF10.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF10.TabIndex = 22
        Me.F9imgF10.TabStop = False
        '
        'F9imgF9
        '
        Me.F9imgF9.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF9.Location = New System.Drawing.Point(163, 22)
        Me.F9imgF9.Name = "F9imgF9"
        Me.F9imgF9.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF9.TabIndex = 21
        Me.F9imgF9.TabStop = False
        '
        'F9imgF8
        '
        Me.F9imgF8.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF8.Location = New System.Drawing.Point(143, 22)
        Me.F9imgF8.Name = "F9imgF8"
        Me.F9imgF8.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF8.TabIndex = 20
        Me.F9imgF8.TabStop = False
        '
        'F9imgF7
        '
        Me.F9imgF7.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF7.Location = New System.Drawing.Point(123, 22)
        Me.F9imgF7.Name = "F9imgF7"
        Me.F9imgF7.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF7.TabIndex = 19
        Me.F9imgF7.TabStop = False
        '
        'F9imgF6
        '
        Me.F9imgF6.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF6.Location = New System.Drawing.Point(103, 22)
        Me.F9imgF6.Name = "F9imgF6"
        Me.F9imgF6.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF6.TabIndex = 18
        Me.F9imgF6.TabStop = False
        '
        'F9imgF5
        '
        Me.F9imgF5.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF5.Location = New System.Drawing.Point(83, 22)
        Me.F9imgF5.Name = "F9imgF5"
        Me.F9imgF5.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF5.TabIndex = 17
        Me.F9imgF5.TabStop = False
        '
        'F9imgF4
        '
        Me.F9imgF4.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF4.Location = New System.Drawing.Point(63, 22)
        Me.F9imgF4.Name = "F9imgF4"
        Me.F9imgF4.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF4.TabIndex = 16
        Me.F9imgF4.TabStop = False
        '
        'F9imgF3
        '
        Me.F9imgF3.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF3.Location = New System.Drawing.Point(43, 22)
        Me.F9imgF3.Name = "F9imgF3"
        Me.F9imgF3.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF3.TabIndex = 15
        Me.F9imgF3.TabStop = False
        '
        'F9imgF2
        '
        Me.F9imgF2.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF2.Location = New System.Drawing.Point(23, 22)
        Me.F9imgF2.Name = "F9imgF2"
        Me.F9imgF2.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF2.TabIndex = 14
        Me.F9imgF2.TabStop = False
        '
        'F9imgF1
        '
        Me.F9imgF1.BackColor = System.Drawing.Color.Transparent
        Me.F9imgF1.Location = New System.Drawing.Point(3, 22)
        Me.F9imgF1.Name = "F9imgF1"
        Me.F9imgF1.Size = New System.Drawing.Size(16, 25)
        Me.F9imgF1.TabIndex = 13
        Me.F9imgF1.TabStop = False
        '
        'Label67
        '
        Me.Label67.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label67.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label67.Location = New System.Drawing.Point(223, 3)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(20, 20)
        Me.Label67.TabIndex = 12
        Me.Label67.Text = "12"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label67.UseCompatibleTextRendering = True
        Me.Label67.UseMnemonic = False
        '
        'Label68
        '
        Me.Label68.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label68.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label68.Location = New System.Drawing.Point(203, 3)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(20, 20)
        Me.Label68.TabIndex = 11
        Me.Label68.Text = "11"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label68.UseCompatibleTextRendering = True
        Me.Label68.UseMnemonic = False
        '
        'Label69
        '
        Me.Label69.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label69.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label69.Location = New System.Drawing.Point(183, 3)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(20, 20)
        Me.Label69.TabIndex = 10
        Me.Label69.Text = "10"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label69.UseCompatibleTextRendering = True
        Me.Label69.UseMnemonic = False
        '
        'Label70
        '
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label70.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label70.Location = New System.Drawing.Point(163, 3)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(20, 20)
        Me.Label70.TabIndex = 9
        Me.Label70.Text = "9"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label70.UseCompatibleTextRendering = True
        Me.Label70.UseMnemonic = False
        '
        'Label71
        '
        Me.Label71.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label71.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label71.Location = New System.Drawing.Point(143, 3)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(20, 20)
        Me.Label71.TabIndex = 8
        Me.Label71.Text = "8"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label71.UseCompatibleTextRendering = True
        Me.Label71.UseMnemonic = False
        '
        'Label72
        '
        Me.Label72.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label72.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label72.Location = New System.Drawing.Point(123, 3)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(20, 20)
        Me.Label72.TabIndex = 7
        Me.Label72.Text = "7"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label72.UseCompatibleTextRendering = True
        Me.Label72.UseMnemonic = False
        '
        'Label73
        '
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label73.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label73.Location = New System.Drawing.Point(103, 3)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(20, 20)
        Me.Label73.TabIndex = 6
        Me.Label73.Text = "6"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label73.UseCompatibleTextRendering = True
        Me.Label73.UseMnemonic = False
        '
        'Label74
        '
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label74.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label74.Location = New System.Drawing.Point(83, 3)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(20, 20)
        Me.Label74.TabIndex = 5
        Me.Label74.Text = "5"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label74.UseCompatibleTextRendering = True
        Me.Label74.UseMnemonic = False
        '
        'Label75
        '
        Me.Label75.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label75.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label75.Location = New System.Drawing.Point(63, 3)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(20, 20)
        Me.Label75.TabIndex = 4
        Me.Label75.Text = "4"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label75.UseCompatibleTextRendering = True
        Me.Label75.UseMnemonic = False
        '
        'Label76
        '
        Me.Label76.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label76.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label76.Location = New System.Drawing.Point(43, 3)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(20, 20)
        Me.Label76.TabIndex = 3
        Me.Label76.Text = "3"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label76.UseCompatibleTextRendering = True
        Me.Label76.UseMnemonic = False
        '
        'Label77
        '
        Me.Label77.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label77.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label77.Location = New System.Drawing.Point(23, 3)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(20, 20)
        Me.Label77.TabIndex = 2
        Me.Label77.Text = "2"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label77.UseCompatibleTextRendering = True
        Me.Label77.UseMnemonic = False
        '
        'Label78
        '
        Me.Label78.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label78.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label78.Location = New System.Drawing.Point(3, 3)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(20, 20)
        Me.Label78.TabIndex = 0
        Me.Label78.Text = "F1"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label78.UseCompatibleTextRendering = True
        Me.Label78.UseMnemonic = False
        '
        'GroupPanelF8
        '
        Me.GroupPanelF8.Controls.Add(Me.groupLabelF8)
        Me.GroupPanelF8.Controls.Add(Me.pCharsF8)
        Me.GroupPanelF8.Location = New System.Drawing.Point(359, 182)
        Me.GroupPanelF8.Name = "GroupPanelF8"
        Me.GroupPanelF8.Size = New System.Drawing.Size(310, 60)
        Me.GroupPanelF8.TabIndex = 36
        '
        'groupLabelF8
        '
        Me.groupLabelF8.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupLabelF8.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupLabelF8.Location = New System.Drawing.Point(0, 0)
        Me.groupLabelF8.Name = "groupLabelF8"
        Me.groupLabelF8.Size = New System.Drawing.Size(39, 60)
        Me.groupLabelF8.TabIndex = 14
        Me.groupLabelF8.Text = "F8"
        Me.groupLabelF8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pCharsF8
        '
        Me.pCharsF8.BackColor = System.Drawing.Color.Transparent
        Me.pCharsF8.Controls.Add(Me.F8imgF12)
        Me.pCharsF8.Controls.Add(Me.F8imgF11)
        Me.pCharsF8.Controls.Add(Me.F8imgF10)
        Me.pCharsF8.Controls.Add(Me.F8imgF9)
        Me.pCharsF8.Controls.Add(Me.F8imgF8)
        Me.pCharsF8.Controls.Add(Me.F8imgF7)
        Me.pCharsF8.Controls.Add(Me.F8imgF6)
        Me.pCharsF8.Controls.Add(Me.F8imgF5)
        Me.pCharsF8.Controls.Add(Me.F8imgF4)
        Me.pCharsF8.Controls.Add(Me.F8imgF3)
        Me.pCharsF8.Controls.Add(Me.F8imgF2)
        Me.pCharsF8.Controls.Add(Me.F8imgF1)
        Me.pCharsF8.Controls.Add(Me.Label80)
        Me.pCharsF8.Controls.Add(Me.Label81)
        Me.pCharsF8.Controls.Add(Me.Label82)
        Me.pCharsF8.Controls.Add(Me.Label83)
        Me.pCharsF8.Controls.Add(Me.Label84)
        Me.pCharsF8.Controls.Add(Me.Label85)
        Me.pCharsF8.Controls.Add(Me.Label86)
        Me.pCharsF8.Controls.Add(Me.Label87)
        Me.pCharsF8.Controls.Add(Me.Label88)
        Me.pCharsF8.Controls.Add(Me.Label89)
        Me.pCharsF8.Controls.Add(Me.Label90)
        Me.pCharsF8.Controls.Add(Me.Label91)
        Me.pCharsF8.Location = New System.Drawing.Point(54, 3)
        Me.pCharsF8.Name = "pCharsF8"
        Me.pCharsF8.Size = New System.Drawing.Size(250, 54)
        Me.pCharsF8.TabIndex = 13
        '
        'F8imgF12
        '
        Me.F8imgF12.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF12.Location = New System.Drawing.Point(223, 22)
        Me.F8imgF12.Name = "F8imgF12"
        Me.F8imgF12.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF12.TabIndex = 24
        Me.F8imgF12.TabStop = False
        '
        'F8imgF11
        '
        Me.F8imgF11.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF11.Location = New System.Drawing.Point(203, 22)
        Me.F8imgF11.Name = "F8imgF11"
        Me.F8imgF11.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF11.TabIndex = 23
        Me.F8imgF11.TabStop = False
        '
        'F8imgF10
        '
        Me.F8imgF10.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF10.Location = New System.Drawing.Point(183, 22)
        Me.F8imgF10.Name = "F8imgF10"
        Me.F8imgF10.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF10.TabIndex = 22
        Me.F8imgF10.TabStop = False
        '
        'F8imgF9
        '
        Me.F8imgF9.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF9.Location = New System.Drawing.Point(163, 22)
        Me.F8imgF9.Name = "F8imgF9"
        Me.F8imgF9.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF9.TabIndex = 21
        Me.F8imgF9.TabStop = False
        '
        'F8imgF8
        '
        Me.F8imgF8.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF8.Location = New System.Drawing.Point(143, 22)
        Me.F8imgF8.Name = "F8imgF8"
        Me.F8imgF8.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF8.TabIndex = 20
        Me.F8imgF8.TabStop = False
        '
        'F8imgF7
        '
        Me.F8imgF7.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF7.Location = New System.Drawing.Point(123, 22)
        Me.F8imgF7.Name = "F8imgF7"
        Me.F8imgF7.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF7.TabIndex = 19
        Me.F8imgF7.TabStop = False
        '
        'F8imgF6
        '
        Me.F8imgF6.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF6.Location = New System.Drawing.Point(103, 22)
        Me.F8imgF6.Name = "F8imgF6"
        Me.F8imgF6.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF6.TabIndex = 18
        Me.F8imgF6.TabStop = False
        '
        'F8imgF5
        '
        Me.F8imgF5.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF5.Location = New System.Drawing.Point(83, 22)
        Me.F8imgF5.Name = "F8imgF5"
        Me.F8imgF5.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF5.TabIndex = 17
        Me.F8imgF5.TabStop = False
        '
        'F8imgF4
        '
        Me.F8imgF4.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF4.Location = New System.Drawing.Point(63, 22)
        Me.F8imgF4.Name = "F8imgF4"
        Me.F8imgF4.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF4.TabIndex = 16
        Me.F8imgF4.TabStop = False
        '
        'F8imgF3
        '
        Me.F8imgF3.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF3.Location = New System.Drawing.Point(43, 22)
        Me.F8imgF3.Name = "F8imgF3"
        Me.F8imgF3.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF3.TabIndex = 15
        Me.F8imgF3.TabStop = False
        '
        'F8imgF2
        '
        Me.F8imgF2.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF2.Location = New System.Drawing.Point(23, 22)
        Me.F8imgF2.Name = "F8imgF2"
        Me.F8imgF2.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF2.TabIndex = 14
        Me.F8imgF2.TabStop = False
        '
        'F8imgF1
        '
        Me.F8imgF1.BackColor = System.Drawing.Color.Transparent
        Me.F8imgF1.Location = New System.Drawing.Point(3, 22)
        Me.F8imgF1.Name = "F8imgF1"
        Me.F8imgF1.Size = New System.Drawing.Size(16, 25)
        Me.F8imgF1.TabIndex = 13
        Me.F8imgF1.TabStop = False
        '
        'Label80
        '
        Me.Label80.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label80.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label80.Location = New System.Drawing.Point(223, 3)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(20, 20)
        Me.Label80.TabIndex = 12
        Me.Label80.Text = "12"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label80.UseCompatibleTextRendering = True
        Me.Label80.UseMnemonic = False
        '
        'Label81
        '
        Me.Label81.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label81.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label81.Location = New System.Drawing.Point(203, 3)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(20, 20)
        Me.Label81.TabIndex = 11
        Me.Label81.Text = "11"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label81.UseCompatibleTextRendering = True
        Me.Label81.UseMnemonic = False
        '
        'Label82
        '
        Me.Label82.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label82.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label82.Location = New System.Drawing.Point(183, 3)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(20, 20)
        Me.Label82.TabIndex = 10
        Me.Label82.Text = "10"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label82.UseCompatibleTextRendering = True
        Me.Label82.UseMnemonic = False
        '
        'Label83
        '
        Me.Label83.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label83.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label83.Location = New System.Drawing.Point(163, 3)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(20, 20)
        Me.Label83.TabIndex = 9
        Me.Label83.Text = "9"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label83.UseCompatibleTextRendering = True
        Me.Label83.UseMnemonic = False
        '
        'Label84
        '
        Me.Label84.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label84.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label84.Location = New System.Drawing.Point(143, 3)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(20, 20)
        Me.Label84.TabIndex = 8
        Me.Label84.Text = "8"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label84.UseCompatibleTextRendering = True
        Me.Label84.UseMnemonic = False
        '
        'Label85
        '
        Me.Label85.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label85.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label85.Location = New System.Drawing.Point(123, 3)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(20, 20)
        Me.Label85.TabIndex = 7
        Me.Label85.Text = "7"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label85.UseCompatibleTextRendering = True
        Me.Label85.UseMnemonic = False
        '
        'Label86
        '
        Me.Label86.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label86.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label86.Location = New System.Drawing.Point(103, 3)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(20, 20)
        Me.Label86.TabIndex = 6
        Me.Label86.Text = "6"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label86.UseCompatibleTextRendering = True
        Me.Label86.UseMnemonic = False
        '
        'Label87
        '
        Me.Label87.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label87.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label87.Location = New System.Drawing.Point(83, 3)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(20, 20)
        Me.Label87.TabIndex = 5
        Me.Label87.Text = "5"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label87.UseCompatibleTextRendering = True
        Me.Label87.UseMnemonic = False
        '
        'Label88
        '
        Me.Label88.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label88.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label88.Location = New System.Drawing.Point(63, 3)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(20, 20)
        Me.Label88.TabIndex = 4
        Me.Label88.Text = "4"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label88.UseCompatibleTextRendering = True
        Me.Label88.UseMnemonic = False
        '
        'Label89
        '
        Me.Label89.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label89.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label89.Location = New System.Drawing.Point(43, 3)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(20, 20)
        Me.Label89.TabIndex = 3
        Me.Label89.Text = "3"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label89.UseCompatibleTextRendering = True
        Me.Label89.UseMnemonic = False
        '
        'Label90
        '
        Me.Label90.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label90.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label90.Location = New System.Drawing.Point(23, 3)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(20, 20)
        Me.Label90.TabIndex = 2
        Me.Label90.Text = "2"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label90.UseCompatibleTextRendering = True
        Me.Label90.UseMnemonic = False
        '
        'Label91
        '
        Me.Label91.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label91.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label91.Location = New System.Drawing.Point(3, 3)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(20, 20)
        Me.Label91.TabIndex = 0
        Me.Label91.Text = "F1"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label91.UseCompatibleTextRendering = True
        Me.Label91.UseMnemonic = False
        '
        'GroupPanelF7
        '
        Me.GroupPanelF7.Controls.Add(Me.groupLabelF7)
        Me.GroupPanelF7.Controls.Add(Me.pCharsF7)
        Me.GroupPanelF7.Location = New System.Drawing.Point(359, 97)
        Me.GroupPanelF7.Name = "GroupPanelF7"
        Me.GroupPanelF7.Size = New System.Drawing.Size(310, 60)
        Me.GroupPanelF7.TabIndex = 33
        '
        'groupLabelF7
        '
        Me.groupLabelF7.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupLabelF7.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupLabelF7.Location = New System.Drawing.Point(0, 0)
        Me.groupLabelF7.Name = "groupLabelF7"
        Me.groupLabelF7.Size = New System.Drawing.Size(39, 60)
        Me.groupLabelF7.TabIndex = 14
        Me.groupLabelF7.Text = "F7"
        Me.groupLabelF7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pCharsF7
        '
        Me.pCharsF7.BackColor = System.Drawing.Color.Transparent
        Me.pCharsF7.Controls.Add(Me.F7imgF12)
        Me.pCharsF7.Controls.Add(Me.F7imgF11)
        Me.pCharsF7.Controls.Add(Me.F7imgF10)
        Me.pCharsF7.Controls.Add(Me.F7imgF9)
        Me.pCharsF7.Controls.Add(Me.F7imgF8)
        Me.pCharsF7.Controls.Add(Me.F7imgF7)
        Me.pCharsF7.Controls.Add(Me.F7imgF6)
        Me.pCharsF7.Controls.Add(Me.F7imgF5)
        Me.pCharsF7.Controls.Add(Me.F7imgF4)
        Me.pCharsF7.Controls.Add(Me.F7imgF3)
        Me.pCharsF7.Controls.Add(Me.F7imgF2)
        Me.pCharsF7.Controls.Add(Me.F7imgF1)
        Me.pCharsF7.Controls.Add(Me.Label93)
        Me.pCharsF7.Controls.Add(Me.Label94)
        Me.pCharsF7.Controls.Add(Me.Label95)
        Me.pCharsF7.Controls.Add(Me.Label96)
        Me.pCharsF7.Controls.Add(Me.Label97)
        Me.pCharsF7.Controls.Add(Me.Label98)
        Me.pCharsF7.Controls.Add(Me.Label99)
        Me.pCharsF7.Controls.Add(Me.Label100)
        Me.pCharsF7.Controls.Add(Me.Label101)
        Me.pCharsF7.Controls.Add(Me.Label102)
        Me.pCharsF7.Controls.Add(Me.Label103)
        Me.pCharsF7.Controls.Add(Me.Label104)
        Me.pCharsF7.Location = New System.Drawing.Point(54, 3)
        Me.pCharsF7.Name = "pCharsF7"
        Me.pCharsF7.Size = New System.Drawing.Size(250, 54)
        Me.pCharsF7.TabIndex = 13
        '
        'F7imgF12
        '
        Me.F7imgF12.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF12.Location = New System.Drawing.Point(223, 22)
        Me.F7imgF12.Name = "F7imgF12"
        Me.F7imgF12.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF12.TabIndex = 24
        Me.F7imgF12.TabStop = False
        '
        'F7imgF11
        '
        Me.F7imgF11.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF11.Location = New System.Drawing.Point(203, 22)
        Me.F7imgF11.Name = "F7imgF11"
        Me.F7imgF11.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF11.TabIndex = 23
        Me.F7imgF11.TabStop = False
        '
        'F7imgF10
        '
        Me.F7imgF10.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF10.Location = New System.Drawing.Point(183, 22)
        Me.F7imgF10.Name = "F7imgF10"
        Me.F7imgF10.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF10.TabIndex = 22
        Me.F7imgF10.TabStop = False
        '
        'F7imgF9
        '
        Me.F7imgF9.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF9.Location = New System.Drawing.Point(163, 22)
        Me.F7imgF9.Name = "F7imgF9"
        Me.F7imgF9.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF9.TabIndex = 21
        Me.F7imgF9.TabStop = False
        '
        'F7imgF8
        '
        Me.F7imgF8.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF8.Location = New System.Drawing.Point(143, 22)
        Me.F7imgF8.Name = "F7imgF8"
        Me.F7imgF8.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF8.TabIndex = 20
        Me.F7imgF8.TabStop = False
        '
        'F7imgF7
        '
        Me.F7imgF7.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF7.Location = New System.Drawing.Point(123, 22)
        Me.F7imgF7.Name = "F7imgF7"
        Me.F7imgF7.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF7.TabIndex = 19
        Me.F7imgF7.TabStop = False
        '
        'F7imgF6
        '
        Me.F7imgF6.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF6.Location = New System.Drawing.Point(103, 22)
        Me.F7imgF6.Name = "F7imgF6"
        Me.F7imgF6.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF6.TabIndex = 18
        Me.F7imgF6.TabStop = False
        '
        'F7imgF5
        '
        Me.F7imgF5.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF5.Location = New System.Drawing.Point(83, 22)
        Me.F7imgF5.Name = "F7imgF5"
        Me.F7imgF5.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF5.TabIndex = 17
        Me.F7imgF5.TabStop = False
        '
        'F7imgF4
        '
        Me.F7imgF4.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF4.Location = New System.Drawing.Point(63, 22)
        Me.F7imgF4.Name = "F7imgF4"
        Me.F7imgF4.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF4.TabIndex = 16
        Me.F7imgF4.TabStop = False
        '
        'F7imgF3
        '
        Me.F7imgF3.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF3.Location = New System.Drawing.Point(43, 22)
        Me.F7imgF3.Name = "F7imgF3"
        Me.F7imgF3.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF3.TabIndex = 15
        Me.F7imgF3.TabStop = False
        '
        'F7imgF2
        '
        Me.F7imgF2.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF2.Location = New System.Drawing.Point(23, 22)
        Me.F7imgF2.Name = "F7imgF2"
        Me.F7imgF2.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF2.TabIndex = 14
        Me.F7imgF2.TabStop = False
        '
        'F7imgF1
        '
        Me.F7imgF1.BackColor = System.Drawing.Color.Transparent
        Me.F7imgF1.Location = New System.Drawing.Point(3, 22)
        Me.F7imgF1.Name = "F7imgF1"
        Me.F7imgF1.Size = New System.Drawing.Size(16, 25)
        Me.F7imgF1.TabIndex = 13
        Me.F7imgF1.TabStop = False
        '
        'Label93
        '
        Me.Label93.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label93.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label93.Location = New System.Drawing.Point(223, 3)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(20, 20)
        Me.Label93.TabIndex = 12
        Me.Label93.Text = "12"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label93.UseCompatibleTextRendering = True
        Me.Label93.UseMnemonic = False
        '
        'Label94
        '
        Me.Label94.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label94.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label94.Location = New System.Drawing.Point(203, 3)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(20, 20)
        Me.Label94.TabIndex = 11
        Me.Label94.Text = "11"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label94.UseCompatibleTextRendering = True
        Me.Label94.UseMnemonic = False
        '
        'Label95
        '
        Me.Label95.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label95.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label95.Location = New System.Drawing.Point(183, 3)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(20, 20)
        Me.Label95.TabIndex = 10
        Me.Label95.Text = "10"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label95.UseCompatibleTextRendering = True
        Me.Label95.UseMnemonic = False
        '
        'Label96
        '
        Me.Label96.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label96.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label96.Location = New System.Drawing.Point(163, 3)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(20, 20)
        Me.Label96.TabIndex = 9
        Me.Label96.Text = "9"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label96.UseCompatibleTextRendering = True
        Me.Label96.UseMnemonic = False
        '
        'Label97
        '
        Me.Label97.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label97.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label97.Location = New System.Drawing.Point(143, 3)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(20, 20)
        Me.Label97.TabIndex = 8
        Me.Label97.Text = "8"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label97.UseCompatibleTextRendering = True
        Me.Label97.UseMnemonic = False
        '
        'Label98
        '
        Me.Label98.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label98.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label98.Location = New System.Drawing.Point(123, 3)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(20, 20)
        Me.Label98.TabIndex = 7
        Me.Label98.Text = "7"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label98.UseCompatibleTextRendering = True
        Me.Label98.UseMnemonic = False
        '
        'Label99
        '
        Me.Label99.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label99.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label99.Location = New System.Drawing.Point(103, 3)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(20, 20)
        Me.Label99.TabIndex = 6
        Me.Label99.Text = "6"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label99.UseCompatibleTextRendering = True
        Me.Label99.UseMnemonic = False
        '
        'Label100
        '
        Me.Label100.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label100.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label100.Location = New System.Drawing.Point(83, 3)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(20, 20)
        Me.Label100.TabIndex = 5
        Me.Label100.Text = "5"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label100.UseCompatibleTextRendering = True
        Me.Label100.UseMnemonic = False
        '
        'Label101
        '
        Me.Label101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label101.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label101.Location = New System.Drawing.Point(63, 3)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(20, 20)
        Me.Label101.TabIndex = 4
        Me.Label101.Text = "4"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label101.UseCompatibleTextRendering = True
        Me.Label101.UseMnemonic = False
        '
        'Label102
        '
        Me.Label102.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label102.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label102.Location = New System.Drawing.Point(43, 3)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(20, 20)
        Me.Label102.TabIndex = 3
        Me.Label102.Text = "3"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label102.UseCompatibleTextRendering = True
        Me.Label102.UseMnemonic = False
        '
        'Label103
        '
        Me.Label103.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label103.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label103.Location = New System.Drawing.Point(23, 3)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(20, 20)
        Me.Label103.TabIndex = 2
        Me.Label103.Text = "2"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label103.UseCompatibleTextRendering = True
        Me.Label103.UseMnemonic = False
        '
        'Label104
        '
        Me.Label104.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label104.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label104.Location = New System.Drawing.Point(3, 3)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(20, 20)
        Me.Label104.TabIndex = 0
        Me.Label104.Text = "F1"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label104.UseCompatibleTextRendering = True
        Me.Label104.UseMnemonic = False
        '
        'GroupPanelF6
        '
        Me.GroupPanelF6.Controls.Add(Me.groupLabelF6)
        Me.GroupPanelF6.Controls.Add(Me.pCharsF6)
        Me.GroupPanelF6.Location = New System.Drawing.Point(359, 12)
        Me.GroupPanelF6.Name = "GroupPanelF6"
        Me.GroupPanelF6.Size = New System.Drawing.Size(310, 60)
        Me.GroupPanelF6.TabIndex = 32
        '
        'groupLabelF6
        '
        Me.groupLabelF6.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupLabelF6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupLabelF6.Location = New System.Drawing.Point(0, 0)
        Me.groupLabelF6.Name = "groupLabelF6"
        Me.groupLabelF6.Size = New System.Drawing.Size(39, 60)
        Me.groupLabelF6.TabIndex = 14
        Me.groupLabelF6.Text = "F6"
        Me.groupLabelF6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pCharsF6
        '
        Me.pCharsF6.BackColor = System.Drawing.Color.Transparent
        Me.pCharsF6.Controls.Add(Me.F6imgF12)
        Me.pCharsF6.Controls.Add(Me.F6imgF11)
        Me.pCharsF6.Controls.Add(Me.F6imgF10)
        Me.pCharsF6.Controls.Add(Me.F6imgF9)
        Me.pCharsF6.Controls.Add(Me.F6imgF8)
        Me.pCharsF6.Controls.Add(Me.F6imgF7)
        Me.pCharsF6.Controls.Add(Me.F6imgF6)
        Me.pCharsF6.Controls.Add(Me.F6imgF5)
        Me.pCharsF6.Controls.Add(Me.F6imgF4)
        Me.pCharsF6.Controls.Add(Me.F6imgF3)
        Me.pCharsF6.Controls.Add(Me.F6imgF2)
        Me.pCharsF6.Controls.Add(Me.F6imgF1)
        Me.pCharsF6.Controls.Add(Me.Label106)
    End Sub

End Class
