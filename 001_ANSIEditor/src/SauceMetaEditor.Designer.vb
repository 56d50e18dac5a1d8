<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SauceMetaEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SauceMetaEditor))
        Me.lblID = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.txtGroup = New System.Windows.Forms.TextBox()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.lblDataType = New System.Windows.Forms.Label()
        Me.lblFileType = New System.Windows.Forms.Label()
        Me.lblTInfo1 = New System.Windows.Forms.Label()
        Me.lblTinfo2 = New System.Windows.Forms.Label()
        Me.lblTinfo3 = New System.Windows.Forms.Label()
        Me.txtTinfo1 = New System.Windows.Forms.TextBox()
        Me.txtTinfo2 = New System.Windows.Forms.TextBox()
        Me.txtTinfo3 = New System.Windows.Forms.TextBox()
        Me.chkIceColors = New System.Windows.Forms.CheckBox()
        Me.cboDataType = New System.Windows.Forms.ComboBox()
        Me.cboFileType = New System.Windows.Forms.ComboBox()
        Me.lblSauceMetaHeader = New System.Windows.Forms.Label()
        Me.lblFadingLabelPlaceHolder = New System.Windows.Forms.Label()
        Me.sbar = New System.Windows.Forms.Label()
        Me.FadingLabel1 = New TorvoNor.FadingLabelPanel()
        Me.btnCancelMeta = New TorvoNor.SpecialButton()
        Me.btnSaveMeta = New TorvoNor.SpecialButton()
        Me.SuspendLayout()
        '
        'lblID
        '
        Me.lblID.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblID.Location = New System.Drawing.Point(42, 40)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(100, 12)
        Me.lblID.TabIndex = 0
        Me.lblID.Text = "ID:"
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblID.UseCompatibleTextRendering = True
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblVersion.Location = New System.Drawing.Point(42, 55)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(100, 12)
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.Text = "Version:"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVersion.UseCompatibleTextRendering = True
        '
        'txtID
        '
        Me.txtID.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID.ForeColor = System.Drawing.Color.White
        Me.txtID.Location = New System.Drawing.Point(152, 40)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(50, 12)
        Me.txtID.TabIndex = 3
        Me.txtID.Text = "SAUCE"
        Me.txtID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtID.UseCompatibleTextRendering = True
        '
        'txtVersion
        '
        Me.txtVersion.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVersion.ForeColor = System.Drawing.Color.White
        Me.txtVersion.Location = New System.Drawing.Point(152, 55)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.Size = New System.Drawing.Size(50, 12)
        Me.txtVersion.TabIndex = 4
        Me.txtVersion.Text = "0"
        Me.txtVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtVersion.UseCompatibleTextRendering = True
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(42, 75)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(100, 12)
        Me.lblTitle.TabIndex = 5
        Me.lblTitle.Text = "Title:"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTitle.UseCompatibleTextRendering = True
        '
        'lblAuthor
        '
        Me.lblAuthor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuthor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblAuthor.Location = New System.Drawing.Point(42, 95)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(100, 12)
        Me.lblAuthor.TabIndex = 6
        Me.lblAuthor.Text = "Author"
        Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAuthor.UseCompatibleTextRendering = True
        '
        'lblGroup
        '
        Me.lblGroup.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblGroup.Location = New System.Drawing.Point(42, 115)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(100, 12)
        Me.lblGroup.TabIndex = 7
        Me.lblGroup.Text = "Group:"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGroup.UseCompatibleTextRendering = True
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDate.Location = New System.Drawing.Point(42, 135)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(100, 12)
        Me.lblDate.TabIndex = 8
        Me.lblDate.Text = "Date Created:"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDate.UseCompatibleTextRendering = True
        '
        'txtTitle
        '
        Me.txtTitle.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(152, 72)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(200, 18)
        Me.txtTitle.TabIndex = 9
        Me.txtTitle.Text = "Title"
        '
        'txtAuthor
        '
        Me.txtAuthor.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAuthor.Location = New System.Drawing.Point(152, 93)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.Size = New System.Drawing.Size(160, 18)
        Me.txtAuthor.TabIndex = 10
        Me.txtAuthor.Text = "Author"
        '
        'txtGroup
        '
        Me.txtGroup.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGroup.Location = New System.Drawing.Point(152, 113)
        Me.txtGroup.Name = "txtGroup"
        Me.txtGroup.Size = New System.Drawing.Size(160, 18)
        Me.txtGroup.TabIndex = 11
        Me.txtGroup.Text = "Group"
        '
        'txtDate
        '
        Me.txtDate.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDate.Location = New System.Drawing.Point(152, 133)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(85, 18)
        Me.txtDate.TabIndex = 12
        Me.txtDate.Text = "YYYY-MM-DD"
        '
        'lblDataType
        '
        Me.lblDataType.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDataType.Location = New System.Drawing.Point(42, 155)
        Me.lblDataType.Name = "lblDataType"
        Me.lblDataType.Size = New System.Drawing.Size(100, 12)
        Me.lblDataType.TabIndex = 13
        Me.lblDataType.Text = "Data Type:"
        Me.lblDataType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataType.UseCompatibleTextRendering = True
        '
        'lblFileType
        '
        Me.lblFileType.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblFileType.Location = New System.Drawing.Point(42, 175)
        Me.lblFileType.Name = "lblFileType"
        Me.lblFileType.Size = New System.Drawing.Size(100, 12)
        Me.lblFileType.TabIndex = 14
        Me.lblFileType.Text = "File Type:"
        Me.lblFileType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFileType.UseCompatibleTextRendering = True
        '
        'lblTInfo1
        '
        Me.lblTInfo1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTInfo1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTInfo1.Location = New System.Drawing.Point(42, 195)
        Me.lblTInfo1.Name = "lblTInfo1"
        Me.lblTInfo1.Size = New System.Drawing.Size(100, 12)
        Me.lblTInfo1.TabIndex = 15
        Me.lblTInfo1.Text = "TInfo1:"
        Me.lblTInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTInfo1.UseCompatibleTextRendering = True
        '
        'lblTinfo2
        '
        Me.lblTinfo2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTinfo2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTinfo2.Location = New System.Drawing.Point(42, 215)
        Me.lblTinfo2.Name = "lblTinfo2"
        Me.lblTinfo2.Size = New System.Drawing.Size(100, 12)
        Me.lblTinfo2.TabIndex = 16
        Me.lblTinfo2.Text = "TInfo2:"
        Me.lblTinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTinfo2.UseCompatibleTextRendering = True
        '
        'lblTinfo3
        '
        Me.lblTinfo3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTinfo3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTinfo3.Location = New System.Drawing.Point(42, 235)
        Me.lblTinfo3.Name = "lblTinfo3"
        Me.lblTinfo3.Size = New System.Drawing.Size(100, 12)
        Me.lblTinfo3.TabIndex = 17
        Me.lblTinfo3.Text = "TInfo3:"
        Me.lblTinfo3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTinfo3.UseCompatibleTextRendering = True
        '
        'txtTinfo1
        '
        Me.txtTinfo1.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTinfo1.Location = New System.Drawing.Point(152, 193)
        Me.txtTinfo1.Name = "txtTinfo1"
        Me.txtTinfo1.Size = New System.Drawing.Size(60, 18)
        Me.txtTinfo1.TabIndex = 18
        Me.txtTinfo1.Text = "TI1"
        '
        'txtTinfo2
        '
        Me.txtTinfo2.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTinfo2.Location = New System.Drawing.Point(152, 213)
        Me.txtTinfo2.Name = "txtTinfo2"
        Me.txtTinfo2.Size = New System.Drawing.Size(60, 18)
        Me.txtTinfo2.TabIndex = 19
        Me.txtTinfo2.Text = "TI2"
        '
        'txtTinfo3
        '
        Me.txtTinfo3.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTinfo3.Location = New System.Drawing.Point(152, 233)
        Me.txtTinfo3.Name = "txtTinfo3"
        Me.txtTinfo3.Size = New System.Drawing.Size(60, 18)
        Me.txtTinfo3.TabIndex = 20
        Me.txtTinfo3.Text = "TI3"
        '
        'chkIceColors
        '
        Me.chkIceColors.AutoSize = True
        Me.chkIceColors.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkIceColors.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIceColors.ForeColor = System.Drawing.Color.White
        Me.chkIceColors.Location = New System.Drawing.Point(231, 195)
        Me.chkIceColors.Name = "chkIceColors"
        Me.chkIceColors.Size = New System.Drawing.Size(85, 19)
        Me.chkIceColors.TabIndex = 21
        Me.chkIceColors.Text = "ICE Colors?"
        Me.chkIceColors.UseVisualStyleBackColor = True
        '
        'cboDataType
        '
        Me.cboDataType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataType.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataType.FormattingEnabled = True
        Me.cboDataType.Location = New System.Drawing.Point(152, 153)
        Me.cboDataType.Margin = New System.Windows.Forms.Padding(0)
        Me.cboDataType.Name = "cboDataType"
        Me.cboDataType.Size = New System.Drawing.Size(121, 19)
        Me.cboDataType.TabIndex = 22
        '
        'cboFileType
        '
        Me.cboFileType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileType.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFileType.FormattingEnabled = True
        Me.cboFileType.Location = New System.Drawing.Point(152, 173)
        Me.cboFileType.Margin = New System.Windows.Forms.Padding(0)
        Me.cboFileType.Name = "cboFileType"
        Me.cboFileType.Size = New System.Drawing.Size(121, 19)
        Me.cboFileType.TabIndex = 23
        '
        'lblSauceMetaHeader
        '
        Me.lblSauceMetaHeader.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblSauceMetaHeader.ForeColor = System.Drawing.Color.Cyan
        Me.lblSauceMetaHeader.Location = New System.Drawing.Point(10, 5)
        Me.lblSauceMetaHeader.Name = "lblSauceMetaHeader"
        Me.lblSauceMetaHeader.Size = New System.Drawing.Size(300, 26)
        Me.lblSauceMetaHeader.TabIndex = 26
        Me.lblSauceMetaHeader.Text = "Sauce Meta Tag Editor"
        '
        'lblFadingLabelPlaceHolder
        '
        Me.lblFadingLabelPlaceHolder.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFadingLabelPlaceHolder.ForeColor = System.Drawing.Color.Yellow
        Me.lblFadingLabelPlaceHolder.Location = New System.Drawing.Point(60, 258)
        Me.lblFadingLabelPlaceHolder.Name = "lblFadingLabelPlaceHolder"
        Me.lblFadingLabelPlaceHolder.Size = New System.Drawing.Size(260, 20)
        Me.lblFadingLabelPlaceHolder.TabIndex = 28
        Me.lblFadingLabelPlaceHolder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFadingLabelPlaceHolder.UseCompatibleTextRendering = True
        '
        'sbar
        '
        Me.sbar.AutoEllipsis = True
        Me.sbar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.sbar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.sbar.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sbar.Location = New System.Drawing.Point(0, 324)
        Me.sbar.Name = "sbar"
        Me.sbar.Padding = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.sbar.Size = New System.Drawing.Size(395, 16)
        Me.sbar.TabIndex = 29
        Me.sbar.Text = "File:"
        Me.sbar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.sbar.UseCompatibleTextRendering = True
        '
        'FadingLabel1
        '
        Me.FadingLabel1.AutoFade = True
        Me.FadingLabel1.MakeMeTopMostFist = True
        Me.FadingLabel1.TimeWait = 1000
        Me.FadingLabel1.AutoHide = True
        Me.FadingLabel1.Label = "Saved!"
        Me.FadingLabel1.StepSize = 4
        Me.FadingLabel1.Interval = 1
        Me.FadingLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FadingLabel1.ForeColor = System.Drawing.Color.Yellow
        Me.FadingLabel1.Location = New System.Drawing.Point(130, 258)
        Me.FadingLabel1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.FadingLabel1.Name = "FadingLabel1"
        Me.FadingLabel1.Size = New System.Drawing.Size(123, 20)
        Me.FadingLabel1.TabIndex = 27
        '
        'btnCancelMeta
        '
        Me.btnCancelMeta.BackImage = Nothing
        Me.btnCancelMeta.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnCancelMeta.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnCancelMeta.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancelMeta.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnCancelMeta.CheckedImage = Nothing
        Me.btnCancelMeta.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancelMeta.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnCancelMeta.ClickedColorB = System.Drawing.Color.Gray
        Me.btnCancelMeta.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnCancelMeta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancelMeta.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelMeta.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnCancelMeta.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancelMeta.DisabledColorB = System.Drawing.Color.Gray
        Me.btnCancelMeta.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnCancelMeta.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelMeta.ForeColor = System.Drawing.Color.White
        Me.btnCancelMeta.HoverBorderColor = System.Drawing.Color.Black
        Me.btnCancelMeta.HoverColorA = System.Drawing.Color.Maroon
        Me.btnCancelMeta.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancelMeta.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnCancelMeta.Image = Nothing
        Me.btnCancelMeta.Location = New System.Drawing.Point(200, 280)
        Me.btnCancelMeta.Name = "btnCancelMeta"
        Me.btnCancelMeta.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancelMeta.NormalColorB = System.Drawing.Color.Maroon
        Me.btnCancelMeta.RadioButtonGroup = Nothing
        Me.btnCancelMeta.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnCancelMeta.Size = New System.Drawing.Size(120, 35)
        Me.btnCancelMeta.TabIndex = 31
        Me.btnCancelMeta.Text = "&Cancel"
        Me.btnCancelMeta.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'btnSaveMeta
        '
        Me.btnSaveMeta.BackImage = Nothing
        Me.btnSaveMeta.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnSaveMeta.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveMeta.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveMeta.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnSaveMeta.CheckedImage = Nothing
        Me.btnSaveMeta.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSaveMeta.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnSaveMeta.ClickedColorB = System.Drawing.Color.Gray
        Me.btnSaveMeta.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnSaveMeta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveMeta.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSaveMeta.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnSaveMeta.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSaveMeta.DisabledColorB = System.Drawing.Color.Gray
        Me.btnSaveMeta.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnSaveMeta.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveMeta.ForeColor = System.Drawing.Color.White
        Me.btnSaveMeta.HoverBorderColor = System.Drawing.Color.Black
        Me.btnSaveMeta.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveMeta.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveMeta.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnSaveMeta.Image = Nothing
        Me.btnSaveMeta.IsDefault = True
        Me.btnSaveMeta.Location = New System.Drawing.Point(60, 280)
        Me.btnSaveMeta.Name = "btnSaveMeta"
        Me.btnSaveMeta.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveMeta.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveMeta.RadioButtonGroup = Nothing
        Me.btnSaveMeta.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnSaveMeta.Size = New System.Drawing.Size(120, 35)
        Me.btnSaveMeta.TabIndex = 30
        Me.btnSaveMeta.Text = "&Save"
        Me.btnSaveMeta.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'SauceMetaEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CancelButton = Me.btnCancelMeta
        Me.ClientSize = New System.Drawing.Size(395, 340)
        Me.Controls.Add(Me.btnCancelMeta)
        Me.Controls.Add(Me.btnSaveMeta)
        Me.Controls.Add(Me.sbar)
        Me.Controls.Add(Me.lblFadingLabelPlaceHolder)
        Me.Controls.Add(Me.FadingLabel1)
        Me.Controls.Add(Me.lblSauceMetaHeader)
        Me.Controls.Add(Me.cboFileType)
        Me.Controls.Add(Me.cboDataType)
        Me.Controls.Add(Me.chkIceColors)
        Me.Controls.Add(Me.txtTinfo3)
        Me.Controls.Add(Me.txtTinfo2)
        Me.Controls.Add(Me.txtTinfo1)
        Me.Controls.Add(Me.lblTinfo3)
        Me.Controls.Add(Me.lblTinfo2)
        Me.Controls.Add(Me.lblTInfo1)
        Me.Controls.Add(Me.lblFileType)
        Me.Controls.Add(Me.lblDataType)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.txtGroup)
        Me.Controls.Add(Me.txtAuthor)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.lblAuthor)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.txtVersion)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblID)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SauceMetaEditor"
        Me.Opacity = 0.95R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SauceMetaEditor"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents txtGroup As System.Windows.Forms.TextBox
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents lblDataType As System.Windows.Forms.Label
    Friend WithEvents lblFileType As System.Windows.Forms.Label
    Friend WithEvents lblTInfo1 As System.Windows.Forms.Label
    Friend WithEvents lblTinfo2 As System.Windows.Forms.Label
    Friend WithEvents lblTinfo3 As System.Windows.Forms.Label
    Friend WithEvents txtTinfo1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTinfo2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTinfo3 As System.Windows.Forms.TextBox
    Friend WithEvents chkIceColors As System.Windows.Forms.CheckBox
    Friend WithEvents cboDataType As System.Windows.Forms.ComboBox
    Friend WithEvents cboFileType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSauceMetaHeader As System.Windows.Forms.Label
    Friend WithEvents FadingLabel1 As TorvoNor.FadingLabelPanel
    Friend WithEvents lblFadingLabelPlaceHolder As System.Windows.Forms.Label
    Friend WithEvents sbar As System.Windows.Forms.Label
    Friend WithEvents btnCancelMeta As TorvoNor.SpecialButton
    Friend WithEvents btnSaveMeta As TorvoNor.SpecialButton
End Class
