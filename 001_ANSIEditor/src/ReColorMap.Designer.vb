<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReColorMap
    Inherits DialogFormTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.lblHeader = New System.Windows.Forms.Label()
		Me.pMaps = New System.Windows.Forms.FlowLayoutPanel()
		Me.pAddNew = New System.Windows.Forms.Panel()
		Me.selToCol = New System.Windows.Forms.Label()
		Me.selFromCol = New System.Windows.Forms.Label()
		Me.btnAdd = New TorvoNor.SpecialButton()
		Me.lblTo = New System.Windows.Forms.Label()
		Me.lblFrom = New System.Windows.Forms.Label()
		Me.rBack = New System.Windows.Forms.RadioButton()
		Me.rFore = New System.Windows.Forms.RadioButton()
		Me.btnMyCancel = New TorvoNor.SpecialButton()
		Me.btnApply = New TorvoNor.SpecialButton()
		Me.colSelFrom = New ColorSelector()
		Me.ColSelTo = New ColorSelector()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btnClear = New TorvoNor.SpecialButton()
		Me.pAddNew.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblHeader
		'
		Me.lblHeader.BackColor = System.Drawing.Color.Transparent
		Me.lblHeader.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
		Me.lblHeader.ForeColor = System.Drawing.Color.Cyan
		Me.lblHeader.Location = New System.Drawing.Point(12, 9)
		Me.lblHeader.Name = "lblHeader"
		Me.lblHeader.Size = New System.Drawing.Size(300, 30)
		Me.lblHeader.TabIndex = 10001
		Me.lblHeader.Text = "Re-Color Mappings"
		Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'pMaps
		'
		Me.pMaps.AutoScroll = True
		Me.pMaps.BackColor = System.Drawing.Color.White
		Me.pMaps.Location = New System.Drawing.Point(10, 40)
		Me.pMaps.Name = "pMaps"
		Me.pMaps.Size = New System.Drawing.Size(580, 210)
		Me.pMaps.TabIndex = 10003
		'
		'pAddNew
		'
		Me.pAddNew.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pAddNew.Controls.Add(Me.selToCol)
		Me.pAddNew.Controls.Add(Me.selFromCol)
		Me.pAddNew.Controls.Add(Me.btnAdd)
		Me.pAddNew.Controls.Add(Me.lblTo)
		Me.pAddNew.Controls.Add(Me.lblFrom)
		Me.pAddNew.Controls.Add(Me.rBack)
		Me.pAddNew.Controls.Add(Me.rFore)
		Me.pAddNew.Location = New System.Drawing.Point(12, 262)
		Me.pAddNew.Name = "pAddNew"
		Me.pAddNew.Size = New System.Drawing.Size(578, 54)
		Me.pAddNew.TabIndex = 10004
		'
		'selToCol
		'
		Me.selToCol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.selToCol.Cursor = System.Windows.Forms.Cursors.Hand
		Me.selToCol.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.selToCol.ForeColor = System.Drawing.Color.White
		Me.selToCol.Location = New System.Drawing.Point(389, 16)
		Me.selToCol.Name = "selToCol"
		Me.selToCol.Size = New System.Drawing.Size(94, 23)
		Me.selToCol.TabIndex = 10004
		Me.selToCol.Tag = "-1"
		Me.selToCol.Text = "Select"
		Me.selToCol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.selToCol, "Click to Select To Color")
		'
		'selFromCol
		'
		Me.selFromCol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.selFromCol.Cursor = System.Windows.Forms.Cursors.Hand
		Me.selFromCol.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.selFromCol.ForeColor = System.Drawing.Color.White
		Me.selFromCol.Location = New System.Drawing.Point(249, 16)
		Me.selFromCol.Name = "selFromCol"
		Me.selFromCol.Size = New System.Drawing.Size(94, 23)
		Me.selFromCol.TabIndex = 10003
		Me.selFromCol.Tag = "-1"
		Me.selFromCol.Text = "Select"
		Me.selFromCol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.selFromCol, "Click to Select From Color")
		'
		'btnAdd
		'
		Me.btnAdd.BackImage = Nothing
		Me.btnAdd.CheckedBorderColor = System.Drawing.Color.Black
		Me.btnAdd.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
		Me.btnAdd.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.btnAdd.CheckedForeColor = System.Drawing.Color.Yellow
		Me.btnAdd.CheckedImage = Nothing
		Me.btnAdd.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.btnAdd.ClickedColorA = System.Drawing.Color.Yellow
		Me.btnAdd.ClickedColorB = System.Drawing.Color.Gray
		Me.btnAdd.ClickedForeColor = System.Drawing.Color.Blue
		Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnAdd.DialogResult = System.Windows.Forms.DialogResult.None
		Me.btnAdd.DisabledBorderColor = System.Drawing.Color.Black
		Me.btnAdd.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.btnAdd.DisabledColorB = System.Drawing.Color.Gray
		Me.btnAdd.DisabledForeColor = System.Drawing.Color.DarkGray
		Me.btnAdd.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAdd.ForeColor = System.Drawing.Color.White
		Me.btnAdd.HoverBorderColor = System.Drawing.Color.Black
		Me.btnAdd.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
		Me.btnAdd.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.btnAdd.HoverForeColor = System.Drawing.Color.Yellow
		Me.btnAdd.Image = Nothing
		Me.btnAdd.IsDefault = True
		Me.btnAdd.Location = New System.Drawing.Point(489, 8)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.btnAdd.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
		Me.btnAdd.RadioButtonGroup = Nothing
		Me.btnAdd.BorderRadius = New RentaZa.Math.Radius(16)
		Me.btnAdd.Size = New System.Drawing.Size(72, 35)
		Me.btnAdd.TabIndex = 10002
		Me.btnAdd.Text = "&Add"
		Me.btnAdd.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
		'
		'lblTo
		'
		Me.lblTo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTo.ForeColor = System.Drawing.Color.White
		Me.lblTo.Location = New System.Drawing.Point(349, 17)
		Me.lblTo.Name = "lblTo"
		Me.lblTo.Size = New System.Drawing.Size(36, 19)
		Me.lblTo.TabIndex = 3
		Me.lblTo.Text = "To:"
		Me.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblFrom
		'
		Me.lblFrom.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFrom.ForeColor = System.Drawing.Color.White
		Me.lblFrom.Location = New System.Drawing.Point(195, 17)
		Me.lblFrom.Name = "lblFrom"
		Me.lblFrom.Size = New System.Drawing.Size(48, 19)
		Me.lblFrom.TabIndex = 2
		Me.lblFrom.Text = "From:"
		Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'rBack
		'
		Me.rBack.Appearance = System.Windows.Forms.Appearance.Button
		Me.rBack.BackColor = System.Drawing.Color.DarkGray
		Me.rBack.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.rBack.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rBack.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.rBack.FlatAppearance.CheckedBackColor = System.Drawing.Color.Lime
		Me.rBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
		Me.rBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.rBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rBack.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rBack.Location = New System.Drawing.Point(100, 14)
		Me.rBack.Name = "rBack"
		Me.rBack.Size = New System.Drawing.Size(89, 25)
		Me.rBack.TabIndex = 1
		Me.rBack.Text = "&Back Color"
		Me.rBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.rBack.UseCompatibleTextRendering = True
		Me.rBack.UseVisualStyleBackColor = False
		'
		'rFore
		'
		Me.rFore.Appearance = System.Windows.Forms.Appearance.Button
		Me.rFore.BackColor = System.Drawing.Color.Silver
		Me.rFore.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.rFore.Checked = True
		Me.rFore.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rFore.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.rFore.FlatAppearance.CheckedBackColor = System.Drawing.Color.Lime
		Me.rFore.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
		Me.rFore.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.rFore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rFore.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rFore.Location = New System.Drawing.Point(12, 14)
		Me.rFore.Name = "rFore"
		Me.rFore.Size = New System.Drawing.Size(82, 25)
		Me.rFore.TabIndex = 0
		Me.rFore.TabStop = True
		Me.rFore.Text = "&Fore Color"
		Me.rFore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.rFore.UseCompatibleTextRendering = True
		Me.rFore.UseVisualStyleBackColor = False
		'
		'btnMyCancel
		'
		Me.btnMyCancel.BackImage = Nothing
		Me.btnMyCancel.CheckedBorderColor = System.Drawing.Color.Black
		Me.btnMyCancel.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
		Me.btnMyCancel.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.btnMyCancel.CheckedForeColor = System.Drawing.Color.Yellow
		Me.btnMyCancel.CheckedImage = Nothing
		Me.btnMyCancel.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.btnMyCancel.ClickedColorA = System.Drawing.Color.Yellow
		Me.btnMyCancel.ClickedColorB = System.Drawing.Color.Gray
		Me.btnMyCancel.ClickedForeColor = System.Drawing.Color.Blue
		Me.btnMyCancel.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnMyCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnMyCancel.DisabledBorderColor = System.Drawing.Color.Black
		Me.btnMyCancel.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.btnMyCancel.DisabledColorB = System.Drawing.Color.Gray
		Me.btnMyCancel.DisabledForeColor = System.Drawing.Color.DarkGray
		Me.btnMyCancel.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnMyCancel.ForeColor = System.Drawing.Color.White
		Me.btnMyCancel.HoverBorderColor = System.Drawing.Color.Black
		Me.btnMyCancel.HoverColorA = System.Drawing.Color.Maroon
		Me.btnMyCancel.HoverColorB = System.Drawing.Color.Red
		Me.btnMyCancel.HoverForeColor = System.Drawing.Color.Yellow
		Me.btnMyCancel.Image = Nothing
		Me.btnMyCancel.Location = New System.Drawing.Point(506, 335)
		Me.btnMyCancel.Name = "btnMyCancel"
		Me.btnMyCancel.NormalColorA = System.Drawing.Color.Red
		Me.btnMyCancel.NormalColorB = System.Drawing.Color.Maroon
		Me.btnMyCancel.RadioButtonGroup = Nothing
		Me.btnMyCancel.BorderRadius = New RentaZa.Math.Radius(12)
		Me.btnMyCancel.Size = New System.Drawing.Size(84, 35)
		Me.btnMyCancel.TabIndex = 10006
		Me.btnMyCancel.Text = "&Cancel"
		Me.btnMyCancel.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
		'
		'btnApply
		'
		Me.btnApply.BackImage = Nothing
		Me.btnApply.CheckedBorderColor = System.Drawing.Color.Black
		Me.btnApply.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
		Me.btnApply.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.btnApply.CheckedForeColor = System.Drawing.Color.Yellow
		Me.btnApply.CheckedImage = Nothing
		Me.btnApply.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.btnApply.ClickedColorA = System.Drawing.Color.Yellow
		Me.btnApply.ClickedColorB = System.Drawing.Color.Gray
		Me.btnApply.ClickedForeColor = System.Drawing.Color.Blue
		Me.btnApply.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnApply.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnApply.DisabledBorderColor = System.Drawing.Color.Black
		Me.btnApply.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.btnApply.DisabledColorB = System.Drawing.Color.Gray
		Me.btnApply.DisabledForeColor = System.Drawing.Color.DarkGray
		Me.btnApply.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
		Me.btnApply.ForeColor = System.Drawing.Color.White
		Me.btnApply.HoverBorderColor = System.Drawing.Color.Black
		Me.btnApply.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.btnApply.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.btnApply.HoverForeColor = System.Drawing.Color.Yellow
		Me.btnApply.Image = Nothing
		Me.btnApply.IsDefault = True
		Me.btnApply.Location = New System.Drawing.Point(6, 335)
		Me.btnApply.Name = "btnApply"
		Me.btnApply.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.btnApply.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.btnApply.RadioButtonGroup = Nothing
		Me.btnApply.BorderRadius = New RentaZa.Math.Radius(12)
		Me.btnApply.Size = New System.Drawing.Size(133, 35)
		Me.btnApply.TabIndex = 10005
		Me.btnApply.Text = "Apply this &Map"
		Me.btnApply.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
		'
		'colSelFrom
		'
		Me.colSelFrom.AutoHideAfterSelection = True
		Me.colSelFrom.BackColor = System.Drawing.Color.Transparent
		Me.colSelFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.colSelFrom.ColorType = eColorType.Foreground
		Me.colSelFrom.HalfSize = False
		Me.colSelFrom.Location = New System.Drawing.Point(250, 322)
		Me.colSelFrom.Name = "colSelFrom"
		Me.colSelFrom.Size = New System.Drawing.Size(108, 133)
		Me.colSelFrom.TabIndex = 10007
		Me.colSelFrom.Visible = False
		'
		'ColSelTo
		'
		Me.ColSelTo.AutoHideAfterSelection = True
		Me.ColSelTo.BackColor = System.Drawing.Color.Transparent
		Me.ColSelTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.ColSelTo.ColorType = eColorType.Foreground
		Me.ColSelTo.HalfSize = False
		Me.ColSelTo.Location = New System.Drawing.Point(390, 322)
		Me.ColSelTo.Name = "ColSelTo"
		Me.ColSelTo.Size = New System.Drawing.Size(108, 133)
		Me.ColSelTo.TabIndex = 10008
		Me.ColSelTo.Visible = False
		'
		'btnClear
		'
		Me.btnClear.BackImage = Nothing
		Me.btnClear.CheckedBorderColor = System.Drawing.Color.Black
		Me.btnClear.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
		Me.btnClear.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.btnClear.CheckedForeColor = System.Drawing.Color.Yellow
		Me.btnClear.CheckedImage = Nothing
		Me.btnClear.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.btnClear.ClickedColorA = System.Drawing.Color.Yellow
		Me.btnClear.ClickedColorB = System.Drawing.Color.Gray
		Me.btnClear.ClickedForeColor = System.Drawing.Color.Blue
		Me.btnClear.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnClear.DialogResult = System.Windows.Forms.DialogResult.None
		Me.btnClear.DisabledBorderColor = System.Drawing.Color.Black
		Me.btnClear.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.btnClear.DisabledColorB = System.Drawing.Color.Gray
		Me.btnClear.DisabledForeColor = System.Drawing.Color.DarkGray
		Me.btnClear.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClear.ForeColor = System.Drawing.Color.White
		Me.btnClear.HoverBorderColor = System.Drawing.Color.Black
		Me.btnClear.HoverColorA = System.Drawing.Color.Maroon
		Me.btnClear.HoverColorB = System.Drawing.Color.Red
		Me.btnClear.HoverForeColor = System.Drawing.Color.Yellow
		Me.btnClear.Image = Nothing
		Me.btnClear.Location = New System.Drawing.Point(145, 335)
		Me.btnClear.Name = "btnClear"
		Me.btnClear.NormalColorA = System.Drawing.Color.Red
		Me.btnClear.NormalColorB = System.Drawing.Color.Maroon
		Me.btnClear.RadioButtonGroup = Nothing
		Me.btnClear.BorderRadius = New RentaZa.Math.Radius(12)
		Me.btnClear.Size = New System.Drawing.Size(89, 35)
		Me.btnClear.TabIndex = 10009
		Me.btnClear.Text = "C&lear"
		Me.btnClear.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
		'
		'ReColorMap
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.CancelButton = Me.btnMyCancel
		Me.ClientSize = New System.Drawing.Size(610, 454)
		Me.Controls.Add(Me.colSelFrom)
		Me.Controls.Add(Me.pAddNew)
		Me.Controls.Add(Me.pMaps)
		Me.Controls.Add(Me.lblHeader)
		Me.Controls.Add(Me.ColSelTo)
		Me.Controls.Add(Me.btnMyCancel)
		Me.Controls.Add(Me.btnClear)
		Me.Controls.Add(Me.btnApply)
		Me.Name = "ReColorMap"
		Me.Text = "ReColorMap"
		Me.Controls.SetChildIndex(Me.btnApply, 0)
		Me.Controls.SetChildIndex(Me.btnClear, 0)
		Me.Controls.SetChildIndex(Me.btnMyCancel, 0)
		Me.Controls.SetChildIndex(Me.ColSelTo, 0)
		Me.Controls.SetChildIndex(Me.lblHeader, 0)
		Me.Controls.SetChildIndex(Me.pMaps, 0)
		Me.Controls.SetChildIndex(Me.pAddNew, 0)
		Me.Controls.SetChildIndex(Me.colSelFrom, 0)
		Me.pAddNew.ResumeLayout(False)
		Me.ResumeLayout(False)

    End Sub
	Friend WithEvents lblHeader As System.Windows.Forms.Label
	Friend WithEvents pMaps As System.Windows.Forms.FlowLayoutPanel
	Friend WithEvents pAddNew As System.Windows.Forms.Panel
	Friend WithEvents lblTo As System.Windows.Forms.Label
	Friend WithEvents lblFrom As System.Windows.Forms.Label
	Friend WithEvents rBack As System.Windows.Forms.RadioButton
	Friend WithEvents rFore As System.Windows.Forms.RadioButton
	Friend WithEvents selToCol As System.Windows.Forms.Label
	Friend WithEvents selFromCol As System.Windows.Forms.Label
	Friend WithEvents btnAdd As TorvoNor.SpecialButton
	Friend WithEvents btnMyCancel As TorvoNor.SpecialButton
	Friend WithEvents btnApply As TorvoNor.SpecialButton
	Friend WithEvents colSelFrom As ColorSelector
	Friend WithEvents ColSelTo As ColorSelector
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents btnClear As TorvoNor.SpecialButton
End Class
