Imports System.ComponentModel
Imports TorvoNor
Imports TorvoNor.AnsiCanvas
Imports NorviVio
Imports RentaZa

Partial Public Class AnsiFontEditPanel
    Inherits Panel

    Public Sub CreateControls()
        components = New Container()
        ToolTip1 = New ToolTip(components)

        Height = 1000
        pLetters = New Panel()
        pchrs2 = New Panel()
        pchrs1 = New Panel()
        pActions = New FlowLayoutPanel()
        pDetail = New Panel()
        pEdit = New Panel()
        pPreview = New Panel()
        pCanvas = New Panel()
        picPreview = New PictureBox()
        pagePreview = New Page(New MySize(80, 500))
        btnDelCol = New SpecialButton()
        btnAddCol = New SpecialButton()
        btnDelRow = New SpecialButton()
        btnAbortCopy = New SpecialButton()
        btnAddRow = New SpecialButton()
        btnAbortChar = New SpecialButton()
        btnCopyChar = New SpecialButton()
        btnSaveChar = New SpecialButton()
        btnSaveFont = New SpecialButton()
        btnEndEdit = New SpecialButton()
        btnEditFont = New SpecialButton()
        btnDeleteChar = New SpecialButton()
        btnFntDelete = New SpecialButton()
        lblFontName = New Label()
        btnFntExport = New SpecialButton()
        btnFntExportTDF = New SpecialButton()
        btnFntProperties = New SpecialButton()
        btnFntUse = New SpecialButton()
        btnFntSavePrev = New SpecialButton()
        btnFntDuplicate = New SpecialButton()
        btnFntRemapCols = New SpecialButton()
        c126 = New CheckBox()
        c125 = New CheckBox()
        c124 = New CheckBox()
        c123 = New CheckBox()
        c122 = New CheckBox()
        c121 = New CheckBox()
        c120 = New CheckBox()
        c119 = New CheckBox()
        c118 = New CheckBox()
        c117 = New CheckBox()
        c116 = New CheckBox()
        c115 = New CheckBox()
        c114 = New CheckBox()
        c113 = New CheckBox()
        c112 = New CheckBox()
        c111 = New CheckBox()
        c110 = New CheckBox()
        c109 = New CheckBox()
        c108 = New CheckBox()
        c107 = New CheckBox()
        c106 = New CheckBox()
        c105 = New CheckBox()
        c104 = New CheckBox()
        c103 = New CheckBox()
        c102 = New CheckBox()
        c101 = New CheckBox()
        c100 = New CheckBox()
        c99 = New CheckBox()
        c98 = New CheckBox()
        c97 = New CheckBox()
        c96 = New CheckBox()
        c95 = New CheckBox()
        c94 = New CheckBox()
        c93 = New CheckBox()
        c92 = New CheckBox()
        c91 = New CheckBox()
        c90 = New CheckBox()
        c89 = New CheckBox()
        c88 = New CheckBox()
        c87 = New CheckBox()
        c86 = New CheckBox()
        c85 = New CheckBox()
        c84 = New CheckBox()
        c81 = New CheckBox()
        c83 = New CheckBox()
        c82 = New CheckBox()
        c80 = New CheckBox()
        c79 = New CheckBox()
        c78 = New CheckBox()
        c77 = New CheckBox()
        c76 = New CheckBox()
        c75 = New CheckBox()
        c74 = New CheckBox()
        c73 = New CheckBox()
        c72 = New CheckBox()
        c71 = New CheckBox()
        c70 = New CheckBox()
        c69 = New CheckBox()
        c68 = New CheckBox()
        c67 = New CheckBox()
        c66 = New CheckBox()
        c65 = New CheckBox()
        c64 = New CheckBox()
        c63 = New CheckBox()
        c62 = New CheckBox()
        c61 = New CheckBox()
        c60 = New CheckBox()
        c59 = New CheckBox()
        c58 = New CheckBox()
        c57 = New CheckBox()
        c56 = New CheckBox()
        c55 = New CheckBox()
        c54 = New CheckBox()
        c53 = New CheckBox()
        c52 = New CheckBox()
        c51 = New CheckBox()
        c50 = New CheckBox()
        c49 = New CheckBox()
        c48 = New CheckBox()
        c47 = New CheckBox()
        c46 = New CheckBox()
        c45 = New CheckBox()
        c44 = New CheckBox()
        c43 = New CheckBox()
        c42 = New CheckBox()
        c41 = New CheckBox()
        c40 = New CheckBox()
        c39 = New CheckBox()
        c38 = New CheckBox()
        c37 = New CheckBox()
        c34 = New CheckBox()
        c36 = New CheckBox()
        c35 = New CheckBox()
        c33 = New CheckBox()
        pIconsAction = New FlowLayoutPanel()
        btnIconReMapColors = New Button()
        btnIconExportTDF = New Button()
        btnIconExportFont = New Button()
        btnIconExportPreview = New Button()
        btnIconProperties = New Button()
        btnIconDuplicateFont = New Button()
        btnIconEditFont = New Button()
        btnIconUseFont = New Button()
        btnIconDeleteFont = New Button()
        btnIconSaveFont = New Button()
        btnIconEndEdit = New Button()
        btnIconSaveChar = New Button()
        btnIconAbortChar = New Button()
        btnIconCopyChar = New Button()
        btnIconAbortCopy = New Button()
        btnIconDeleteChar = New Button()
        btnIconDelRow = New Button()
        btnIconDelCol = New Button()
        btnIconAddRow = New Button()
        btnIconAddCol = New Button()
        pchrs2.SuspendLayout()
        pchrs1.SuspendLayout()
        pCanvas.SuspendLayout()
        pPreview.SuspendLayout()
        CType(picPreview, ISupportInitialize).BeginInit()
        pEdit.SuspendLayout()
        pDetail.SuspendLayout()
        pActions.SuspendLayout()
        pIconsAction.SuspendLayout()
        pLetters.SuspendLayout()
        SuspendLayout()
        ' 
        ' pLetters
        ' 
        pLetters.BackColor = Color.Navy
        pLetters.Name = "pLetters"
        pLetters.Size = New Size(791, 60)
        pLetters.TabIndex = 1
        pLetters.Dock = DockStyle.Top
        pLetters.Location = New Point(0, 0)
        ' 
        ' pActions
        ' 
        pActions.Location = New Point(0, 60)
        pActions.Dock = DockStyle.Top
        pActions.Name = "pActions"
        pActions.BackColor = Color.Navy
        pActions.Size = New Size(800, 30)
        pActions.TabIndex = 2
        pActions.Margin = New Padding(3)
        ' 
        ' pIconsAction
        ' 
        pIconsAction.Name = "pIconsAction"
        pIconsAction.Size = New Size(800, 30)
        pIconsAction.BackColor = Color.Navy
        pIconsAction.Cursor = Cursors.Default
        pIconsAction.Dock = DockStyle.Top
        pIconsAction.Location = New Point(0, 60)
        pIconsAction.Visible = False
        pIconsAction.TabIndex = 16
        pIconsAction.Margin = New Padding(3)
        Controls.Add(pDetail)
        Controls.Add(pActions)
        Controls.Add(pIconsAction)
        Controls.Add(pLetters)
        ' 
        ' pDetail
        ' 
        pDetail.Location = New Point(0, pLetters.Height + pActions.Height)
        pDetail.Size = New Size(800, Height - pActions.Height - pLetters.Height)
        pDetail.Name = "pDetail"
        pDetail.TabIndex = 3
        pDetail.Dock = DockStyle.Fill
        pDetail.AutoScroll = False
        Mode = eMode.View
        ' 
        ' pCanvas
        ' 
        pCanvas.AutoScroll = False
        pCanvas.Dock = DockStyle.None
        pCanvas.Width = 400
        pCanvas.Height = 320
        pCanvas.Top = 20
        pCanvas.Left = 20
        pCanvas.BackColor = Color.FromArgb(255, 18, 18, 18)
        pCanvas.Name = "pCanvas"
        ' 
        ' pEdit
        ' 
        pEdit.Controls.Add(pCanvas)
        pEdit.Name = "pEdit"
        pEdit.Dock = DockStyle.Top
        pEdit.BackColor = Color.FromArgb(255, 18, 18, 18)
        pEdit.AutoScroll = True
        pEdit.Height = pCanvas.Height + 40
        pEdit.Visible = False
        pEdit.TabIndex = 5
        pEdit.Location = New Point(0, 0)
        pEdit.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        ' 
        ' pPreview
        ' 
        pPreview.Name = "pPreview"
        pPreview.BackColor = Color.Black
        pPreview.Dock = DockStyle.Fill
        pPreview.AutoScroll = True
        pPreview.TabIndex = 4
        pPreview.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pPreview.Location = New Point(0, pEdit.Height)
        pPreview.Size = New Size(800, Height - pEdit.Height - pLetters.Height - pActions.Height)
        pDetail.Controls.Add(pPreview)
        pDetail.Controls.Add(pEdit)

        ' Canvas for drawing ANSI content
        If GlobalSupport.GlobalSupport_Variables.UseICanvas4FntPreview Then
            pagePreview.Location = New Point(0, 0)
            pagePreview.Name = "pagePreview"
            pagePreview.ReadOnly = True
            pagePreview.BackColor = Color.FromArgb(255, 10, 10, 10)
            pagePreview.UnsavedChanges = False
            pPreview.Controls.Add(pagePreview)
            pPreview.AutoScroll = False
            If pPreview.ClientSize.Width > 0 And pPreview.ClientSize.Height > 0 Then
                pagePreview.Size = pPreview.ClientSize
            End If
            AddHandler pPreview.ClientSizeChanged, AddressOf PreviewSizeChanged
            picPreview.Visible = False
        Else
            picPreview.SizeMode = PictureBoxSizeMode.AutoSize
            picPreview.BorderStyle = BorderStyle.None
            picPreview.BackColor = Color.Black
            picPreview.Image = New Bitmap(640, 500)
            picPreview.Name = "picPreview"
            picPreview.Location = New Point(0, 0)
            pPreview.Controls.Add(picPreview)
            pagePreview.Visible = False
        End If

        pLetters.Controls.Add(pchrs2)
        pLetters.Controls.Add(pchrs1)
        pActions.Controls.AddRange(New Control() {btnAddRow, btnDelRow, btnDelCol, btnAddCol, btnDeleteChar, btnCopyChar, btnAbortCopy, btnSaveChar, btnAbortChar, btnSaveFont, btnEndEdit, btnFntDelete, btnFntRemapCols, btnFntDuplicate, btnFntSavePrev, btnFntExport, btnFntExportTDF, btnFntProperties, btnFntUse, btnEditFont})
        pLetters.Controls.Add(lblFontName)
        'buttons
        pchrs2.Controls.AddRange(New Control() {c126, c125, c124, c123, c122, c121, c120, c119, c118, c117, c116, c115, c114, c113, c112, c111, c110, c109, c108, c107, c106, c105, c104, c103, c102, c101, c100, c99, c98, c97, c96, c95, c94, c93, c92, c91, c90, c89, c88, c87, c86, c85, c84, c83, c82, c81, c80})
        ' 
        ' pchrs2
        ' 
        pchrs2.Location = New Point(3, 28)
        pchrs2.Name = "pchrs2"
        pchrs2.Size = New Size(710, 23)
        pchrs2.TabIndex = 6
        pchrs1.Controls.AddRange(New Control() {c79, c78, c77, c76, c75, c74, c73, c72, c71, c70, c69, c68, c67, c66, c65, c64, c63, c62, c61, c60, c59, c58, c57, c56, c55, c54, c53, c52, c51, c50, c49, c48, c47, c46, c45, c44, c43, c42, c41, c40, c39, c38, c37, c36, c35, c34, c33})
        ' 
        ' pchrs1
        ' 
        pchrs1.Location = New Point(3, 3)
        pchrs1.Name = "pchrs1"
        pchrs1.Size = New Size(710, 23)
        pchrs1.TabIndex = 5
        Dim bm As Bitmap = My.Resources.font8x14


        Dim CM(94) As Image
        Const w As Integer = 8
        Const h As Integer = 14
        Dim rs As New Rectangle(0, 0, w, h)
        For i As Integer = 1 To 94
            CM(i - 1) = New Bitmap(w, h, Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(CM(i - 1))
            g.CompositingMode = Drawing2D.CompositingMode.SourceOver
            Dim rd As New Rectangle((i - 1) * w, 0, w, h)
            g.DrawImage(bm, rs, rd, GraphicsUnit.Pixel)
            g.Dispose()
        Next


        Dim cc = 33
        For i As Integer = 0 To 46
            CType(pchrs1.Controls(i), CheckBox).Appearance = Appearance.Button
            CType(pchrs1.Controls(i), CheckBox).FlatAppearance.BorderColor = Color.Gray
            CType(pchrs1.Controls(i), CheckBox).FlatAppearance.CheckedBackColor = Color.Green
            CType(pchrs1.Controls(i), CheckBox).FlatStyle = FlatStyle.Flat
            CType(pchrs1.Controls(i), CheckBox).Font = New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Pixel, CByte(0))
            CType(pchrs1.Controls(i), CheckBox).ForeColor = Color.Transparent
            CType(pchrs1.Controls(i), CheckBox).TextAlign = ContentAlignment.MiddleCenter
            CType(pchrs1.Controls(i), CheckBox).UseCompatibleTextRendering = True
            CType(pchrs1.Controls(i), CheckBox).UseMnemonic = False
            CType(pchrs1.Controls(i), CheckBox).UseVisualStyleBackColor = False
            CType(pchrs1.Controls(i), CheckBox).Image = CM(cc - 33)
            CType(pchrs1.Controls(i), CheckBox).ImageAlign = ContentAlignment.MiddleCenter
            CType(pchrs1.Controls(i), CheckBox).Cursor = Cursors.Hand
            CType(pchrs1.Controls(i), CheckBox).AutoCheck = False
            CType(pchrs1.Controls(i), CheckBox).Name = "c" & cc
            CType(pchrs1.Controls(i), CheckBox).Size = New Size(14, 23)
            CType(pchrs1.Controls(i), CheckBox).Margin = New Padding(0)
            CType(pchrs1.Controls(i), CheckBox).TabIndex = i
            CType(pchrs1.Controls(i), CheckBox).Location = New Point(i * 15, 0)
            CType(pchrs1.Controls(i), CheckBox).Tag = Chr(cc)
            ToolTip1.SetToolTip(CType(pchrs1.Controls(i), CheckBox), Chr(cc))
            cc += 1
        Next
        cc = 80
        For i As Integer = 0 To 46
            CType(pchrs2.Controls(i), CheckBox).Appearance = Appearance.Button
            CType(pchrs2.Controls(i), CheckBox).FlatAppearance.BorderColor = Color.Gray
            CType(pchrs2.Controls(i), CheckBox).FlatAppearance.CheckedBackColor = Color.Green
            CType(pchrs2.Controls(i), CheckBox).FlatStyle = FlatStyle.Flat
            CType(pchrs2.Controls(i), CheckBox).Font = New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Pixel, CByte(0))
            CType(pchrs2.Controls(i), CheckBox).ForeColor = Color.Transparent
            CType(pchrs2.Controls(i), CheckBox).TextAlign = ContentAlignment.MiddleCenter
            CType(pchrs2.Controls(i), CheckBox).UseCompatibleTextRendering = True
            CType(pchrs2.Controls(i), CheckBox).UseMnemonic = False
            CType(pchrs2.Controls(i), CheckBox).UseVisualStyleBackColor = False
            CType(pchrs2.Controls(i), CheckBox).Image = CM(cc - 33)
            CType(pchrs2.Controls(i), CheckBox).ImageAlign = ContentAlignment.MiddleCenter
            CType(pchrs2.Controls(i), CheckBox).Cursor = Cursors.Hand
            CType(pchrs2.Controls(i), CheckBox).AutoCheck = False
            CType(pchrs2.Controls(i), CheckBox).Name = "c" & cc
            CType(pchrs2.Controls(i), CheckBox).Size = New Size(14, 23)
            CType(pchrs2.Controls(i), CheckBox).Margin = New Padding(0)
            CType(pchrs2.Controls(i), CheckBox).TabIndex = i + 48
            CType(pchrs2.Controls(i), CheckBox).Location = New Point(i * 15, 0)
            CType(pchrs2.Controls(i), CheckBox).Tag = Chr(cc)
            ToolTip1.SetToolTip(CType(pchrs2.Controls(i), CheckBox), Chr(cc))
            cc += 1
        Next
        ' 
        ' btnDelCol
        ' 
        btnDelCol.BackImage = Nothing
        btnDelCol.Borderwidth = 1
        btnDelCol.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnDelCol.CheckedBorderColor = Color.Black
        btnDelCol.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnDelCol.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnDelCol.CheckedForeColor = Color.Yellow
        btnDelCol.CheckedImage = Nothing
        btnDelCol.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnDelCol.ClickedColorA = Color.Yellow
        btnDelCol.ClickedColorB = Color.Gray
        btnDelCol.ClickedForeColor = Color.Blue
        btnDelCol.Cursor = Cursors.Hand
        btnDelCol.DialogResult = DialogResult.None
        btnDelCol.DisabledBorderColor = Color.Black
        btnDelCol.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnDelCol.DisabledColorB = Color.Gray
        btnDelCol.DisabledForeColor = Color.DarkGray
        btnDelCol.ForeColor = Color.White
        btnDelCol.HoverBorderColor = Color.Black
        btnDelCol.HoverColorA = Color.Maroon
        btnDelCol.HoverColorB = Color.Red
        btnDelCol.HoverForeColor = Color.Yellow
        btnDelCol.Image = Nothing
        btnDelCol.Name = "btnDelCol"
        btnDelCol.NormalColorA = Color.Red
        btnDelCol.NormalColorB = Color.Maroon
        btnDelCol.RadioButtonGroup = Nothing
        btnDelCol.BorderRadius = New Math.Radius(0)
        btnDelCol.Size = New Size(35, 25)
        btnDelCol.Margin = New Padding(0, 0, 25, 0)
        btnDelCol.TabStop = False
        btnDelCol.Text = "- Col"
        btnDelCol.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnDelCol.UseCompatibleTextRendering = True
        ' 
        ' btnAddCol
        ' 
        btnAddCol.BackImage = Nothing
        btnAddCol.Borderwidth = 1
        btnAddCol.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnAddCol.CheckedBorderColor = Color.Black
        btnAddCol.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnAddCol.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnAddCol.CheckedForeColor = Color.Yellow
        btnAddCol.CheckedImage = Nothing
        btnAddCol.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnAddCol.ClickedColorA = Color.Yellow
        btnAddCol.ClickedColorB = Color.Gray
        btnAddCol.ClickedForeColor = Color.Blue
        btnAddCol.Cursor = Cursors.Hand
        btnAddCol.DialogResult = DialogResult.None
        btnAddCol.DisabledBorderColor = Color.Black
        btnAddCol.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnAddCol.DisabledColorB = Color.Gray
        btnAddCol.DisabledForeColor = Color.DarkGray
        btnAddCol.ForeColor = Color.White
        btnAddCol.HoverBorderColor = Color.Black
        btnAddCol.HoverColorA = Color.Green
        btnAddCol.HoverColorB = Color.Lime
        btnAddCol.HoverForeColor = Color.Yellow
        btnAddCol.Image = Nothing
        btnAddCol.Name = "btnAddCol"
        btnAddCol.NormalColorA = Color.Lime
        btnAddCol.NormalColorB = Color.Green
        btnAddCol.RadioButtonGroup = Nothing
        btnAddCol.BorderRadius = New Math.Radius(0)
        btnAddCol.Size = New Size(35, 25)
        btnAddCol.TabStop = False
        btnAddCol.Text = "+ Col"
        btnAddCol.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnAddCol.UseCompatibleTextRendering = True
        ' 
        ' btnDelRow
        ' 
        btnDelRow.BackImage = Nothing
        btnDelRow.Borderwidth = 1
        btnDelRow.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnDelRow.CheckedBorderColor = Color.Black
        btnDelRow.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnDelRow.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnDelRow.CheckedForeColor = Color.Yellow
        btnDelRow.CheckedImage = Nothing
        btnDelRow.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnDelRow.ClickedColorA = Color.Yellow
        btnDelRow.ClickedColorB = Color.Gray
        btnDelRow.ClickedForeColor = Color.Blue
        btnDelRow.Cursor = Cursors.Hand
        btnDelRow.DialogResult = DialogResult.None
        btnDelRow.DisabledBorderColor = Color.Black
        btnDelRow.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnDelRow.DisabledColorB = Color.Gray
        btnDelRow.DisabledForeColor = Color.DarkGray
        btnDelRow.ForeColor = Color.White
        btnDelRow.HoverBorderColor = Color.Black
        btnDelRow.HoverColorA = Color.Maroon
        btnDelRow.HoverColorB = Color.Red
        btnDelRow.HoverForeColor = Color.Yellow
        btnDelRow.Image = Nothing
        btnDelRow.Name = "btnDelRow"
        btnDelRow.NormalColorA = Color.Red
        btnDelRow.NormalColorB = Color.Maroon
        btnDelRow.RadioButtonGroup = Nothing
        btnDelRow.BorderRadius = New Math.Radius(0)
        btnDelRow.Size = New Size(40, 25)
        btnDelRow.TabStop = False
        btnDelRow.Text = "- Row"
        btnDelRow.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnDelRow.UseCompatibleTextRendering = True
        ' 
        ' btnAbortCopy
        ' 
        btnAbortCopy.BackImage = Nothing
        btnAbortCopy.Borderwidth = 1
        btnAbortCopy.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnAbortCopy.CheckedBorderColor = Color.Black
        btnAbortCopy.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnAbortCopy.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnAbortCopy.CheckedForeColor = Color.Yellow
        btnAbortCopy.CheckedImage = Nothing
        btnAbortCopy.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnAbortCopy.ClickedColorA = Color.Yellow
        btnAbortCopy.ClickedColorB = Color.Gray
        btnAbortCopy.ClickedForeColor = Color.Blue
        btnAbortCopy.Cursor = Cursors.Hand
        btnAbortCopy.DialogResult = DialogResult.None
        btnAbortCopy.DisabledBorderColor = Color.Black
        btnAbortCopy.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnAbortCopy.DisabledColorB = Color.Gray
        btnAbortCopy.DisabledForeColor = Color.DarkGray
        btnAbortCopy.ForeColor = Color.White
        btnAbortCopy.HoverBorderColor = Color.Black
        btnAbortCopy.HoverColorA = Color.Maroon
        btnAbortCopy.HoverColorB = Color.Red
        btnAbortCopy.HoverForeColor = Color.Yellow
        btnAbortCopy.Image = Nothing
        btnAbortCopy.Name = "btnAbortCopy"
        btnAbortCopy.NormalColorA = Color.Red
        btnAbortCopy.NormalColorB = Color.Maroon
        btnAbortCopy.RadioButtonGroup = Nothing
        btnAbortCopy.BorderRadius = New Math.Radius(0)
        btnAbortCopy.Size = New Size(70, 25)
        btnAbortCopy.Margin = New Padding(0, 0, 25, 0)
        btnAbortCopy.TabStop = False
        btnAbortCopy.Text = "Abort Copy"
        btnAbortCopy.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnAbortCopy.UseCompatibleTextRendering = True
        ' 
        ' btnAddRow
        ' 
        btnAddRow.BackImage = Nothing
        btnAddRow.Borderwidth = 1
        btnAddRow.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnAddRow.CheckedBorderColor = Color.Black
        btnAddRow.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnAddRow.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnAddRow.CheckedForeColor = Color.Yellow
        btnAddRow.CheckedImage = Nothing
        btnAddRow.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnAddRow.ClickedColorA = Color.Yellow
        btnAddRow.ClickedColorB = Color.Gray
        btnAddRow.ClickedForeColor = Color.Blue
        btnAddRow.Cursor = Cursors.Hand
        btnAddRow.DialogResult = DialogResult.None
        btnAddRow.DisabledBorderColor = Color.Black
        btnAddRow.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnAddRow.DisabledColorB = Color.Gray
        btnAddRow.DisabledForeColor = Color.DarkGray
        btnAddRow.ForeColor = Color.White
        btnAddRow.HoverBorderColor = Color.Black
        btnAddRow.HoverColorA = Color.Green
        btnAddRow.HoverColorB = Color.Lime
        btnAddRow.HoverForeColor = Color.Yellow
        btnAddRow.Image = Nothing
        btnAddRow.Name = "btnAddRow"
        btnAddRow.NormalColorA = Color.Lime
        btnAddRow.NormalColorB = Color.Green
        btnAddRow.RadioButtonGroup = Nothing
        btnAddRow.BorderRadius = New Math.Radius(0)
        btnAddRow.Size = New Size(40, 25)
        btnAddRow.TabStop = False
        btnAddRow.Text = "+ Row"
        btnAddRow.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnAddRow.UseCompatibleTextRendering = True
        ' 
        ' btnAbortChar
        ' 
        btnAbortChar.BackImage = Nothing
        btnAbortChar.Borderwidth = 1
        btnAbortChar.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnAbortChar.CheckedBorderColor = Color.Black
        btnAbortChar.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnAbortChar.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnAbortChar.CheckedForeColor = Color.Yellow
        btnAbortChar.CheckedImage = Nothing
        btnAbortChar.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnAbortChar.ClickedColorA = Color.Yellow
        btnAbortChar.ClickedColorB = Color.Gray
        btnAbortChar.ClickedForeColor = Color.Blue
        btnAbortChar.Cursor = Cursors.Hand
        btnAbortChar.DialogResult = DialogResult.None
        btnAbortChar.DisabledBorderColor = Color.Black
        btnAbortChar.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnAbortChar.DisabledColorB = Color.Gray
        btnAbortChar.DisabledForeColor = Color.DarkGray
        btnAbortChar.ForeColor = Color.White
        btnAbortChar.HoverBorderColor = Color.Black
        btnAbortChar.HoverColorA = Color.Maroon
        btnAbortChar.HoverColorB = Color.Red
        btnAbortChar.HoverForeColor = Color.Yellow
        btnAbortChar.Image = Nothing
        btnAbortChar.Name = "btnAbortChar"
        btnAbortChar.NormalColorA = Color.Red
        btnAbortChar.NormalColorB = Color.Maroon
        btnAbortChar.RadioButtonGroup = Nothing
        btnAbortChar.BorderRadius = New Math.Radius(0)
        btnAbortChar.Size = New Size(65, 25)
        btnAbortChar.Margin = New Padding(0, 0, 25, 0)
        btnAbortChar.TabStop = False
        btnAbortChar.Text = "Abort Char"
        btnAbortChar.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnAbortChar.UseCompatibleTextRendering = True
        ' 
        ' btnCopyChar
        ' 
        btnCopyChar.BackImage = Nothing
        btnCopyChar.Borderwidth = 1
        btnCopyChar.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnCopyChar.CheckedBorderColor = Color.Black
        btnCopyChar.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnCopyChar.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnCopyChar.CheckedForeColor = Color.Yellow
        btnCopyChar.CheckedImage = Nothing
        btnCopyChar.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnCopyChar.ClickedColorA = Color.Yellow
        btnCopyChar.ClickedColorB = Color.Gray
        btnCopyChar.ClickedForeColor = Color.Blue
        btnCopyChar.Cursor = Cursors.Hand
        btnCopyChar.DialogResult = DialogResult.None
        btnCopyChar.DisabledBorderColor = Color.Black
        btnCopyChar.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnCopyChar.DisabledColorB = Color.Gray
        btnCopyChar.DisabledForeColor = Color.DarkGray
        btnCopyChar.ForeColor = Color.White
        btnCopyChar.HoverBorderColor = Color.Black
        btnCopyChar.HoverColorA = Color.FromArgb(50, 50, 196)
        btnCopyChar.HoverColorB = Color.FromArgb(96, 96, 255)
        btnCopyChar.HoverForeColor = Color.Yellow
        btnCopyChar.Image = Nothing
        btnCopyChar.Name = "btnCopyChar"
        btnCopyChar.NormalColorA = Color.FromArgb(96, 96, 255)
        btnCopyChar.NormalColorB = Color.FromArgb(50, 50, 196)
        btnCopyChar.RadioButtonGroup = Nothing
        btnCopyChar.BorderRadius = New Math.Radius(0)
        btnCopyChar.Size = New Size(70, 25)
        btnCopyChar.TabStop = False
        btnCopyChar.Text = "Copy Char"
        btnCopyChar.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnCopyChar.UseCompatibleTextRendering = True
        ' 
        ' btnSaveChar
        ' 
        btnSaveChar.BackImage = Nothing
        btnSaveChar.Borderwidth = 1
        btnSaveChar.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnSaveChar.CheckedBorderColor = Color.Black
        btnSaveChar.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnSaveChar.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnSaveChar.CheckedForeColor = Color.Yellow
        btnSaveChar.CheckedImage = Nothing
        btnSaveChar.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnSaveChar.ClickedColorA = Color.Yellow
        btnSaveChar.ClickedColorB = Color.Gray
        btnSaveChar.ClickedForeColor = Color.Blue
        btnSaveChar.Cursor = Cursors.Hand
        btnSaveChar.DialogResult = DialogResult.None
        btnSaveChar.DisabledBorderColor = Color.Black
        btnSaveChar.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnSaveChar.DisabledColorB = Color.Gray
        btnSaveChar.DisabledForeColor = Color.DarkGray
        btnSaveChar.ForeColor = Color.White
        btnSaveChar.HoverBorderColor = Color.Black
        btnSaveChar.HoverColorA = Color.Green
        btnSaveChar.HoverColorB = Color.Lime
        btnSaveChar.HoverForeColor = Color.Yellow
        btnSaveChar.Image = Nothing
        btnSaveChar.Name = "btnSaveChar"
        btnSaveChar.NormalColorA = Color.Lime
        btnSaveChar.NormalColorB = Color.Green
        btnSaveChar.RadioButtonGroup = Nothing
        btnSaveChar.BorderRadius = New Math.Radius(0)
        btnSaveChar.Size = New Size(65, 25)
        btnSaveChar.TabStop = False
        btnSaveChar.Text = "Save Char"
        btnSaveChar.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnSaveChar.UseCompatibleTextRendering = True
        ' 
        ' btnSaveFont
        ' 
        btnSaveFont.BackImage = Nothing
        btnSaveFont.Borderwidth = 1
        btnSaveFont.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnSaveFont.CheckedBorderColor = Color.Black
        btnSaveFont.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnSaveFont.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnSaveFont.CheckedForeColor = Color.Yellow
        btnSaveFont.CheckedImage = Nothing
        btnSaveFont.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnSaveFont.ClickedColorA = Color.Yellow
        btnSaveFont.ClickedColorB = Color.Gray
        btnSaveFont.ClickedForeColor = Color.Blue
        btnSaveFont.Cursor = Cursors.Hand
        btnSaveFont.DialogResult = DialogResult.None
        btnSaveFont.DisabledBorderColor = Color.Black
        btnSaveFont.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnSaveFont.DisabledColorB = Color.Gray
        btnSaveFont.DisabledForeColor = Color.DarkGray
        btnSaveFont.ForeColor = Color.White
        btnSaveFont.HoverBorderColor = Color.Black
        btnSaveFont.HoverColorA = Color.Green
        btnSaveFont.HoverColorB = Color.Lime
        btnSaveFont.HoverForeColor = Color.Yellow
        btnSaveFont.Image = Nothing
        btnSaveFont.Name = "btnSaveFont"
        btnSaveFont.NormalColorA = Color.Lime
        btnSaveFont.NormalColorB = Color.Green
        btnSaveFont.RadioButtonGroup = Nothing
        btnSaveFont.BorderRadius = New Math.Radius(0)
        btnSaveFont.ShowFocus = True
        btnSaveFont.Size = New Size(65, 25)
        btnSaveFont.TabStop = False
        btnSaveFont.Text = "Save Font"
        btnSaveFont.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnSaveFont.UseCompatibleTextRendering = True
        ' 
        ' btnEndEdit
        ' 
        btnEndEdit.BackImage = Nothing
        btnEndEdit.Borderwidth = 1
        btnEndEdit.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnEndEdit.CheckedBorderColor = Color.Black
        btnEndEdit.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnEndEdit.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnEndEdit.CheckedForeColor = Color.Yellow
        btnEndEdit.CheckedImage = Nothing
        btnEndEdit.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnEndEdit.ClickedColorA = Color.Yellow
        btnEndEdit.ClickedColorB = Color.Gray
        btnEndEdit.ClickedForeColor = Color.Blue
        btnEndEdit.Cursor = Cursors.Hand
        btnEndEdit.DialogResult = DialogResult.None
        btnEndEdit.DisabledBorderColor = Color.Black
        btnEndEdit.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnEndEdit.DisabledColorB = Color.Gray
        btnEndEdit.DisabledForeColor = Color.DarkGray
        btnEndEdit.ForeColor = Color.White
        btnEndEdit.HoverBorderColor = Color.Black
        btnEndEdit.HoverColorA = Color.Maroon
        btnEndEdit.HoverColorB = Color.Red
        btnEndEdit.HoverForeColor = Color.Yellow
        btnEndEdit.Image = Nothing
        btnEndEdit.Name = "btnEndEdit"
        btnEndEdit.NormalColorA = Color.Red
        btnEndEdit.NormalColorB = Color.Maroon
        btnEndEdit.RadioButtonGroup = Nothing
        btnEndEdit.BorderRadius = New Math.Radius(0)
        btnEndEdit.Size = New Size(65, 25)
        btnEndEdit.TabStop = False
        btnEndEdit.Text = "End Edit"
        btnEndEdit.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnEndEdit.UseCompatibleTextRendering = True
        ' 
        ' btnEditFont
        ' 
        btnEditFont.BackImage = Nothing
        btnEditFont.Borderwidth = 1
        btnEditFont.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnEditFont.CheckedBorderColor = Color.Black
        btnEditFont.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnEditFont.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnEditFont.CheckedForeColor = Color.Yellow
        btnEditFont.CheckedImage = Nothing
        btnEditFont.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnEditFont.ClickedColorA = Color.Yellow
        btnEditFont.ClickedColorB = Color.Gray
        btnEditFont.ClickedForeColor = Color.Blue
        btnEditFont.Cursor = Cursors.Hand
        btnEditFont.DialogResult = DialogResult.None
        btnEditFont.DisabledBorderColor = Color.Black
        btnEditFont.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnEditFont.DisabledColorB = Color.Gray
        btnEditFont.DisabledForeColor = Color.DarkGray
        btnEditFont.ForeColor = Color.White
        btnEditFont.HoverBorderColor = Color.Black
        btnEditFont.HoverColorA = Color.FromArgb(50, 50, 196)
        btnEditFont.HoverColorB = Color.FromArgb(96, 96, 255)
        btnEditFont.HoverForeColor = Color.Yellow
        btnEditFont.Image = Nothing
        btnEditFont.Name = "btnEditFont"
        btnEditFont.NormalColorA = Color.FromArgb(96, 96, 255)
        btnEditFont.NormalColorB = Color.FromArgb(50, 50, 196)
        btnEditFont.RadioButtonGroup = Nothing
        btnEditFont.BorderRadius = New Math.Radius(0)
        btnEditFont.Size = New Size(65, 25)
        btnEditFont.TabStop = False
        btnEditFont.Text = "Edit Font"
        btnEditFont.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnEditFont.UseCompatibleTextRendering = True
        btnEditFont.UseMnemonic = False
        ' 
        ' btnDeleteChar
        ' 
        btnDeleteChar.BackImage = Nothing
        btnDeleteChar.Borderwidth = 1
        btnDeleteChar.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnDeleteChar.CheckedBorderColor = Color.Black
        btnDeleteChar.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnDeleteChar.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnDeleteChar.CheckedForeColor = Color.Yellow
        btnDeleteChar.CheckedImage = Nothing
        btnDeleteChar.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnDeleteChar.ClickedColorA = Color.Yellow
        btnDeleteChar.ClickedColorB = Color.Gray
        btnDeleteChar.ClickedForeColor = Color.Blue
        btnDeleteChar.Cursor = Cursors.Hand
        btnDeleteChar.DialogResult = DialogResult.None
        btnDeleteChar.DisabledBorderColor = Color.Black
        btnDeleteChar.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnDeleteChar.DisabledColorB = Color.Gray
        btnDeleteChar.DisabledForeColor = Color.DarkGray
        btnDeleteChar.ForeColor = Color.White
        btnDeleteChar.HoverBorderColor = Color.Black
        btnDeleteChar.HoverColorA = Color.Maroon
        btnDeleteChar.HoverColorB = Color.Red
        btnDeleteChar.HoverForeColor = Color.Yellow
        btnDeleteChar.Image = Nothing
        btnDeleteChar.Name = "btnDeleteChar"
        btnDeleteChar.NormalColorA = Color.Red
        btnDeleteChar.NormalColorB = Color.Maroon
        btnDeleteChar.RadioButtonGroup = Nothing
        btnDeleteChar.BorderRadius = New Math.Radius(0)
        btnDeleteChar.Size = New Size(70, 25)
        btnDeleteChar.Margin = New Padding(0, 0, 25, 0)
        btnDeleteChar.TabStop = False
        btnDeleteChar.Text = "Del Char"
        btnDeleteChar.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnDeleteChar.UseCompatibleTextRendering = True
        ' 
        ' btnFntDelete
        ' 
        btnFntDelete.BackImage = Nothing
        btnFntDelete.Borderwidth = 1
        btnFntDelete.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnFntDelete.CheckedBorderColor = Color.Black
        btnFntDelete.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnFntDelete.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnFntDelete.CheckedForeColor = Color.Yellow
        btnFntDelete.CheckedImage = Nothing
        btnFntDelete.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnFntDelete.ClickedColorA = Color.Yellow
        btnFntDelete.ClickedColorB = Color.Gray
        btnFntDelete.ClickedForeColor = Color.Blue
        btnFntDelete.Cursor = Cursors.Hand
        btnFntDelete.DialogResult = DialogResult.None
        btnFntDelete.DisabledBorderColor = Color.Black
        btnFntDelete.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnFntDelete.DisabledColorB = Color.Gray
        btnFntDelete.DisabledForeColor = Color.DarkGray
        btnFntDelete.ForeColor = Color.White
        btnFntDelete.HoverBorderColor = Color.Black
        btnFntDelete.HoverColorA = Color.Maroon
        btnFntDelete.HoverColorB = Color.Red
        btnFntDelete.HoverForeColor = Color.Yellow
        btnFntDelete.Image = Nothing
        btnFntDelete.Name = "btnFntDelete"
        btnFntDelete.NormalColorA = Color.Red
        btnFntDelete.NormalColorB = Color.Maroon
        btnFntDelete.RadioButtonGroup = Nothing
        btnFntDelete.BorderRadius = New Math.Radius(0)
        btnFntDelete.Size = New Size(70, 25)
        btnFntDelete.Margin = New Padding(0, 0, 25, 0)
        btnFntDelete.TabStop = False
        btnFntDelete.Text = "Delete Font"
        btnFntDelete.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnFntDelete.UseCompatibleTextRendering = True
        ' 
        ' lblFontName
        ' 
        lblFontName.Font = New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblFontName.ForeColor = Color.White
        lblFontName.Location = New Point(pchrs1.Width + 10, 3)
        lblFontName.Name = "lblFontName"
        lblFontName.Size = New Size(211, 25)
        lblFontName.TabIndex = 12
        lblFontName.Text = ""
        lblFontName.TextAlign = ContentAlignment.MiddleCenter
        lblFontName.UseCompatibleTextRendering = True
        lblFontName.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        ' 
        ' btnFntExport
        ' 
        btnFntExport.BackImage = Nothing
        btnFntExport.Borderwidth = 1
        btnFntExport.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnFntExport.CheckedBorderColor = Color.Black
        btnFntExport.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnFntExport.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnFntExport.CheckedForeColor = Color.Yellow
        btnFntExport.CheckedImage = Nothing
        btnFntExport.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnFntExport.ClickedColorA = Color.Yellow
        btnFntExport.ClickedColorB = Color.Gray
        btnFntExport.ClickedForeColor = Color.Blue
        btnFntExport.Cursor = Cursors.Hand
        btnFntExport.DialogResult = DialogResult.None
        btnFntExport.DisabledBorderColor = Color.Black
        btnFntExport.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnFntExport.DisabledColorB = Color.Gray
        btnFntExport.DisabledForeColor = Color.DarkGray
        btnFntExport.ForeColor = Color.White
        btnFntExport.HoverBorderColor = Color.Black
        btnFntExport.HoverColorA = Color.Green
        btnFntExport.HoverColorB = Color.Lime
        btnFntExport.HoverForeColor = Color.Yellow
        btnFntExport.Image = Nothing
        btnFntExport.Name = "btnFntExport"
        btnFntExport.NormalColorA = Color.Lime
        btnFntExport.NormalColorB = Color.Green
        btnFntExport.RadioButtonGroup = Nothing
        btnFntExport.BorderRadius = New Math.Radius(0)
        btnFntExport.ShowFocus = True
        btnFntExport.Size = New Size(70, 25)
        btnFntExport.TabStop = False
        btnFntExport.Text = "Export Font"
        btnFntExport.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnFntExport.UseCompatibleTextRendering = True
        ' 
        ' btnFntExportTDF
        ' 
        btnFntExportTDF.BackImage = Nothing
        btnFntExportTDF.Borderwidth = 1
        btnFntExportTDF.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnFntExportTDF.CheckedBorderColor = Color.Black
        btnFntExportTDF.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnFntExportTDF.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnFntExportTDF.CheckedForeColor = Color.Yellow
        btnFntExportTDF.CheckedImage = Nothing
        btnFntExportTDF.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnFntExportTDF.ClickedColorA = Color.Yellow
        btnFntExportTDF.ClickedColorB = Color.Gray
        btnFntExportTDF.ClickedForeColor = Color.Blue
        btnFntExportTDF.Cursor = Cursors.Hand
        btnFntExportTDF.DialogResult = DialogResult.None
        btnFntExportTDF.DisabledBorderColor = Color.Black
        btnFntExportTDF.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnFntExportTDF.DisabledColorB = Color.Gray
        btnFntExportTDF.DisabledForeColor = Color.DarkGray
        btnFntExportTDF.ForeColor = Color.White
        btnFntExportTDF.HoverBorderColor = Color.Black
        btnFntExportTDF.HoverColorA = Color.Green
        btnFntExportTDF.HoverColorB = Color.Lime
        btnFntExportTDF.HoverForeColor = Color.Yellow
        btnFntExportTDF.Image = Nothing
        btnFntExportTDF.Name = "btnFntExportTDF"
        btnFntExportTDF.NormalColorA = Color.Lime
        btnFntExportTDF.NormalColorB = Color.Green
        btnFntExportTDF.RadioButtonGroup = Nothing
        btnFntExportTDF.BorderRadius = New Math.Radius(0)
        btnFntExportTDF.Margin = New Padding(0, 0, 25, 0)
        btnFntExportTDF.Size = New Size(70, 25)
        btnFntExportTDF.TabStop = False
        btnFntExportTDF.Text = "Export .TDF"
        btnFntExportTDF.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnFntExportTDF.UseCompatibleTextRendering = True
        ' 
        ' btnFntProperties
        ' 
        btnFntProperties.BackImage = Nothing
        btnFntProperties.Borderwidth = 1
        btnFntProperties.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnFntProperties.CheckedBorderColor = Color.Black
        btnFntProperties.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnFntProperties.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnFntProperties.CheckedForeColor = Color.Yellow
        btnFntProperties.CheckedImage = Nothing
        btnFntProperties.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnFntProperties.ClickedColorA = Color.Yellow
        btnFntProperties.ClickedColorB = Color.Gray
        btnFntProperties.ClickedForeColor = Color.Blue
        btnFntProperties.Cursor = Cursors.Hand
        btnFntProperties.DialogResult = DialogResult.None
        btnFntProperties.DisabledBorderColor = Color.Black
        btnFntProperties.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnFntProperties.DisabledColorB = Color.Gray
        btnFntProperties.DisabledForeColor = Color.DarkGray
        btnFntProperties.ForeColor = Color.White
        btnFntProperties.HoverBorderColor = Color.Black
        btnFntProperties.HoverColorA = Color.FromArgb(50, 50, 196)
        btnFntProperties.HoverColorB = Color.FromArgb(96, 96, 255)
        btnFntProperties.HoverForeColor = Color.Yellow
        btnFntProperties.Image = Nothing
        btnFntProperties.Name = "btnFntProperties"
        btnFntProperties.NormalColorA = Color.FromArgb(96, 96, 255)
        btnFntProperties.NormalColorB = Color.FromArgb(50, 50, 196)
        btnFntProperties.RadioButtonGroup = Nothing
        btnFntProperties.BorderRadius = New Math.Radius(0)
        btnFntProperties.Size = New Size(70, 25)
        btnFntProperties.TabStop = False
        btnFntProperties.Text = "Properties"
        btnFntProperties.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnFntProperties.UseCompatibleTextRendering = True
        ' 
        ' btnFntUse
        ' 
        btnFntUse.BackImage = Nothing
        btnFntUse.Borderwidth = 1
        btnFntUse.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnFntUse.CheckedBorderColor = Color.Black
        btnFntUse.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnFntUse.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnFntUse.CheckedForeColor = Color.Yellow
        btnFntUse.CheckedImage = Nothing
        btnFntUse.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnFntUse.ClickedColorA = Color.Yellow
        btnFntUse.ClickedColorB = Color.Gray
        btnFntUse.ClickedForeColor = Color.Blue
        btnFntUse.Cursor = Cursors.Hand
        btnFntUse.DialogResult = DialogResult.None
        btnFntUse.DisabledBorderColor = Color.Black
        btnFntUse.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnFntUse.DisabledColorB = Color.Gray
        btnFntUse.DisabledForeColor = Color.DarkGray
        btnFntUse.ForeColor = Color.White
        btnFntUse.HoverBorderColor = Color.Black
        btnFntUse.HoverColorA = Color.Green
        btnFntUse.HoverColorB = Color.Lime
        btnFntUse.HoverForeColor = Color.Yellow
        btnFntUse.Image = Nothing
        btnFntUse.Name = "btnFntUse"
        btnFntUse.NormalColorA = Color.Lime
        btnFntUse.NormalColorB = Color.Green
        btnFntUse.RadioButtonGroup = Nothing
        btnFntUse.BorderRadius = New Math.Radius(0)
        btnFntUse.Size = New Size(65, 25)
        btnFntUse.TabStop = False
        btnFntUse.Text = "Use Font"
        btnFntUse.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnFntUse.UseCompatibleTextRendering = True
        ' 
        ' btnFntSavePrev
        ' 
        btnFntSavePrev.BackImage = Nothing
        btnFntSavePrev.Borderwidth = 1
        btnFntSavePrev.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnFntSavePrev.CheckedBorderColor = Color.Black
        btnFntSavePrev.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnFntSavePrev.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnFntSavePrev.CheckedForeColor = Color.Yellow
        btnFntSavePrev.CheckedImage = Nothing
        btnFntSavePrev.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnFntSavePrev.ClickedColorA = Color.Yellow
        btnFntSavePrev.ClickedColorB = Color.Gray
        btnFntSavePrev.ClickedForeColor = Color.Blue
        btnFntSavePrev.Cursor = Cursors.Hand
        btnFntSavePrev.DialogResult = DialogResult.None
        btnFntSavePrev.DisabledBorderColor = Color.Black
        btnFntSavePrev.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnFntSavePrev.DisabledColorB = Color.Gray
        btnFntSavePrev.DisabledForeColor = Color.DarkGray
        btnFntSavePrev.ForeColor = Color.White
        btnFntSavePrev.HoverBorderColor = Color.Black
        btnFntSavePrev.HoverColorA = Color.Green
        btnFntSavePrev.HoverColorB = Color.Lime
        btnFntSavePrev.HoverForeColor = Color.Yellow
        btnFntSavePrev.Image = Nothing
        btnFntSavePrev.Name = "btnFntSavePrev"
        btnFntSavePrev.NormalColorA = Color.Lime
        btnFntSavePrev.NormalColorB = Color.Green
        btnFntSavePrev.RadioButtonGroup = Nothing
        btnFntSavePrev.BorderRadius = New Math.Radius(0)
        btnFntSavePrev.ShowFocus = True
        btnFntSavePrev.Size = New Size(98, 25)
        btnFntSavePrev.TabStop = False
        btnFntSavePrev.Text = "Save Preview"
        btnFntSavePrev.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnFntSavePrev.UseCompatibleTextRendering = True
        ' 
        ' btnFntDuplicate
        ' 
        btnFntDuplicate.BackImage = Nothing
        btnFntDuplicate.Borderwidth = 1
        btnFntDuplicate.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnFntDuplicate.CheckedBorderColor = Color.Black
        btnFntDuplicate.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnFntDuplicate.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnFntDuplicate.CheckedForeColor = Color.Yellow
        btnFntDuplicate.CheckedImage = Nothing
        btnFntDuplicate.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnFntDuplicate.ClickedColorA = Color.Yellow
        btnFntDuplicate.ClickedColorB = Color.Gray
        btnFntDuplicate.ClickedForeColor = Color.Blue
        btnFntDuplicate.Cursor = Cursors.Hand
        btnFntDuplicate.DialogResult = DialogResult.None
        btnFntDuplicate.DisabledBorderColor = Color.Black
        btnFntDuplicate.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnFntDuplicate.DisabledColorB = Color.Gray
        btnFntDuplicate.DisabledForeColor = Color.DarkGray
        btnFntDuplicate.ForeColor = Color.White
        btnFntDuplicate.HoverBorderColor = Color.Black
        btnFntDuplicate.HoverColorA = Color.FromArgb(50, 50, 196)
        btnFntDuplicate.HoverColorB = Color.FromArgb(96, 96, 255)
        btnFntDuplicate.HoverForeColor = Color.Yellow
        btnFntDuplicate.Image = Nothing
        btnFntDuplicate.Margin = New Padding(0, 0, 25, 0)
        btnFntDuplicate.Name = "btnFntDuplicate"
        btnFntDuplicate.NormalColorA = Color.FromArgb(96, 96, 255)
        btnFntDuplicate.NormalColorB = Color.FromArgb(50, 50, 196)
        btnFntDuplicate.RadioButtonGroup = Nothing
        btnFntDuplicate.BorderRadius = New Math.Radius(0)
        btnFntDuplicate.Size = New Size(70, 25)
        btnFntDuplicate.TabStop = False
        btnFntDuplicate.Text = "Duplicate"
        btnFntDuplicate.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnFntDuplicate.UseCompatibleTextRendering = True
        ' 
        ' btnFntRemapCols
        ' 
        btnFntRemapCols.BackImage = Nothing
        btnFntRemapCols.Borderwidth = 1
        btnFntRemapCols.ButtonStyle = SpecialButton.ButtonStyles.Style1
        btnFntRemapCols.CheckedBorderColor = Color.Black
        btnFntRemapCols.CheckedColorA = Color.FromArgb(50, 50, 196)
        btnFntRemapCols.CheckedColorB = Color.FromArgb(96, 96, 255)
        btnFntRemapCols.CheckedForeColor = Color.Yellow
        btnFntRemapCols.CheckedImage = Nothing
        btnFntRemapCols.ClickedBorderColor = Color.FromArgb(255, 200, 0)
        btnFntRemapCols.ClickedColorA = Color.Yellow
        btnFntRemapCols.ClickedColorB = Color.Gray
        btnFntRemapCols.ClickedForeColor = Color.Blue
        btnFntRemapCols.Cursor = Cursors.Hand
        btnFntRemapCols.DialogResult = DialogResult.None
        btnFntRemapCols.DisabledBorderColor = Color.Black
        btnFntRemapCols.DisabledColorA = Color.FromArgb(64, 64, 64)
        btnFntRemapCols.DisabledColorB = Color.Gray
        btnFntRemapCols.DisabledForeColor = Color.DarkGray
        btnFntRemapCols.ForeColor = Color.White
        btnFntRemapCols.HoverBorderColor = Color.Black
        btnFntRemapCols.HoverColorA = Color.FromArgb(50, 50, 196)
        btnFntRemapCols.HoverColorB = Color.FromArgb(96, 96, 255)
        btnFntRemapCols.HoverForeColor = Color.Yellow
        btnFntRemapCols.Image = Nothing
        btnFntRemapCols.Name = "btnFntRemapCols"
        btnFntRemapCols.NormalColorA = Color.FromArgb(96, 96, 255)
        btnFntRemapCols.NormalColorB = Color.FromArgb(50, 50, 196)
        btnFntRemapCols.RadioButtonGroup = Nothing
        btnFntRemapCols.BorderRadius = New Math.Radius(0)
        btnFntRemapCols.Size = New Size(102, 25)
        btnFntRemapCols.TabStop = False
        btnFntRemapCols.Text = "Re-Map Colors"
        btnFntRemapCols.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        btnFntRemapCols.UseCompatibleTextRendering = True
        pIconsAction.Controls.AddRange(New Control() {btnIconAddRow, btnIconDelRow, btnIconDelCol, btnIconAddCol, btnIconDeleteChar, btnIconCopyChar, btnIconAbortCopy, btnIconSaveChar, btnIconAbortChar, btnIconSaveFont, btnIconEndEdit, btnIconDeleteFont, btnIconReMapColors, btnIconDuplicateFont, btnIconExportPreview, btnIconExportFont, btnIconExportTDF, btnIconProperties, btnIconUseFont, btnIconEditFont})
        pIconsAction.Margin = New Padding(3)
        ' 
        ' btnIconReMapColors
        ' 
        btnIconReMapColors.BackColor = Color.Navy
        btnIconReMapColors.BackgroundImageLayout = ImageLayout.None
        btnIconReMapColors.FlatStyle = FlatStyle.Flat
        btnIconReMapColors.Image = My.Resources.btnReMapColors_sml
        btnIconReMapColors.Margin = New Padding(0)
        btnIconReMapColors.Name = "btnIconReMapColors"
        btnIconReMapColors.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconReMapColors, "Re-Map Colors")
        btnIconReMapColors.UseVisualStyleBackColor = False
        ' 
        ' btnIconExportTDF
        ' 
        btnIconExportTDF.BackColor = Color.Navy
        btnIconExportTDF.BackgroundImageLayout = ImageLayout.None
        btnIconExportTDF.FlatStyle = FlatStyle.Flat
        btnIconExportTDF.Image = My.Resources.btnExportTDF_sml
        btnIconExportTDF.Margin = New Padding(0)
        btnIconExportTDF.Margin = New Padding(0, 0, 25, 0)
        btnIconExportTDF.Name = "btnIconExportTDF"
        btnIconExportTDF.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconExportTDF, "Export Font as .TDF")
        btnIconExportTDF.UseVisualStyleBackColor = False
        ' 
        ' btnIconExportFont
        ' 
        btnIconExportFont.BackColor = Color.Navy
        btnIconExportFont.BackgroundImageLayout = ImageLayout.None
        btnIconExportFont.FlatStyle = FlatStyle.Flat
        btnIconExportFont.Image = My.Resources.btnExportFont_sml
        btnIconExportFont.Margin = New Padding(0)
        btnIconExportFont.Name = "btnIconExportFont"
        btnIconExportFont.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconExportFont, "Export Font")
        btnIconExportFont.UseVisualStyleBackColor = False
        ' 
        ' btnIconExportPreview
        ' 
        btnIconExportPreview.BackColor = Color.Navy
        btnIconExportPreview.BackgroundImageLayout = ImageLayout.None
        btnIconExportPreview.FlatStyle = FlatStyle.Flat
        btnIconExportPreview.Image = My.Resources.btnExportPreview_sml
        btnIconExportPreview.Margin = New Padding(0)
        btnIconExportPreview.Name = "btnIconExportPreview"
        btnIconExportPreview.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconExportPreview, "Export Preview Image")
        btnIconExportPreview.UseVisualStyleBackColor = False
        ' 
        ' btnIconProperties
        ' 
        btnIconProperties.BackColor = Color.Navy
        btnIconProperties.BackgroundImageLayout = ImageLayout.None
        btnIconProperties.FlatStyle = FlatStyle.Flat
        btnIconProperties.Image = My.Resources.btnProperties_sml
        btnIconProperties.Margin = New Padding(0)
        btnIconProperties.Name = "btnIconProperties"
        btnIconProperties.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconProperties, "Change Font Properties")
        btnIconProperties.UseVisualStyleBackColor = False
        ' 
        ' btnIconDuplicateFont
        ' 
        btnIconDuplicateFont.BackColor = Color.Navy
        btnIconDuplicateFont.BackgroundImageLayout = ImageLayout.None
        btnIconDuplicateFont.FlatStyle = FlatStyle.Flat
        btnIconDuplicateFont.Image = My.Resources.btnDuplicateFont_sml
        btnIconDuplicateFont.Margin = New Padding(0)
        btnIconDuplicateFont.Margin = New Padding(0, 0, 25, 0)
        btnIconDuplicateFont.Name = "btnIconDuplicateFont"
        btnIconDuplicateFont.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconDuplicateFont, "Duplicate Font")
        btnIconDuplicateFont.UseVisualStyleBackColor = False
        ' 
        ' btnIconEditFont
        ' 
        btnIconEditFont.BackColor = Color.Navy
        btnIconEditFont.BackgroundImageLayout = ImageLayout.None
        btnIconEditFont.FlatStyle = FlatStyle.Flat
        btnIconEditFont.Image = My.Resources.btnEditFont_sml
        btnIconEditFont.Margin = New Padding(0)
        btnIconEditFont.Name = "btnIconEditFont"
        btnIconEditFont.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconEditFont, "Edit Font")
        btnIconEditFont.UseVisualStyleBackColor = False
        ' 
        ' btnIconUseFont
        ' 
        btnIconUseFont.BackColor = Color.Navy
        btnIconUseFont.BackgroundImageLayout = ImageLayout.None
        btnIconUseFont.FlatStyle = FlatStyle.Flat
        btnIconUseFont.Image = My.Resources.btnUseFont_sml
        btnIconUseFont.Margin = New Padding(0)
        btnIconUseFont.Name = "btnIconUseFont"
        btnIconUseFont.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconUseFont, "Use This Font Now")
        btnIconUseFont.UseVisualStyleBackColor = False
        ' 
        ' btnIconDeleteFont
        ' 
        btnIconDeleteFont.BackColor = Color.Navy
        btnIconDeleteFont.BackgroundImageLayout = ImageLayout.None
        btnIconDeleteFont.FlatStyle = FlatStyle.Flat
        btnIconDeleteFont.Image = My.Resources.btnDeleteFont_sml
        btnIconDeleteFont.Margin = New Padding(0)
        btnIconDeleteFont.Margin = New Padding(0, 0, 25, 0)
        btnIconDeleteFont.Name = "btnIconDeleteFont"
        btnIconDeleteFont.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconDeleteFont, "Delete Font")
        btnIconDeleteFont.UseVisualStyleBackColor = False
        ' 
        ' btnIconSaveFont
        ' 
        btnIconSaveFont.BackColor = Color.Navy
        btnIconSaveFont.BackgroundImageLayout = ImageLayout.None
        btnIconSaveFont.FlatStyle = FlatStyle.Flat
        btnIconSaveFont.Image = My.Resources.btnSaveFont_sml
        btnIconSaveFont.Margin = New Padding(0)
        btnIconSaveFont.Name = "btnIconSaveFont"
        btnIconSaveFont.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconSaveFont, "Save Font")
        btnIconSaveFont.UseVisualStyleBackColor = False
        ' 
        ' btnIconEndEdit
        ' 
        btnIconEndEdit.BackColor = Color.Navy
        btnIconEndEdit.BackgroundImageLayout = ImageLayout.None
        btnIconEndEdit.FlatStyle = FlatStyle.Flat
        btnIconEndEdit.Image = My.Resources.btnEndEdit_sml
        btnIconEndEdit.Margin = New Padding(0)
        btnIconEndEdit.Name = "btnIconEndEdit"
        btnIconEndEdit.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconEndEdit, "End Edit Mode")
        btnIconEndEdit.UseVisualStyleBackColor = False
        ' 
        ' btnIconSaveChar
        ' 
        btnIconSaveChar.BackColor = Color.Navy
        btnIconSaveChar.BackgroundImageLayout = ImageLayout.None
        btnIconSaveChar.FlatStyle = FlatStyle.Flat
        btnIconSaveChar.Image = My.Resources.btnSaveChar_sml
        btnIconSaveChar.Margin = New Padding(0)
        btnIconSaveChar.Name = "btnIconSaveChar"
        btnIconSaveChar.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconSaveChar, "Save Char")
        btnIconSaveChar.UseVisualStyleBackColor = False
        ' 
        ' btnIconAbortChar
        ' 
        btnIconAbortChar.BackColor = Color.Navy
        btnIconAbortChar.BackgroundImageLayout = ImageLayout.None
        btnIconAbortChar.FlatStyle = FlatStyle.Flat
        btnIconAbortChar.Image = My.Resources.btnAbortChar_sml
        btnIconAbortChar.Margin = New Padding(0)
        btnIconAbortChar.Margin = New Padding(0, 0, 25, 0)
        btnIconAbortChar.Name = "btnIconAbortChar"
        btnIconAbortChar.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconAbortChar, "Abort Char")
        btnIconAbortChar.UseVisualStyleBackColor = False
        ' 
        ' btnIconCopyChar
        ' 
        btnIconCopyChar.BackColor = Color.Navy
        btnIconCopyChar.BackgroundImageLayout = ImageLayout.None
        btnIconCopyChar.Cursor = Cursors.Default
        btnIconCopyChar.FlatStyle = FlatStyle.Flat
        btnIconCopyChar.Image = My.Resources.btnCopyChar_sml
        btnIconCopyChar.Margin = New Padding(0)
        btnIconCopyChar.Name = "btnIconCopyChar"
        btnIconCopyChar.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconCopyChar, "Copy Char Definition")
        btnIconCopyChar.UseVisualStyleBackColor = False
        ' 
        ' btnIconAbortCopy
        ' 
        btnIconAbortCopy.BackColor = Color.Navy
        btnIconAbortCopy.BackgroundImageLayout = ImageLayout.None
        btnIconAbortCopy.FlatStyle = FlatStyle.Flat
        btnIconAbortCopy.Image = My.Resources.btnAbortCopy_sml
        btnIconAbortCopy.Margin = New Padding(0)
        btnIconAbortCopy.Margin = New Padding(0, 0, 25, 0)
        btnIconAbortCopy.Name = "btnIconAbortCopy"
        btnIconAbortCopy.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconAbortCopy, "Abort Copy Char")
        btnIconAbortCopy.UseVisualStyleBackColor = False
        ' 
        ' btnIconDeleteChar
        ' 
        btnIconDeleteChar.BackColor = Color.Navy
        btnIconDeleteChar.BackgroundImageLayout = ImageLayout.None
        btnIconDeleteChar.FlatStyle = FlatStyle.Flat
        btnIconDeleteChar.Image = My.Resources.btnDeleteChar_sml
        btnIconDeleteChar.Margin = New Padding(0)
        btnIconDeleteChar.Margin = New Padding(0, 0, 25, 0)
        btnIconDeleteChar.Name = "btnIconDeleteChar"
        btnIconDeleteChar.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconDeleteChar, "Delete Character")
        btnIconDeleteChar.UseVisualStyleBackColor = False
        ' 
        ' btnIconDelRow
        ' 
        btnIconDelRow.BackColor = Color.Navy
        btnIconDelRow.BackgroundImageLayout = ImageLayout.None
        btnIconDelRow.FlatStyle = FlatStyle.Flat
        btnIconDelRow.Image = My.Resources.btnDelRow_sml
        btnIconDelRow.Margin = New Padding(0)
        btnIconDelRow.Name = "btnIconDelRow"
        btnIconDelRow.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconDelRow, "Delete Row")
        btnIconDelRow.UseVisualStyleBackColor = False
        ' 
        ' btnIconDelCol
        ' 
        btnIconDelCol.BackColor = Color.Navy
        btnIconDelCol.BackgroundImageLayout = ImageLayout.None
        btnIconDelCol.FlatStyle = FlatStyle.Flat
        btnIconDelCol.Image = My.Resources.btnDelCol_sml
        btnIconDelCol.Margin = New Padding(0)
        btnIconDelCol.Name = "btnIconDelCol"
        btnIconDelCol.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconDelCol, "Delete Column")
        btnIconDelCol.UseVisualStyleBackColor = False
        ' 
        ' btnIconAddRow
        ' 
        btnIconAddRow.BackColor = Color.Navy
        btnIconAddRow.BackgroundImageLayout = ImageLayout.None
        btnIconAddRow.FlatStyle = FlatStyle.Flat
        btnIconAddRow.Image = My.Resources.btnAddRow_sml
        btnIconAddRow.Margin = New Padding(0)
        btnIconAddRow.Name = "btnIconAddRow"
        btnIconAddRow.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconAddRow, "Add New Row")
        btnIconAddRow.UseVisualStyleBackColor = False
        ' 
        ' btnIconAddCol
        ' 
        btnIconAddCol.BackColor = Color.Navy
        btnIconAddCol.BackgroundImageLayout = ImageLayout.None
        btnIconAddCol.FlatStyle = FlatStyle.Flat
        btnIconAddCol.Image = My.Resources.btnAddCol_Sml
        btnIconAddCol.Margin = New Padding(0)
        btnIconAddCol.Margin = New Padding(0, 0, 25, 0)
        btnIconAddCol.Name = "btnIconAddCol"
        btnIconAddCol.Size = New Size(30, 26)
        oMain.ToolTip1.SetToolTip(btnIconAddCol, "Add New Column")
        btnIconAddCol.UseVisualStyleBackColor = False
        pLetters.ResumeLayout(False)
        pActions.ResumeLayout(False)
        pIconsAction.ResumeLayout(False)
        pDetail.ResumeLayout(False)
        CType(picPreview, ISupportInitialize).EndInit()
        pPreview.ResumeLayout(False)
        pEdit.ResumeLayout(False)
        pchrs2.ResumeLayout(False)
        pchrs1.ResumeLayout(False)
        pCanvas.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
