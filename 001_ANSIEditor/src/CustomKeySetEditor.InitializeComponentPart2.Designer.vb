Partial Class CustomKeySetEditor
    Inherits System.Windows.Forms.Form

    'NOTE: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()

        'F3-key
        pCharsF3.Controls.Add(Label26)
        pCharsF3.Location = New Point(54, 3)
        pCharsF3.Name = "pCharsF3"
        pCharsF3.Size = New Size(250, 54)
        pCharsF3.TabIndex = 13
        F3imgF12.BackColor = Color.Transparent
        F3imgF12.Location = New Point(223, 22)
        F3imgF12.Name = "F3imgF12"
        F3imgF12.Size = New Size(16, 25)
        F3imgF12.TabIndex = 24
        F3imgF12.TabStop = False
        F3imgF11.BackColor = Color.Transparent
        F3imgF11.Location = New Point(203, 22)
        F3imgF11.Name = "F3imgF11"
        F3imgF11.Size = New Size(16, 25)
        F3imgF11.TabIndex = 23
        F3imgF11.TabStop = False
        F3imgF10.BackColor = Color.Transparent
        F3imgF10.Location = New Point(183, 22)
        F3imgF10.Name = "F3imgF10"
        F3imgF10.Size = New Size(16, 25)
        F3imgF10.TabIndex = 22
        F3imgF10.TabStop = False
        F3imgF9.BackColor = Color.Transparent
        F3imgF9.Location = New Point(163, 22)
        F3imgF9.Name = "F3imgF9"
        F3imgF9.Size = New Size(16, 25)
        F3imgF9.TabIndex = 21
        F3imgF9.TabStop = False
        F3imgF8.BackColor = Color.Transparent
        F3imgF8.Location = New Point(143, 22)
        F3imgF8.Name = "F3imgF8"
        F3imgF8.Size = New Size(16, 25)
        F3imgF8.TabIndex = 20
        F3imgF8.TabStop = False
        F3imgF7.BackColor = Color.Transparent
        F3imgF7.Location = New Point(123, 22)
        F3imgF7.Name = "F3imgF7"
        F3imgF7.Size = New Size(16, 25)
        F3imgF7.TabIndex = 19
        F3imgF7.TabStop = False
        F3imgF6.BackColor = Color.Transparent
        F3imgF6.Location = New Point(103, 22)
        F3imgF6.Name = "F3imgF6"
        F3imgF6.Size = New Size(16, 25)
        F3imgF6.TabIndex = 18
        F3imgF6.TabStop = False
        F3imgF5.BackColor = Color.Transparent
        F3imgF5.Location = New Point(83, 22)
        F3imgF5.Name = "F3imgF5"
        F3imgF5.Size = New Size(16, 25)
        F3imgF5.TabIndex = 17
        F3imgF5.TabStop = False
        F3imgF4.BackColor = Color.Transparent
        F3imgF4.Location = New Point(63, 22)
        F3imgF4.Name = "F3imgF4"
        F3imgF4.Size = New Size(16, 25)
        F3imgF4.TabIndex = 16
        F3imgF4.TabStop = False
        F3imgF3.BackColor = Color.Transparent
        F3imgF3.Location = New Point(43, 22)
        F3imgF3.Name = "F3imgF3"
        F3imgF3.Size = New Size(16, 25)
        F3imgF3.TabIndex = 15
        F3imgF3.TabStop = False
        F3imgF2.BackColor = Color.Transparent
        F3imgF2.Location = New Point(23, 22)
        F3imgF2.Name = "F3imgF2"
        F3imgF2.Size = New Size(16, 25)
        F3imgF2.TabIndex = 14
        F3imgF2.TabStop = False
        F3imgF1.BackColor = Color.Transparent
        F3imgF1.Location = New Point(3, 22)
        F3imgF1.Name = "F3imgF1"
        F3imgF1.Size = New Size(16, 25)
        F3imgF1.TabIndex = 13
        F3imgF1.TabStop = False
        Label15.BorderStyle = BorderStyle.Fixed3D
        Label15.Font = New Font("Lucida Console", 7)
        Label15.Location = New Point(223, 3)
        Label15.Name = "Label15"
        Label15.Size = New Size(20, 20)
        Label15.TabIndex = 12
        Label15.Text = "12"
        Label15.TextAlign = ContentAlignment.MiddleCenter
        Label15.UseCompatibleTextRendering = True
        Label15.UseMnemonic = False
        Label16.BorderStyle = BorderStyle.Fixed3D
        Label16.Font = New Font("Lucida Console", 7)
        Label16.Location = New Point(203, 3)
        Label16.Name = "Label16"
        Label16.Size = New Size(20, 20)
        Label16.TabIndex = 11
        Label16.Text = "11"
        Label16.TextAlign = ContentAlignment.MiddleCenter
        Label16.UseCompatibleTextRendering = True
        Label16.UseMnemonic = False
        Label17.BorderStyle = BorderStyle.Fixed3D
        Label17.Font = New Font("Lucida Console", 7)
        Label17.Location = New Point(183, 3)
        Label17.Name = "Label17"
        Label17.Size = New Size(20, 20)
        Label17.TabIndex = 10
        Label17.Text = "10"
        Label17.TextAlign = ContentAlignment.MiddleCenter
        Label17.UseCompatibleTextRendering = True
        Label17.UseMnemonic = False
        Label18.BorderStyle = BorderStyle.Fixed3D
        Label18.Font = New Font("Lucida Console", 7)
        Label18.Location = New Point(163, 3)
        Label18.Name = "Label18"
        Label18.Size = New Size(20, 20)
        Label18.TabIndex = 9
        Label18.Text = "9"
        Label18.TextAlign = ContentAlignment.MiddleCenter
        Label18.UseCompatibleTextRendering = True
        Label18.UseMnemonic = False
        Label19.BorderStyle = BorderStyle.Fixed3D
        Label19.Font = New Font("Lucida Console", 7)
        Label19.Location = New Point(143, 3)
        Label19.Name = "Label19"
        Label19.Size = New Size(20, 20)
        Label19.TabIndex = 8
        Label19.Text = "8"
        Label19.TextAlign = ContentAlignment.MiddleCenter
        Label19.UseCompatibleTextRendering = True
        Label19.UseMnemonic = False
        Label20.BorderStyle = BorderStyle.Fixed3D
        Label20.Font = New Font("Lucida Console", 7)
        Label20.Location = New Point(123, 3)
        Label20.Name = "Label20"
        Label20.Size = New Size(20, 20)
        Label20.TabIndex = 7
        Label20.Text = "7"
        Label20.TextAlign = ContentAlignment.MiddleCenter
        Label20.UseCompatibleTextRendering = True
        Label20.UseMnemonic = False
        Label21.BorderStyle = BorderStyle.Fixed3D
        Label21.Font = New Font("Lucida Console", 7)
        Label21.Location = New Point(103, 3)
        Label21.Name = "Label21"
        Label21.Size = New Size(20, 20)
        Label21.TabIndex = 6
        Label21.Text = "6"
        Label21.TextAlign = ContentAlignment.MiddleCenter
        Label21.UseCompatibleTextRendering = True
        Label21.UseMnemonic = False
        Label22.BorderStyle = BorderStyle.Fixed3D
        Label22.Font = New Font("Lucida Console", 7)
        Label22.Location = New Point(83, 3)
        Label22.Name = "Label22"
        Label22.Size = New Size(20, 20)
        Label22.TabIndex = 5
        Label22.Text = "5"
        Label22.TextAlign = ContentAlignment.MiddleCenter
        Label22.UseCompatibleTextRendering = True
        Label22.UseMnemonic = False
        Label23.BorderStyle = BorderStyle.Fixed3D
        Label23.Font = New Font("Lucida Console", 7)
        Label23.Location = New Point(63, 3)
        Label23.Name = "Label23"
        Label23.Size = New Size(20, 20)
        Label23.TabIndex = 4
        Label23.Text = "4"
        Label23.TextAlign = ContentAlignment.MiddleCenter
        Label23.UseCompatibleTextRendering = True
        Label23.UseMnemonic = False
        Label24.BorderStyle = BorderStyle.Fixed3D
        Label24.Font = New Font("Lucida Console", 7)
        Label24.Location = New Point(43, 3)
        Label24.Name = "Label24"
        Label24.Size = New Size(20, 20)
        Label24.TabIndex = 3
        Label24.Text = "3"
        Label24.TextAlign = ContentAlignment.MiddleCenter
        Label24.UseCompatibleTextRendering = True
        Label24.UseMnemonic = False
        Label25.BorderStyle = BorderStyle.Fixed3D
        Label25.Font = New Font("Lucida Console", 7)
        Label25.Location = New Point(23, 3)
        Label25.Name = "Label25"
        Label25.Size = New Size(20, 20)
        Label25.TabIndex = 2
        Label25.Text = "2"
        Label25.TextAlign = ContentAlignment.MiddleCenter
        Label25.UseCompatibleTextRendering = True
        Label25.UseMnemonic = False
        Label26.BorderStyle = BorderStyle.Fixed3D
        Label26.Font = New Font("Lucida Console", 7)
        Label26.Location = New Point(3, 3)
        Label26.Name = "Label26"
        Label26.Size = New Size(20, 20)
        Label26.TabIndex = 0
        Label26.Text = "F1"
        Label26.TextAlign = ContentAlignment.MiddleCenter
        Label26.UseCompatibleTextRendering = True
        Label26.UseMnemonic = False
        GroupPanelF4.Controls.Add(groupLabelF4)
        GroupPanelF4.Controls.Add(pCharsF4)
        GroupPanelF4.Location = New Point(1, 265)
        GroupPanelF4.Name = "GroupPanelF4"
        GroupPanelF4.Size = New Size(310, 60)
        GroupPanelF4.TabIndex = 16
        groupLabelF4.Dock = DockStyle.Left
        groupLabelF4.Font = New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        groupLabelF4.Location = New Point(0, 0)
        groupLabelF4.Name = "groupLabelF4"
        groupLabelF4.Size = New Size(39, 60)
        groupLabelF4.TabIndex = 14
        groupLabelF4.Text = "F4"
        groupLabelF4.TextAlign = ContentAlignment.MiddleCenter
        pCharsF4.BackColor = Color.Transparent
        pCharsF4.Controls.Add(F4imgF12)
        pCharsF4.Controls.Add(F4imgF11)
        pCharsF4.Controls.Add(F4imgF10)
        pCharsF4.Controls.Add(F4imgF9)
        pCharsF4.Controls.Add(F4imgF8)
        pCharsF4.Controls.Add(F4imgF7)
        pCharsF4.Controls.Add(F4imgF6)
        pCharsF4.Controls.Add(F4imgF5)
        pCharsF4.Controls.Add(F4imgF4)
        pCharsF4.Controls.Add(F4imgF3)
        pCharsF4.Controls.Add(F4imgF2)
        pCharsF4.Controls.Add(F4imgF1)
        pCharsF4.Controls.Add(Label28)
        pCharsF4.Controls.Add(Label29)
        pCharsF4.Controls.Add(Label30)
        pCharsF4.Controls.Add(Label31)
        pCharsF4.Controls.Add(Label32)
        pCharsF4.Controls.Add(Label33)
        pCharsF4.Controls.Add(Label34)
        pCharsF4.Controls.Add(Label35)
        pCharsF4.Controls.Add(Label36)
        pCharsF4.Controls.Add(Label37)
        pCharsF4.Controls.Add(Label38)
        pCharsF4.Controls.Add(Label39)
        pCharsF4.Location = New Point(54, 3)
        pCharsF4.Name = "pCharsF4"
        pCharsF4.Size = New Size(250, 54)
        pCharsF4.TabIndex = 13
        F4imgF12.BackColor = Color.Transparent
        F4imgF12.Location = New Point(223, 22)
        F4imgF12.Name = "F4imgF12"
        F4imgF12.Size = New Size(16, 25)
        F4imgF12.TabIndex = 24
        F4imgF12.TabStop = False
        F4imgF11.BackColor = Color.Transparent
        F4imgF11.Location = New Point(203, 22)
        F4imgF11.Name = "F4imgF11"
        F4imgF11.Size = New Size(16, 25)
        F4imgF11.TabIndex = 23
        F4imgF11.TabStop = False
        F4imgF10.BackColor = Color.Transparent
        F4imgF10.Location = New Point(183, 22)
        F4imgF10.Name = "F4imgF10"
        F4imgF10.Size = New Size(16, 25)
        F4imgF10.TabIndex = 22
        F4imgF10.TabStop = False
        F4imgF9.BackColor = Color.Transparent
        F4imgF9.Location = New Point(163, 22)
        F4imgF9.Name = "F4imgF9"
        F4imgF9.Size = New Size(16, 25)
        F4imgF9.TabIndex = 21
        F4imgF9.TabStop = False
        F4imgF8.BackColor = Color.Transparent
        F4imgF8.Location = New Point(143, 22)
        F4imgF8.Name = "F4imgF8"
        F4imgF8.Size = New Size(16, 25)
        F4imgF8.TabIndex = 20
        F4imgF8.TabStop = False
        F4imgF7.BackColor = Color.Transparent
        F4imgF7.Location = New Point(123, 22)
        F4imgF7.Name = "F4imgF7"
        F4imgF7.Size = New Size(16, 25)
        F4imgF7.TabIndex = 19
        F4imgF7.TabStop = False
        F4imgF6.BackColor = Color.Transparent
        F4imgF6.Location = New Point(103, 22)
        F4imgF6.Name = "F4imgF6"
        F4imgF6.Size = New Size(16, 25)
        F4imgF6.TabIndex = 18
        F4imgF6.TabStop = False
        F4imgF5.BackColor = Color.Transparent
        F4imgF5.Location = New Point(83, 22)
        F4imgF5.Name = "F4imgF5"
        F4imgF5.Size = New Size(16, 25)
        F4imgF5.TabIndex = 17
        F4imgF5.TabStop = False
        F4imgF4.BackColor = Color.Transparent
        F4imgF4.Location = New Point(63, 22)
        F4imgF4.Name = "F4imgF4"
        F4imgF4.Size = New Size(16, 25)
        F4imgF4.TabIndex = 16
        F4imgF4.TabStop = False
        F4imgF3.BackColor = Color.Transparent
        F4imgF3.Location = New Point(43, 22)
        F4imgF3.Name = "F4imgF3"
        F4imgF3.Size = New Size(16, 25)
        F4imgF3.TabIndex = 15
        F4imgF3.TabStop = False
        F4imgF2.BackColor = Color.Transparent
        F4imgF2.Location = New Point(23, 22)
        F4imgF2.Name = "F4imgF2"
        F4imgF2.Size = New Size(16, 25)
        F4imgF2.TabIndex = 14
        F4imgF2.TabStop = False
        F4imgF1.BackColor = Color.Transparent
        F4imgF1.Location = New Point(3, 22)
        F4imgF1.Name = "F4imgF1"
        F4imgF1.Size = New Size(16, 25)
        F4imgF1.TabIndex = 13
        F4imgF1.TabStop = False
        Label28.BorderStyle = BorderStyle.Fixed3D
        Label28.Font = New Font("Lucida Console", 7)
        Label28.Location = New Point(223, 3)
        Label28.Name = "Label28"
        Label28.Size = New Size(20, 20)
        Label28.TabIndex = 12
        Label28.Text = "12"
        Label28.TextAlign = ContentAlignment.MiddleCenter
        Label28.UseCompatibleTextRendering = True
        Label28.UseMnemonic = False
        Label29.BorderStyle = BorderStyle.Fixed3D
        Label29.Font = New Font("Lucida Console", 7)
        Label29.Location = New Point(203, 3)
        Label29.Name = "Label29"
        Label29.Size = New Size(20, 20)
        Label29.TabIndex = 11
        Label29.Text = "11"
        Label29.TextAlign = ContentAlignment.MiddleCenter
        Label29.UseCompatibleTextRendering = True
        Label29.UseMnemonic = False
        Label30.BorderStyle = BorderStyle.Fixed3D
        Label30.Font = New Font("Lucida Console", 7)
        Label30.Location = New Point(183, 3)
        Label30.Name = "Label30"
        Label30.Size = New Size(20, 20)
        Label30.TabIndex = 10
        Label30.Text = "10"
        Label30.TextAlign = ContentAlignment.MiddleCenter
        Label30.UseCompatibleTextRendering = True
        Label30.UseMnemonic = False
        Label31.BorderStyle = BorderStyle.Fixed3D
        Label31.Font = New Font("Lucida Console", 7)
        Label31.Location = New Point(163, 3)
        Label31.Name = "Label31"
        Label31.Size = New Size(20, 20)
        Label31.TabIndex = 9
        Label31.Text = "9"
        Label31.TextAlign = ContentAlignment.MiddleCenter
        Label31.UseCompatibleTextRendering = True
        Label31.UseMnemonic = False
        Label32.BorderStyle = BorderStyle.Fixed3D
        Label32.Font = New Font("Lucida Console", 7)
        Label32.Location = New Point(143, 3)
        Label32.Name = "Label32"
        Label32.Size = New Size(20, 20)
        Label32.TabIndex = 8
        Label32.Text = "8"
        Label32.TextAlign = ContentAlignment.MiddleCenter
        Label32.UseCompatibleTextRendering = True
        Label32.UseMnemonic = False
        Label33.BorderStyle = BorderStyle.Fixed3D
        Label33.Font = New Font("Lucida Console", 7)
        Label33.Location = New Point(123, 3)
        Label33.Name = "Label33"
        Label33.Size = New Size(20, 20)
        Label33.TabIndex = 7
        Label33.Text = "7"
        Label33.TextAlign = ContentAlignment.MiddleCenter
        Label33.UseCompatibleTextRendering = True
        Label33.UseMnemonic = False
        Label34.BorderStyle = BorderStyle.Fixed3D
        Label34.Font = New Font("Lucida Console", 7)
        Label34.Location = New Point(103, 3)
        Label34.Name = "Label34"
        Label34.Size = New Size(20, 20)
        Label34.TabIndex = 6
        Label34.Text = "6"
        Label34.TextAlign = ContentAlignment.MiddleCenter
        Label34.UseCompatibleTextRendering = True
        Label34.UseMnemonic = False
        Label35.BorderStyle = BorderStyle.Fixed3D
        Label35.Font = New Font("Lucida Console", 7)
        Label35.Location = New Point(83, 3)
        Label35.Name = "Label35"
        Label35.Size = New Size(20, 20)
        Label35.TabIndex = 5
        Label35.Text = "5"
        Label35.TextAlign = ContentAlignment.MiddleCenter
        Label35.UseCompatibleTextRendering = True
        Label35.UseMnemonic = False
        Label36.BorderStyle = BorderStyle.Fixed3D
        Label36.Font = New Font("Lucida Console", 7)
        Label36.Location = New Point(63, 3)
        Label36.Name = "Label36"
        Label36.Size = New Size(20, 20)
        Label36.TabIndex = 4
        Label36.Text = "4"
        Label36.TextAlign = ContentAlignment.MiddleCenter
        Label36.UseCompatibleTextRendering = True
        Label36.UseMnemonic = False
        Label37.BorderStyle = BorderStyle.Fixed3D
        Label37.Font = New Font("Lucida Console", 7)
        Label37.Location = New Point(43, 3)
        Label37.Name = "Label37"
        Label37.Size = New Size(20, 20)
        Label37.TabIndex = 3
        Label37.Text = "3"
        Label37.TextAlign = ContentAlignment.MiddleCenter
        Label37.UseCompatibleTextRendering = True
        Label37.UseMnemonic = False
        Label38.BorderStyle = BorderStyle.Fixed3D
        Label38.Font = New Font("Lucida Console", 7)
        Label38.Location = New Point(23, 3)
        Label38.Name = "Label38"
        Label38.Size = New Size(20, 20)
        Label38.TabIndex = 2
        Label38.Text = "2"
        Label38.TextAlign = ContentAlignment.MiddleCenter
        Label38.UseCompatibleTextRendering = True
        Label38.UseMnemonic = False
        Label39.BorderStyle = BorderStyle.Fixed3D
        Label39.Font = New Font("Lucida Console", 7)
        Label39.Location = New Point(3, 3)
        Label39.Name = "Label39"
        Label39.Size = New Size(20, 20)
        Label39.TabIndex = 0
        Label39.Text = "F1"
        Label39.TextAlign = ContentAlignment.MiddleCenter
        Label39.UseCompatibleTextRendering = True
        Label39.UseMnemonic = False
        GroupPanelF5.Controls.Add(groupLabelF5)
        GroupPanelF5.Controls.Add(pCharsF5)
        GroupPanelF5.Location = New Point(1, 350)
        GroupPanelF5.Name = "GroupPanelF5"
        GroupPanelF5.Size = New Size(310, 60)
        GroupPanelF5.TabIndex = 16
        groupLabelF5.Dock = DockStyle.Left
        groupLabelF5.Font = New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        groupLabelF5.Location = New Point(0, 0)
        groupLabelF5.Name = "groupLabelF5"
        groupLabelF5.Size = New Size(39, 60)
        groupLabelF5.TabIndex = 14
        groupLabelF5.Text = "F5"
        groupLabelF5.TextAlign = ContentAlignment.MiddleCenter
        pCharsF5.BackColor = Color.Transparent
        pCharsF5.Controls.Add(F5imgF12)
        pCharsF5.Controls.Add(F5imgF11)
        pCharsF5.Controls.Add(F5imgF10)
        pCharsF5.Controls.Add(F5imgF9)
        pCharsF5.Controls.Add(F5imgF8)
        pCharsF5.Controls.Add(F5imgF7)
        pCharsF5.Controls.Add(F5imgF6)
        pCharsF5.Controls.Add(F5imgF5)
        pCharsF5.Controls.Add(F5imgF4)
        pCharsF5.Controls.Add(F5imgF3)
        pCharsF5.Controls.Add(F5imgF2)
        pCharsF5.Controls.Add(F5imgF1)
        pCharsF5.Controls.Add(Label41)
        pCharsF5.Controls.Add(Label42)
        pCharsF5.Controls.Add(Label43)
        pCharsF5.Controls.Add(Label44)
        pCharsF5.Controls.Add(Label45)
        pCharsF5.Controls.Add(Label46)
        pCharsF5.Controls.Add(Label47)
        pCharsF5.Controls.Add(Label48)
        pCharsF5.Controls.Add(Label49)
        pCharsF5.Controls.Add(Label50)
        pCharsF5.Controls.Add(Label51)
        pCharsF5.Controls.Add(Label52)
        pCharsF5.Location = New Point(54, 3)
        pCharsF5.Name = "pCharsF5"
        pCharsF5.Size = New Size(250, 54)
        pCharsF5.TabIndex = 13
        F5imgF12.BackColor = Color.Transparent
        F5imgF12.Location = New Point(223, 22)
        F5imgF12.Name = "F5imgF12"
        F5imgF12.Size = New Size(16, 25)
        F5imgF12.TabIndex = 24
        F5imgF12.TabStop = False
        F5imgF11.BackColor = Color.Transparent
        F5imgF11.Location = New Point(203, 22)
        F5imgF11.Name = "F5imgF11"
        F5imgF11.Size = New Size(16, 25)
        F5imgF11.TabIndex = 23
        F5imgF11.TabStop = False
        F5imgF10.BackColor = Color.Transparent
        F5imgF10.Location = New Point(183, 22)
        F5imgF10.Name = "F5imgF10"
        F5imgF10.Size = New Size(16, 25)
        F5imgF10.TabIndex = 22
        F5imgF10.TabStop = False
        F5imgF9.BackColor = Color.Transparent
        F5imgF9.Location = New Point(163, 22)
        F5imgF9.Name = "F5imgF9"
        F5imgF9.Size = New Size(16, 25)
        F5imgF9.TabIndex = 21
        F5imgF9.TabStop = False
        F5imgF8.BackColor = Color.Transparent
        F5imgF8.Location = New Point(143, 22)
        F5imgF8.Name = "F5imgF8"
        F5imgF8.Size = New Size(16, 25)
        F5imgF8.TabIndex = 20
        F5imgF8.TabStop = False
        F5imgF7.BackColor = Color.Transparent
        F5imgF7.Location = New Point(123, 22)
        F5imgF7.Name = "F5imgF7"
        F5imgF7.Size = New Size(16, 25)
        F5imgF7.TabIndex = 19
        F5imgF7.TabStop = False
        F5imgF6.BackColor = Color.Transparent
        F5imgF6.Location = New Point(103, 22)
        F5imgF6.Name = "F5imgF6"
        F5imgF6.Size = New Size(16, 25)
        F5imgF6.TabIndex = 18
        F5imgF6.TabStop = False
        F5imgF5.BackColor = Color.Transparent
        F5imgF5.Location = New Point(83, 22)
        F5imgF5.Name = "F5imgF5"
        F5imgF5.Size = New Size(16, 25)
        F5imgF5.TabIndex = 17
        F5imgF5.TabStop = False
        F5imgF4.BackColor = Color.Transparent
        F5imgF4.Location = New Point(63, 22)
        F5imgF4.Name = "F5imgF4"
        F5imgF4.Size = New Size(16, 25)
        F5imgF4.TabIndex = 16
        F5imgF4.TabStop = False
        F5imgF3.BackColor = Color.Transparent
        F5imgF3.Location = New Point(43, 22)
        F5imgF3.Name = "F5imgF3"
        F5imgF3.Size = New Size(16, 25)
        F5imgF3.TabIndex = 15
        F5imgF3.TabStop = False
        F5imgF2.BackColor = Color.Transparent
        F5imgF2.Location = New Point(23, 22)
        F5imgF2.Name = "F5imgF2"
        F5imgF2.Size = New Size(16, 25)
        F5imgF2.TabIndex = 14
        F5imgF2.TabStop = False
        F5imgF1.BackColor = Color.Transparent
        F5imgF1.Location = New Point(3, 22)
        F5imgF1.Name = "F5imgF1"
        F5imgF1.Size = New Size(16, 25)
        F5imgF1.TabIndex = 13
        F5imgF1.TabStop = False
        Label41.BorderStyle = BorderStyle.Fixed3D
        Label41.Font = New Font("Lucida Console", 7)
        Label41.Location = New Point(223, 3)
        Label41.Name = "Label41"
        Label41.Size = New Size(20, 20)
        Label41.TabIndex = 12
        Label41.Text = "12"
        Label41.TextAlign = ContentAlignment.MiddleCenter
        Label41.UseCompatibleTextRendering = True
        Label41.UseMnemonic = False
        Label42.BorderStyle = BorderStyle.Fixed3D
        Label42.Font = New Font("Lucida Console", 7)
        Label42.Location = New Point(203, 3)
        Label42.Name = "Label42"
        Label42.Size = New Size(20, 20)
        Label42.TabIndex = 11
        Label42.Text = "11"
        Label42.TextAlign = ContentAlignment.MiddleCenter
        Label42.UseCompatibleTextRendering = True
        Label42.UseMnemonic = False
        Label43.BorderStyle = BorderStyle.Fixed3D
        Label43.Font = New Font("Lucida Console", 7)
        Label43.Location = New Point(183, 3)
        Label43.Name = "Label43"
        Label43.Size = New Size(20, 20)
        Label43.TabIndex = 10
        Label43.Text = "10"
        Label43.TextAlign = ContentAlignment.MiddleCenter
        Label43.UseCompatibleTextRendering = True
        Label43.UseMnemonic = False
        Label44.BorderStyle = BorderStyle.Fixed3D
        Label44.Font = New Font("Lucida Console", 7)
        Label44.Location = New Point(163, 3)
        Label44.Name = "Label44"
        Label44.Size = New Size(20, 20)
        Label44.TabIndex = 9
        Label44.Text = "9"
        Label44.TextAlign = ContentAlignment.MiddleCenter
        Label44.UseCompatibleTextRendering = True
        Label44.UseMnemonic = False
        Label45.BorderStyle = BorderStyle.Fixed3D
        Label45.Font = New Font("Lucida Console", 7)
        Label45.Location = New Point(143, 3)
        Label45.Name = "Label45"
        Label45.Size = New Size(20, 20)
        Label45.TabIndex = 8
        Label45.Text = "8"
        Label45.TextAlign = ContentAlignment.MiddleCenter
        Label45.UseCompatibleTextRendering = True
        Label45.UseMnemonic = False
        Label46.BorderStyle = BorderStyle.Fixed3D
        Label46.Font = New Font("Lucida Console", 7)
        Label46.Location = New Point(123, 3)
        Label46.Name = "Label46"
        Label46.Size = New Size(20, 20)
        Label46.TabIndex = 7
        Label46.Text = "7"
        Label46.TextAlign = ContentAlignment.MiddleCenter
        Label46.UseCompatibleTextRendering = True
        Label46.UseMnemonic = False
        Label47.BorderStyle = BorderStyle.Fixed3D
        Label47.Font = New Font("Lucida Console", 7)
        Label47.Location = New Point(103, 3)
        Label47.Name = "Label47"
        Label47.Size = New Size(20, 20)
        Label47.TabIndex = 6
        Label47.Text = "6"
        Label47.TextAlign = ContentAlignment.MiddleCenter
        Label47.UseCompatibleTextRendering = True
        Label47.UseMnemonic = False
        Label48.BorderStyle = BorderStyle.Fixed3D
        Label48.Font = New Font("Lucida Console", 7)
        Label48.Location = New Point(83, 3)
        Label48.Name = "Label48"
        Label48.Size = New Size(20, 20)
        Label48.TabIndex = 5
        Label48.Text = "5"
        Label48.TextAlign = ContentAlignment.MiddleCenter
        Label48.UseCompatibleTextRendering = True
        Label48.UseMnemonic = False
        Label49.BorderStyle = BorderStyle.Fixed3D
        Label49.Font = New Font("Lucida Console", 7)
        Label49.Location = New Point(63, 3)
        Label49.Name = "Label49"
        Label49.Size = New Size(20, 20)
        Label49.TabIndex = 4
        Label49.Text = "4"
        Label49.TextAlign = ContentAlignment.MiddleCenter
        Label49.UseCompatibleTextRendering = True
        Label49.UseMnemonic = False
        Label50.BorderStyle = BorderStyle.Fixed3D
        Label50.Font = New Font("Lucida Console", 7)
        Label50.Location = New Point(43, 3)
        Label50.Name = "Label50"
        Label50.Size = New Size(20, 20)
        Label50.TabIndex = 3
        Label50.Text = "3"
        Label50.TextAlign = ContentAlignment.MiddleCenter
        Label50.UseCompatibleTextRendering = True
        Label50.UseMnemonic = False
        Label51.BorderStyle = BorderStyle.Fixed3D
        Label51.Font = New Font("Lucida Console", 7)
        Label51.Location = New Point(23, 3)
        Label51.Name = "Label51"
        Label51.Size = New Size(20, 20)
        Label51.TabIndex = 2
        Label51.Text = "2"
        Label51.TextAlign = ContentAlignment.MiddleCenter
        Label51.UseCompatibleTextRendering = True
        Label51.UseMnemonic = False
        Label52.BorderStyle = BorderStyle.Fixed3D
        Label52.Font = New Font("Lucida Console", 7)
        Label52.Location = New Point(3, 3)
        Label52.Name = "Label52"
        Label52.Size = New Size(20, 20)
        Label52.TabIndex = 0
        Label52.Text = "F1"
        Label52.TextAlign = ContentAlignment.MiddleCenter
        Label52.UseCompatibleTextRendering = True
        Label52.UseMnemonic = False
        ToolTipTextF1.LabelBackColor = SystemColors.Control
        ToolTipTextF1.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF1.LabelForeColor = SystemColors.ControlText
        ToolTipTextF1.LabelText = "Tooltip Text:"
        ToolTipTextF1.Location = New Point(80, 70)
        ToolTipTextF1.MaxLength = 255
        ToolTipTextF1.Name = "ToolTipTextF1"
        ToolTipTextF1.offset = 5
        ToolTipTextF1.Size = New Size(275, 20)
        ToolTipTextF1.TabIndex = 17
        ToolTipTextF2.LabelBackColor = SystemColors.Control
        ToolTipTextF2.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF2.LabelForeColor = SystemColors.ControlText
        ToolTipTextF2.LabelText = "Tooltip Text:"
        ToolTipTextF2.Location = New Point(80, 155)
        ToolTipTextF2.MaxLength = 255
        ToolTipTextF2.Name = "ToolTipTextF2"
        ToolTipTextF2.offset = 5
        ToolTipTextF2.Size = New Size(275, 20)
        ToolTipTextF2.TabIndex = 20
        ToolTipTextF3.LabelBackColor = SystemColors.Control
        ToolTipTextF3.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF3.LabelForeColor = SystemColors.ControlText
        ToolTipTextF3.LabelText = "Tooltip Text:"
        ToolTipTextF3.Location = New Point(80, 240)
        ToolTipTextF3.MaxLength = 255
        ToolTipTextF3.Name = "ToolTipTextF3"
        ToolTipTextF3.offset = 5
        ToolTipTextF3.Size = New Size(275, 20)
        ToolTipTextF3.TabIndex = 22
        ToolTipTextF4.LabelBackColor = SystemColors.Control
        ToolTipTextF4.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF4.LabelForeColor = SystemColors.ControlText
        ToolTipTextF4.LabelText = "Tooltip Text:"
        ToolTipTextF4.Location = New Point(80, 325)
        ToolTipTextF4.MaxLength = 255
        ToolTipTextF4.Name = "ToolTipTextF4"
        ToolTipTextF4.offset = 5
        ToolTipTextF4.Size = New Size(275, 20)
        ToolTipTextF4.TabIndex = 24
        ToolTipTextF5.LabelBackColor = SystemColors.Control
        ToolTipTextF5.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF5.LabelForeColor = SystemColors.ControlText
        ToolTipTextF5.LabelText = "Tooltip Text:"
        ToolTipTextF5.Location = New Point(80, 410)
        ToolTipTextF5.MaxLength = 255
        ToolTipTextF5.Name = "ToolTipTextF5"
        ToolTipTextF5.offset = 5
        ToolTipTextF5.Size = New Size(275, 20)
        ToolTipTextF5.TabIndex = 26
        ToolTipTextF10.LabelBackColor = SystemColors.Control
        ToolTipTextF10.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF10.LabelForeColor = SystemColors.ControlText
        ToolTipTextF10.LabelText = "Tooltip Text:"
        ToolTipTextF10.Location = New Point(438, 412)
        ToolTipTextF10.MaxLength = 255
        ToolTipTextF10.Name = "ToolTipTextF10"
        ToolTipTextF10.offset = 5
        ToolTipTextF10.Size = New Size(275, 20)
        ToolTipTextF10.TabIndex = 41
        ToolTipTextF9.LabelBackColor = SystemColors.Control
        ToolTipTextF9.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF9.LabelForeColor = SystemColors.ControlText
        ToolTipTextF9.LabelText = "Tooltip Text:"
        ToolTipTextF9.Location = New Point(438, 327)
        ToolTipTextF9.MaxLength = 255
        ToolTipTextF9.Name = "ToolTipTextF9"
        ToolTipTextF9.offset = 5
        ToolTipTextF9.Size = New Size(275, 20)
        ToolTipTextF9.TabIndex = 40
        ToolTipTextF8.LabelBackColor = SystemColors.Control
        ToolTipTextF8.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF8.LabelForeColor = SystemColors.ControlText
        ToolTipTextF8.LabelText = "Tooltip Text:"
        ToolTipTextF8.Location = New Point(438, 242)
        ToolTipTextF8.MaxLength = 255
        ToolTipTextF8.Name = "ToolTipTextF8"
        ToolTipTextF8.offset = 5
        ToolTipTextF8.Size = New Size(275, 20)
        ToolTipTextF8.TabIndex = 39
        ToolTipTextF7.LabelBackColor = SystemColors.Control
        ToolTipTextF7.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF7.LabelForeColor = SystemColors.ControlText
        ToolTipTextF7.LabelText = "Tooltip Text:"
        ToolTipTextF7.Location = New Point(438, 157)
        ToolTipTextF7.MaxLength = 255
        ToolTipTextF7.Name = "ToolTipTextF7"
        ToolTipTextF7.offset = 5
        ToolTipTextF7.Size = New Size(275, 20)
        ToolTipTextF7.TabIndex = 38
        ToolTipTextF6.LabelBackColor = SystemColors.Control
        ToolTipTextF6.LabelFont = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTipTextF6.LabelForeColor = SystemColors.ControlText
        ToolTipTextF6.LabelText = "Tooltip Text:"
        ToolTipTextF6.Location = New Point(438, 72)
        ToolTipTextF6.MaxLength = 255
        ToolTipTextF6.Name = "ToolTipTextF6"
        ToolTipTextF6.offset = 5
        ToolTipTextF6.Size = New Size(275, 20)
        ToolTipTextF6.TabIndex = 37
        GroupPanelF10.Controls.Add(groupLabelF10)
        GroupPanelF10.Controls.Add(pCharsF10)
        GroupPanelF10.Location = New Point(359, 352)
        GroupPanelF10.Name = "GroupPanelF10"
        GroupPanelF10.Size = New Size(310, 60)
        GroupPanelF10.TabIndex = 34
        groupLabelF10.Dock = DockStyle.Left
        groupLabelF10.Font = New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        groupLabelF10.Location = New Point(0, 0)
        groupLabelF10.Name = "groupLabelF10"
        groupLabelF10.Size = New Size(39, 60)
        groupLabelF10.TabIndex = 14
        groupLabelF10.Text = "F10"
        groupLabelF10.TextAlign = ContentAlignment.MiddleCenter
        pCharsF10.BackColor = Color.Transparent
        pCharsF10.Controls.Add(F10imgF12)
        pCharsF10.Controls.Add(F10imgF11)
        pCharsF10.Controls.Add(F10imgF10)
        pCharsF10.Controls.Add(F10imgF9)
        pCharsF10.Controls.Add(F10imgF8)
        pCharsF10.Controls.Add(F10imgF7)
        pCharsF10.Controls.Add(F10imgF6)
        pCharsF10.Controls.Add(F10imgF5)
        pCharsF10.Controls.Add(F10imgF4)
        pCharsF10.Controls.Add(F10imgF3)
        pCharsF10.Controls.Add(F10imgF2)
        pCharsF10.Controls.Add(F10imgF1)
        pCharsF10.Controls.Add(Label54)
        pCharsF10.Controls.Add(Label55)
        pCharsF10.Controls.Add(Label56)
        pCharsF10.Controls.Add(Label57)
        pCharsF10.Controls.Add(Label58)
        pCharsF10.Controls.Add(Label59)
        pCharsF10.Controls.Add(Label60)
        pCharsF10.Controls.Add(Label61)
        pCharsF10.Controls.Add(Label62)
        pCharsF10.Controls.Add(Label63)
        pCharsF10.Controls.Add(Label64)
        pCharsF10.Controls.Add(Label65)
        pCharsF10.Location = New Point(54, 3)
        pCharsF10.Name = "pCharsF10"
        pCharsF10.Size = New Size(250, 54)
        pCharsF10.TabIndex = 13
        F10imgF12.BackColor = Color.Transparent
        F10imgF12.Location = New Point(223, 22)
        F10imgF12.Name = "F10imgF12"
        F10imgF12.Size = New Size(16, 25)
        F10imgF12.TabIndex = 24
        F10imgF12.TabStop = False
        F10imgF11.BackColor = Color.Transparent
        F10imgF11.Location = New Point(203, 22)
        F10imgF11.Name = "F10imgF11"
        F10imgF11.Size = New Size(16, 25)
        F10imgF11.TabIndex = 23
        F10imgF11.TabStop = False
        F10imgF10.BackColor = Color.Transparent
        F10imgF10.Location = New Point(183, 22)
        F10imgF10.Name = "F10imgF10"
        F10imgF10.Size = New Size(16, 25)
        F10imgF10.TabIndex = 22
        F10imgF10.TabStop = False
        F10imgF9.BackColor = Color.Transparent
        F10imgF9.Location = New Point(163, 22)
        F10imgF9.Name = "F10imgF9"
        F10imgF9.Size = New Size(16, 25)
        F10imgF9.TabIndex = 21
        F10imgF9.TabStop = False
        F10imgF8.BackColor = Color.Transparent
        F10imgF8.Location = New Point(143, 22)
        F10imgF8.Name = "F10imgF8"
        F10imgF8.Size = New Size(16, 25)
        F10imgF8.TabIndex = 20
        F10imgF8.TabStop = False
        F10imgF7.BackColor = Color.Transparent
        F10imgF7.Location = New Point(123, 22)
        F10imgF7.Name = "F10imgF7"
        F10imgF7.Size = New Size(16, 25)
        F10imgF7.TabIndex = 19
        F10imgF7.TabStop = False
        F10imgF6.BackColor = Color.Transparent

    End Sub

End Class
