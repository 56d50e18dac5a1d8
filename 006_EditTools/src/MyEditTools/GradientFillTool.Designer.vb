Namespace MyEditTools
Partial Class GradientFillTool

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        '
        Me.components = New System.ComponentModel.Container()
        Me.btnGradientClear = (New TorvoNor.SpecialButton)
        Me.pGradientColors = (New System.Windows.Forms.FlowLayoutPanel)
        Me.selGradientType = (New System.Windows.Forms.ComboBox)
        Me.lblGradientTyp = (New System.Windows.Forms.Label)
        Me.lblGradColor = (New System.Windows.Forms.Label)
        Me.lblGradSel = (New System.Windows.Forms.Label)
        Me.chkSpaceBoundary = New System.Windows.Forms.CheckBox()
        Me.AnsiColDropDown = New ANSI_Editor.AnsiColorDropDownBox()
        Me.PreDefinedGradients = New System.Windows.Forms.ComboBox()
        Me.ToolPanel.SuspendLayout
        Me.SuspendLayout
        ' 
        'ToolPanel
        ' 
        Me.ToolPanel.Controls.Add(Me.PreDefinedGradients)
        Me.ToolPanel.Controls.Add(Me.AnsiColDropDown)
        Me.ToolPanel.Controls.Add(Me.chkSpaceBoundary)
        Me.ToolPanel.Controls.Add(Me.selGradientType)
        Me.ToolPanel.Controls.Add(Me.lblGradientTyp)
        Me.ToolPanel.Controls.Add(Me.lblGradColor)
        Me.ToolPanel.Controls.Add(Me.lblGradSel)
        Me.ToolPanel.Controls.Add(Me.btnGradientClear)
        Me.ToolPanel.Controls.Add(Me.pGradientColors)
        Me.ToolPanel.Size = New System.Drawing.Size(245, 170)
        ' 
        'btnGradientClear
        ' 
        Me.btnGradientClear.BackImage = Nothing
        Me.btnGradientClear.BorderWidth = 2
        Me.btnGradientClear.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnGradientClear.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnGradientClear.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnGradientClear.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnGradientClear.CheckedImage = Nothing
        Me.btnGradientClear.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnGradientClear.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnGradientClear.ClickedColorB = System.Drawing.Color.Gray
        Me.btnGradientClear.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnGradientClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGradientClear.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnGradientClear.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnGradientClear.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnGradientClear.DisabledColorB = System.Drawing.Color.Gray
        Me.btnGradientClear.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnGradientClear.Font = New System.Drawing.Font("Segoe UI Semibold",9.75!,System.Drawing.FontStyle.Bold,System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnGradientClear.ForeColor = System.Drawing.Color.White
        Me.btnGradientClear.HoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnGradientClear.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnGradientClear.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnGradientClear.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnGradientClear.Image = Nothing
        Me.btnGradientClear.Location = New System.Drawing.Point(160, 3)
        Me.btnGradientClear.Name = "btnGradientClear"
        Me.btnGradientClear.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(128,Byte),Integer))
        Me.btnGradientClear.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnGradientClear.RadioButtonGroup = Nothing
        Me.btnGradientClear.Size = New System.Drawing.Size(66, 23)
        Me.btnGradientClear.TabIndex = 4
        Me.btnGradientClear.TabStop = false
        Me.btnGradientClear.Text = "Clear"
        Me.btnGradientClear.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.btnGradientClear.UseCompatibleTextRendering = true
        ' 
        'pGradientColors
        ' 
        Me.pGradientColors.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pGradientColors.Location = New System.Drawing.Point(16, 32)
        Me.pGradientColors.Name = "pGradientColors"
        Me.pGradientColors.Size = New System.Drawing.Size(210, 24)
        Me.pGradientColors.TabIndex = 3
        ' 
        'selGradientType
        ' 
        Me.selGradientType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.selGradientType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.selGradientType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.selGradientType.FormattingEnabled = true
        Me.selGradientType.Items.AddRange(New Object() {"Linear", "Radial"})
        Me.selGradientType.Location = New System.Drawing.Point(64, 115)
        Me.selGradientType.Name = "selGradientType"
        Me.selGradientType.Size = New System.Drawing.Size(162, 21)
        Me.selGradientType.TabIndex = 9
        Me.selGradientType.TabStop = false
        ' 
        'lblGradientTyp
        ' 
        Me.lblGradientTyp.Font = New System.Drawing.Font("Segoe UI",9!,System.Drawing.FontStyle.Bold,System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.lblGradientTyp.Location = New System.Drawing.Point(10, 115)
        Me.lblGradientTyp.Name = "lblGradientTyp"
        Me.lblGradientTyp.Size = New System.Drawing.Size(45, 23)
        Me.lblGradientTyp.TabIndex = 8
        Me.lblGradientTyp.Text = "Type:"
        Me.lblGradientTyp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        'lblGradColor
        ' 
        Me.lblGradColor.Font = New System.Drawing.Font("Segoe UI",9!,System.Drawing.FontStyle.Bold,System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.lblGradColor.Location = New System.Drawing.Point(10, 60)
        Me.lblGradColor.Name = "lblGradColor"
        Me.lblGradColor.Size = New System.Drawing.Size(45, 23)
        Me.lblGradColor.TabIndex = 6
        Me.lblGradColor.Text = "Add:"
        Me.lblGradColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        'lblGradSel
        ' 
        Me.lblGradSel.Font = New System.Drawing.Font("Segoe UI",9!,System.Drawing.FontStyle.Bold,System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.lblGradSel.Location = New System.Drawing.Point(10, 85)
        Me.lblGradSel.Name = "lblGradSel"
        Me.lblGradSel.Size = New System.Drawing.Size(45, 23)
        Me.lblGradSel.TabIndex = 7
        Me.lblGradSel.Text = "Select:"
        Me.lblGradSel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        'chkSpaceBoundary
        ' 
        Me.chkSpaceBoundary.Checked = True
        Me.chkSpaceBoundary.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkSpaceBoundary.Font = New System.Drawing.Font("Segoe UI",14!,System.Drawing.FontStyle.Bold,System.Drawing.GraphicsUnit.Pixel)
        Me.chkSpaceBoundary.Location = New System.Drawing.Point(10, 138)
        Me.chkSpaceBoundary.Name = "chkSpaceBoundary"
        Me.chkSpaceBoundary.Size = New System.Drawing.Size(216, 26)
        Me.chkSpaceBoundary.TabIndex = 10
        Me.chkSpaceBoundary.TabStop = false
        Me.chkSpaceBoundary.Text = "Spaces are Boundary"
        ' 
        'AnsiColDropDown
        ' 
        Me.AnsiColDropDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AnsiColDropDown.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.AnsiColDropDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AnsiColDropDown.FormattingEnabled = true
        Me.AnsiColDropDown.Location = New System.Drawing.Point(64, 60)
        Me.AnsiColDropDown.Name = "AnsiColDropDown"
        Me.AnsiColDropDown.Size = New System.Drawing.Size(162, 21)
        Me.AnsiColDropDown.TabIndex = 11
        ' 
        'PreDefinedGradients
        ' 
        Me.PreDefinedGradients.FormattingEnabled = true
        Me.PreDefinedGradients.Location = New System.Drawing.Point(64, 85)
        Me.PreDefinedGradients.Name = "PreDefinedGradients"
        Me.PreDefinedGradients.Size = New System.Drawing.Size(162, 21)
        Me.PreDefinedGradients.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.PreDefinedGradients.TabStop = False
        Me.PreDefinedGradients.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PreDefinedGradients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PreDefinedGradients.Items.AddRange(New Object() {"1,9,15,9,1", "5,13,15,13,5", "2,10,14,10,2", "8,7,15,7,8", "15,9,1", "15,13,5", "15,7,8", "14,10,2", "1,9,15", "5,13,15", "2,10,14", "8,7,15"})
        ' 
        'GradientFillTool
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.Height = 170
        Me.Name = "GradientFillTool"
        Me.ToolLabel = "Gradient Fill"
        Me.ToolName = "Gradient Fill"
        Me.ToolPanel.ResumeLayout(false)
        Me.ResumeLayout(false)

    End Sub
    Friend WithEvents btnGradientClear As TorvoNor.SpecialButton
    Friend WithEvents pGradientColors As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents selGradientType As System.Windows.Forms.ComboBox
    Friend WithEvents lblGradientTyp As System.Windows.Forms.Label
    Friend WithEvents lblGradColor As System.Windows.Forms.Label
    Friend WithEvents lblGradSel As System.Windows.Forms.Label
    Friend WithEvents AnsiColDropDown As ANSI_Editor.AnsiColorDropDownBox
    Friend WithEvents chkSpaceBoundary As System.Windows.Forms.CheckBox
    Public WithEvents PreDefinedGradients As System.Windows.Forms.ComboBox
End Class
End Namespace
