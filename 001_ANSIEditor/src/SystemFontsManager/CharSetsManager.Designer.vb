Namespace SystemFontsManager
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CharSetsManager
    Inherits System.Windows.Forms.Form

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
        Me.treeCharsets = New System.Windows.Forms.TreeView()
        Me.lstSubTypes = New System.Windows.Forms.ListBox()
        Me.lstSystems = New System.Windows.Forms.ListView()
        Me.SystemName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblSubTypesHeader = New System.Windows.Forms.Label()
        Me.lblSystemsHeader = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAddCharset = New TorvoNor.SpecialButton()
        Me.btnDeleteCharset = New TorvoNor.SpecialButton()
        Me.btnSaveCharset = New TorvoNor.SpecialButton()
        Me.btnDeleteSubType = New TorvoNor.SpecialButton()
        Me.btnAddSubType = New TorvoNor.SpecialButton()
        Me.btnEditSubType = New TorvoNor.SpecialButton()
        Me.btnEditSystem = New TorvoNor.SpecialButton()
        Me.btnAddSystem = New TorvoNor.SpecialButton()
        Me.btnDeleteSystem = New TorvoNor.SpecialButton()
        Me.btnClose = New TorvoNor.SpecialButton()
        Me.txtCharsetEndMarker = New TorvoNor.LabeledTextBox()
        Me.txtCharsetHardspace = New TorvoNor.LabeledTextBox()
        Me.txtCharsetHeight = New TorvoNor.LabeledTextBox()
        Me.txtCharsetWidth = New TorvoNor.LabeledTextBox()
        Me.txtCharsetName = New TorvoNor.LabeledTextBox()
        Me.txtCharsetFontFile = New TorvoNor.InputFile()
        Me.btnEditFntChars = New TorvoNor.SpecialButton()
        Me.pCharset = New System.Windows.Forms.Panel()
        Me.txtNameSuf = New System.Windows.Forms.TextBox()
        Me.txtShortNameSuf = New System.Windows.Forms.TextBox()
        Me.lblCharSetID = New System.Windows.Forms.Label()
        Me.txtCharSetID = New System.Windows.Forms.TextBox()
        Me.lblCharSetDetails = New System.Windows.Forms.Label()
        Me.lblCharsetSubType = New System.Windows.Forms.Label()
        Me.lstCharsetSubType = New System.Windows.Forms.ComboBox()
        Me.lblCharsetSystem = New System.Windows.Forms.Label()
        Me.lstCharsetSystem = New System.Windows.Forms.ComboBox()
        Me.txtCharsetShortName = New TorvoNor.LabeledTextBox()
        Me.pSystems = New System.Windows.Forms.Panel()
        Me.pCharSetsList = New System.Windows.Forms.Panel()
        Me.pSubTypes = New System.Windows.Forms.Panel()
        Me.Tabs = New System.Windows.Forms.TabControl()
        Me.Details = New System.Windows.Forms.TabPage()
        Me.SubTypes = New System.Windows.Forms.TabPage()
        Me.Systems = New System.Windows.Forms.TabPage()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pPreview = New ANSI_Editor.CharSetEditor()
        Me.pCharset.SuspendLayout
        Me.pSystems.SuspendLayout
        Me.pCharSetsList.SuspendLayout
        Me.pSubTypes.SuspendLayout
        Me.Tabs.SuspendLayout
        Me.Details.SuspendLayout
        Me.SubTypes.SuspendLayout
        Me.Systems.SuspendLayout
        CType(Me.ErrorProvider1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'treeCharsets
        '
        Me.treeCharsets.Location = New System.Drawing.Point(3, 3)
        Me.treeCharsets.Name = "treeCharsets"
        Me.treeCharsets.Size = New System.Drawing.Size(503, 340)
        Me.treeCharsets.TabIndex = 0
        '
        'lstSubTypes
        '
        Me.lstSubTypes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstSubTypes.FormattingEnabled = true
        Me.lstSubTypes.Location = New System.Drawing.Point(10, 40)
        Me.lstSubTypes.Name = "lstSubTypes"
        Me.lstSubTypes.Size = New System.Drawing.Size(430, 277)
        Me.lstSubTypes.Sorted = true
        Me.lstSubTypes.TabIndex = 1
        '
        'lstSystems
        '
        Me.lstSystems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.SystemName})
        Me.lstSystems.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstSystems.FullRowSelect = true
        Me.lstSystems.GridLines = true
        Me.lstSystems.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstSystems.HideSelection = false
        Me.lstSystems.Location = New System.Drawing.Point(10, 40)
        Me.lstSystems.MultiSelect = false
        Me.lstSystems.Name = "lstSystems"
        Me.lstSystems.ShowGroups = false
        Me.lstSystems.Size = New System.Drawing.Size(430, 277)
        Me.lstSystems.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstSystems.TabIndex = 2
        Me.lstSystems.UseCompatibleStateImageBehavior = false
        Me.lstSystems.View = System.Windows.Forms.View.SmallIcon
        '
        'SystemName
        '
        Me.SystemName.Text = "Name"
        Me.SystemName.Width = 400
        '
        'lblSubTypesHeader
        '
        Me.lblSubTypesHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTypesHeader.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.lblSubTypesHeader.ForeColor = System.Drawing.Color.Cyan
        Me.lblSubTypesHeader.Location = New System.Drawing.Point(5, 5)
        Me.lblSubTypesHeader.Name = "lblSubTypesHeader"
        Me.lblSubTypesHeader.Size = New System.Drawing.Size(200, 35)
        Me.lblSubTypesHeader.TabIndex = 10018
        Me.lblSubTypesHeader.Text = "Sub Types"
        Me.lblSubTypesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSystemsHeader
        '
        Me.lblSystemsHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemsHeader.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.lblSystemsHeader.ForeColor = System.Drawing.Color.Cyan
        Me.lblSystemsHeader.Location = New System.Drawing.Point(5, 5)
        Me.lblSystemsHeader.Name = "lblSystemsHeader"
        Me.lblSystemsHeader.Size = New System.Drawing.Size(200, 35)
        Me.lblSystemsHeader.TabIndex = 10019
        Me.lblSystemsHeader.Text = "Systems"
        Me.lblSystemsHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAddCharset
        '
        Me.btnAddCharset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btnAddCharset.BackImage = Nothing
        Me.btnAddCharset.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnAddCharset.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnAddCharset.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnAddCharset.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnAddCharset.CheckedImage = Nothing
        Me.btnAddCharset.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddCharset.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnAddCharset.ClickedColorB = System.Drawing.Color.Gray
        Me.btnAddCharset.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnAddCharset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddCharset.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAddCharset.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnAddCharset.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnAddCharset.DisabledColorB = System.Drawing.Color.Gray
        Me.btnAddCharset.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnAddCharset.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnAddCharset.ForeColor = System.Drawing.Color.White
        Me.btnAddCharset.HoverBorderColor = System.Drawing.Color.Black
        Me.btnAddCharset.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddCharset.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddCharset.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnAddCharset.Image = Nothing
        Me.btnAddCharset.IsDefault = true
        Me.btnAddCharset.Location = New System.Drawing.Point(27, 275)
        Me.btnAddCharset.Name = "btnAddCharset"
        Me.btnAddCharset.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddCharset.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddCharset.RadioButtonGroup = Nothing
        Me.btnAddCharset.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnAddCharset.Size = New System.Drawing.Size(100, 35)
        Me.btnAddCharset.TabIndex = 10026
        Me.btnAddCharset.Text = "Add New"
        Me.btnAddCharset.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnAddCharset, "Add New System Font")
        '
        'btnDeleteCharset
        '
        Me.btnDeleteCharset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btnDeleteCharset.BackImage = Nothing
        Me.btnDeleteCharset.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnDeleteCharset.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnDeleteCharset.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteCharset.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnDeleteCharset.CheckedImage = Nothing
        Me.btnDeleteCharset.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteCharset.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnDeleteCharset.ClickedColorB = System.Drawing.Color.Gray
        Me.btnDeleteCharset.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnDeleteCharset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDeleteCharset.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDeleteCharset.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnDeleteCharset.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnDeleteCharset.DisabledColorB = System.Drawing.Color.Gray
        Me.btnDeleteCharset.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnDeleteCharset.Enabled = false
        Me.btnDeleteCharset.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold)
        Me.btnDeleteCharset.ForeColor = System.Drawing.Color.White
        Me.btnDeleteCharset.HoverBorderColor = System.Drawing.Color.Black
        Me.btnDeleteCharset.HoverColorA = System.Drawing.Color.Maroon
        Me.btnDeleteCharset.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteCharset.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnDeleteCharset.Image = Nothing
        Me.btnDeleteCharset.Location = New System.Drawing.Point(299, 275)
        Me.btnDeleteCharset.Name = "btnDeleteCharset"
        Me.btnDeleteCharset.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteCharset.NormalColorB = System.Drawing.Color.Maroon
        Me.btnDeleteCharset.RadioButtonGroup = Nothing
        Me.btnDeleteCharset.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnDeleteCharset.Size = New System.Drawing.Size(100, 35)
        Me.btnDeleteCharset.TabIndex = 10027
        Me.btnDeleteCharset.Text = "Delete"
        Me.btnDeleteCharset.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnDeleteCharset, "Delete Selected System Font")
        '
        'btnSaveCharset
        '
        Me.btnSaveCharset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btnSaveCharset.BackImage = Nothing
        Me.btnSaveCharset.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnSaveCharset.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnSaveCharset.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnSaveCharset.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnSaveCharset.CheckedImage = Nothing
        Me.btnSaveCharset.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnSaveCharset.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnSaveCharset.ClickedColorB = System.Drawing.Color.Gray
        Me.btnSaveCharset.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnSaveCharset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveCharset.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSaveCharset.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnSaveCharset.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnSaveCharset.DisabledColorB = System.Drawing.Color.Gray
        Me.btnSaveCharset.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnSaveCharset.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnSaveCharset.ForeColor = System.Drawing.Color.White
        Me.btnSaveCharset.HoverBorderColor = System.Drawing.Color.Black
        Me.btnSaveCharset.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnSaveCharset.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnSaveCharset.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnSaveCharset.Image = Nothing
        Me.btnSaveCharset.IsDefault = true
        Me.btnSaveCharset.Location = New System.Drawing.Point(160, 275)
        Me.btnSaveCharset.Name = "btnSaveCharset"
        Me.btnSaveCharset.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnSaveCharset.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnSaveCharset.RadioButtonGroup = Nothing
        Me.btnSaveCharset.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnSaveCharset.Size = New System.Drawing.Size(100, 35)
        Me.btnSaveCharset.TabIndex = 10027
        Me.btnSaveCharset.Text = "Save"
        Me.btnSaveCharset.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnSaveCharset, "Save System Font Details")
        '
        'btnDeleteSubType
        '
        Me.btnDeleteSubType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnDeleteSubType.BackImage = Nothing
        Me.btnDeleteSubType.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnDeleteSubType.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnDeleteSubType.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteSubType.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnDeleteSubType.CheckedImage = Nothing
        Me.btnDeleteSubType.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteSubType.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnDeleteSubType.ClickedColorB = System.Drawing.Color.Gray
        Me.btnDeleteSubType.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnDeleteSubType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDeleteSubType.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDeleteSubType.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnDeleteSubType.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnDeleteSubType.DisabledColorB = System.Drawing.Color.Gray
        Me.btnDeleteSubType.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnDeleteSubType.Enabled = false
        Me.btnDeleteSubType.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold)
        Me.btnDeleteSubType.ForeColor = System.Drawing.Color.White
        Me.btnDeleteSubType.HoverBorderColor = System.Drawing.Color.Black
        Me.btnDeleteSubType.HoverColorA = System.Drawing.Color.Maroon
        Me.btnDeleteSubType.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteSubType.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnDeleteSubType.Image = Nothing
        Me.btnDeleteSubType.Location = New System.Drawing.Point(290, 319)
        Me.btnDeleteSubType.Name = "btnDeleteSubType"
        Me.btnDeleteSubType.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteSubType.NormalColorB = System.Drawing.Color.Maroon
        Me.btnDeleteSubType.RadioButtonGroup = Nothing
        Me.btnDeleteSubType.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnDeleteSubType.Size = New System.Drawing.Size(100, 25)
        Me.btnDeleteSubType.TabIndex = 10021
        Me.btnDeleteSubType.Text = "Delete"
        Me.btnDeleteSubType.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnDeleteSubType, "Delete Selected Sub Type")
        '
        'btnAddSubType
        '
        Me.btnAddSubType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAddSubType.BackImage = Nothing
        Me.btnAddSubType.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnAddSubType.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnAddSubType.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnAddSubType.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnAddSubType.CheckedImage = Nothing
        Me.btnAddSubType.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSubType.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnAddSubType.ClickedColorB = System.Drawing.Color.Gray
        Me.btnAddSubType.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnAddSubType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddSubType.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAddSubType.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnAddSubType.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnAddSubType.DisabledColorB = System.Drawing.Color.Gray
        Me.btnAddSubType.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnAddSubType.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnAddSubType.ForeColor = System.Drawing.Color.White
        Me.btnAddSubType.HoverBorderColor = System.Drawing.Color.Black
        Me.btnAddSubType.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSubType.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSubType.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnAddSubType.Image = Nothing
        Me.btnAddSubType.IsDefault = true
        Me.btnAddSubType.Location = New System.Drawing.Point(10, 319)
        Me.btnAddSubType.Name = "btnAddSubType"
        Me.btnAddSubType.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSubType.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSubType.RadioButtonGroup = Nothing
        Me.btnAddSubType.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnAddSubType.Size = New System.Drawing.Size(100, 25)
        Me.btnAddSubType.TabIndex = 10020
        Me.btnAddSubType.Text = "Add New"
        Me.btnAddSubType.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnAddSubType, "Add New Sub Type")
        '
        'btnEditSubType
        '
        Me.btnEditSubType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnEditSubType.BackImage = Nothing
        Me.btnEditSubType.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnEditSubType.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditSubType.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditSubType.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnEditSubType.CheckedImage = Nothing
        Me.btnEditSubType.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnEditSubType.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnEditSubType.ClickedColorB = System.Drawing.Color.Gray
        Me.btnEditSubType.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnEditSubType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditSubType.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnEditSubType.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnEditSubType.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnEditSubType.DisabledColorB = System.Drawing.Color.Gray
        Me.btnEditSubType.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnEditSubType.Enabled = false
        Me.btnEditSubType.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnEditSubType.ForeColor = System.Drawing.Color.White
        Me.btnEditSubType.HoverBorderColor = System.Drawing.Color.Black
        Me.btnEditSubType.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditSubType.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditSubType.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnEditSubType.Image = Nothing
        Me.btnEditSubType.IsDefault = true
        Me.btnEditSubType.Location = New System.Drawing.Point(150, 319)
        Me.btnEditSubType.Name = "btnEditSubType"
        Me.btnEditSubType.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditSubType.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditSubType.RadioButtonGroup = Nothing
        Me.btnEditSubType.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnEditSubType.Size = New System.Drawing.Size(100, 25)
        Me.btnEditSubType.TabIndex = 10024
        Me.btnEditSubType.Text = "Edit"
        Me.btnEditSubType.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnEditSubType, "Edit Selected Sub Type")
        '
        'btnEditSystem
        '
        Me.btnEditSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnEditSystem.BackImage = Nothing
        Me.btnEditSystem.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnEditSystem.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditSystem.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditSystem.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnEditSystem.CheckedImage = Nothing
        Me.btnEditSystem.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnEditSystem.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnEditSystem.ClickedColorB = System.Drawing.Color.Gray
        Me.btnEditSystem.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnEditSystem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditSystem.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnEditSystem.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnEditSystem.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnEditSystem.DisabledColorB = System.Drawing.Color.Gray
        Me.btnEditSystem.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnEditSystem.Enabled = false
        Me.btnEditSystem.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnEditSystem.ForeColor = System.Drawing.Color.White
        Me.btnEditSystem.HoverBorderColor = System.Drawing.Color.Black
        Me.btnEditSystem.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditSystem.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditSystem.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnEditSystem.Image = Nothing
        Me.btnEditSystem.IsDefault = true
        Me.btnEditSystem.Location = New System.Drawing.Point(150, 319)
        Me.btnEditSystem.Name = "btnEditSystem"
        Me.btnEditSystem.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditSystem.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditSystem.RadioButtonGroup = Nothing
        Me.btnEditSystem.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnEditSystem.Size = New System.Drawing.Size(100, 25)
        Me.btnEditSystem.TabIndex = 10025
        Me.btnEditSystem.Text = "Edit"
        Me.btnEditSystem.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnEditSystem, "Edit Selected System")
        '
        'btnAddSystem
        '
        Me.btnAddSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAddSystem.BackImage = Nothing
        Me.btnAddSystem.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnAddSystem.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnAddSystem.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnAddSystem.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnAddSystem.CheckedImage = Nothing
        Me.btnAddSystem.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSystem.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnAddSystem.ClickedColorB = System.Drawing.Color.Gray
        Me.btnAddSystem.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnAddSystem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddSystem.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAddSystem.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnAddSystem.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnAddSystem.DisabledColorB = System.Drawing.Color.Gray
        Me.btnAddSystem.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnAddSystem.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnAddSystem.ForeColor = System.Drawing.Color.White
        Me.btnAddSystem.HoverBorderColor = System.Drawing.Color.Black
        Me.btnAddSystem.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSystem.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSystem.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnAddSystem.Image = Nothing
        Me.btnAddSystem.IsDefault = true
        Me.btnAddSystem.Location = New System.Drawing.Point(10, 319)
        Me.btnAddSystem.Name = "btnAddSystem"
        Me.btnAddSystem.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSystem.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnAddSystem.RadioButtonGroup = Nothing
        Me.btnAddSystem.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnAddSystem.Size = New System.Drawing.Size(100, 25)
        Me.btnAddSystem.TabIndex = 10022
        Me.btnAddSystem.Text = "Add New"
        Me.btnAddSystem.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnAddSystem, "Add New System")
        '
        'btnDeleteSystem
        '
        Me.btnDeleteSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnDeleteSystem.BackImage = Nothing
        Me.btnDeleteSystem.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnDeleteSystem.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnDeleteSystem.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteSystem.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnDeleteSystem.CheckedImage = Nothing
        Me.btnDeleteSystem.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteSystem.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnDeleteSystem.ClickedColorB = System.Drawing.Color.Gray
        Me.btnDeleteSystem.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnDeleteSystem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDeleteSystem.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDeleteSystem.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnDeleteSystem.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnDeleteSystem.DisabledColorB = System.Drawing.Color.Gray
        Me.btnDeleteSystem.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnDeleteSystem.Enabled = false
        Me.btnDeleteSystem.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold)
        Me.btnDeleteSystem.ForeColor = System.Drawing.Color.White
        Me.btnDeleteSystem.HoverBorderColor = System.Drawing.Color.Black
        Me.btnDeleteSystem.HoverColorA = System.Drawing.Color.Maroon
        Me.btnDeleteSystem.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteSystem.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnDeleteSystem.Image = Nothing
        Me.btnDeleteSystem.Location = New System.Drawing.Point(290, 319)
        Me.btnDeleteSystem.Name = "btnDeleteSystem"
        Me.btnDeleteSystem.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnDeleteSystem.NormalColorB = System.Drawing.Color.Maroon
        Me.btnDeleteSystem.RadioButtonGroup = Nothing
        Me.btnDeleteSystem.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnDeleteSystem.Size = New System.Drawing.Size(100, 25)
        Me.btnDeleteSystem.TabIndex = 10023
        Me.btnDeleteSystem.Text = "Delete"
        Me.btnDeleteSystem.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnDeleteSystem, "Delete Selected System")
        '
        'btnClose
        '
        Me.btnClose.BackImage = Nothing
        Me.btnClose.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnClose.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnClose.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnClose.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnClose.CheckedImage = Nothing
        Me.btnClose.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnClose.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnClose.ClickedColorB = System.Drawing.Color.Gray
        Me.btnClose.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnClose.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnClose.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnClose.DisabledColorB = System.Drawing.Color.Gray
        Me.btnClose.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.HoverBorderColor = System.Drawing.Color.Black
        Me.btnClose.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnClose.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnClose.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnClose.Image = Nothing
        Me.btnClose.IsDefault = true
        Me.btnClose.Location = New System.Drawing.Point(204, 349)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnClose.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnClose.RadioButtonGroup = Nothing
        Me.btnClose.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnClose.Size = New System.Drawing.Size(100, 35)
        Me.btnClose.TabIndex = 10029
        Me.btnClose.Text = "&Close"
        Me.btnClose.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnClose, "Close System Fonts  Manager")
        '
        'txtCharsetEndMarker
        '
        Me.txtCharsetEndMarker.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtCharsetEndMarker.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtCharsetEndMarker.LabelForeColor = System.Drawing.Color.White
        Me.txtCharsetEndMarker.LabelText = "End Marker:"
        Me.txtCharsetEndMarker.Location = New System.Drawing.Point(244, 205)
        Me.txtCharsetEndMarker.Name = "txtCharsetEndMarker"
        Me.txtCharsetEndMarker.offset = 5
        Me.txtCharsetEndMarker.Size = New System.Drawing.Size(42, 20)
        Me.txtCharsetEndMarker.TabIndex = 18
        Me.txtCharsetEndMarker.Text = "255"
        Me.txtCharsetEndMarker.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCharsetEndMarker, "Specify character ID that indicates a 'Line End' (0-255)")
        '
        'txtCharsetHardspace
        '
        Me.txtCharsetHardspace.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtCharsetHardspace.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtCharsetHardspace.LabelForeColor = System.Drawing.Color.White
        Me.txtCharsetHardspace.LabelText = "Hard Space:"
        Me.txtCharsetHardspace.Location = New System.Drawing.Point(95, 205)
        Me.txtCharsetHardspace.Name = "txtCharsetHardspace"
        Me.txtCharsetHardspace.offset = 5
        Me.txtCharsetHardspace.Size = New System.Drawing.Size(42, 20)
        Me.txtCharsetHardspace.TabIndex = 16
        Me.txtCharsetHardspace.Text = "0"
        Me.txtCharsetHardspace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCharsetHardspace, "Specify character ID that indicates a 'Hard Space' (0-255)")
        '
        'txtCharsetHeight
        '
        Me.txtCharsetHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtCharsetHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCharsetHeight.ForeColor = System.Drawing.Color.White
        Me.txtCharsetHeight.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtCharsetHeight.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtCharsetHeight.LabelForeColor = System.Drawing.Color.Gray
        Me.txtCharsetHeight.LabelText = "Height:"
        Me.txtCharsetHeight.Location = New System.Drawing.Point(202, 125)
        Me.txtCharsetHeight.Name = "txtCharsetHeight"
        Me.txtCharsetHeight.offset = 5
        Me.txtCharsetHeight.ReadOnly = true
        Me.txtCharsetHeight.Size = New System.Drawing.Size(42, 20)
        Me.txtCharsetHeight.TabIndex = 10
        Me.txtCharsetHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCharsetHeight, "Specify the Character height")
        '
        'txtCharsetWidth
        '
        Me.txtCharsetWidth.BackColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtCharsetWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCharsetWidth.ForeColor = System.Drawing.Color.White
        Me.txtCharsetWidth.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtCharsetWidth.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtCharsetWidth.LabelForeColor = System.Drawing.Color.Gray
        Me.txtCharsetWidth.LabelText = "Width:"
        Me.txtCharsetWidth.Location = New System.Drawing.Point(95, 125)
        Me.txtCharsetWidth.Name = "txtCharsetWidth"
        Me.txtCharsetWidth.offset = 5
        Me.txtCharsetWidth.ReadOnly = true
        Me.txtCharsetWidth.Size = New System.Drawing.Size(42, 20)
        Me.txtCharsetWidth.TabIndex = 8
        Me.txtCharsetWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCharsetWidth, "Specify the width per character of this set."&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Value must be 8 or greater and a multiple of 8 at " &
        "well,"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"such as 8,16,24 etc.")
        '
        'txtCharsetName
        '
        Me.txtCharsetName.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtCharsetName.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtCharsetName.LabelForeColor = System.Drawing.Color.White
        Me.txtCharsetName.LabelText = "Name:"
        Me.txtCharsetName.Location = New System.Drawing.Point(95, 73)
        Me.txtCharsetName.Name = "txtCharsetName"
        Me.txtCharsetName.offset = 5
        Me.txtCharsetName.Size = New System.Drawing.Size(269, 20)
        Me.txtCharsetName.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCharsetName, "Specify the name of the character set")
        '
        'txtCharsetFontFile
        '
        Me.txtCharsetFontFile.ButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.txtCharsetFontFile.ButtonFlatAppearance = System.Windows.Forms.FlatStyle.Standard
        Me.txtCharsetFontFile.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtCharsetFontFile.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.txtCharsetFontFile.ButtonTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtCharsetFontFile.FileDialogTag = Nothing
        Me.txtCharsetFontFile.FileName = ""
        Me.txtCharsetFontFile.Filter = "Font Files (*.FNT)|*.FNT|All Files (*.*)|*.*"
        Me.txtCharsetFontFile.InitialDirectory = "C:\Users\Calnefen\Desktop"
        Me.txtCharsetFontFile.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtCharsetFontFile.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtCharsetFontFile.LabelForeColor = System.Drawing.Color.White
        Me.txtCharsetFontFile.LabelText = "Font File (.FNT)"
        Me.txtCharsetFontFile.Location = New System.Drawing.Point(95, 47)
        Me.txtCharsetFontFile.Name = "txtCharsetFontFile"
        Me.txtCharsetFontFile.offset = 5
        Me.txtCharsetFontFile.ReadOnlyChecked = false
        Me.txtCharsetFontFile.Size = New System.Drawing.Size(304, 20)
        Me.txtCharsetFontFile.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCharsetFontFile, "Select/Enter Font File Name")
        '
        'btnEditFntChars
        '
        Me.btnEditFntChars.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btnEditFntChars.BackImage = Nothing
        Me.btnEditFntChars.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnEditFntChars.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditFntChars.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditFntChars.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnEditFntChars.CheckedImage = Nothing
        Me.btnEditFntChars.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnEditFntChars.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnEditFntChars.ClickedColorB = System.Drawing.Color.Gray
        Me.btnEditFntChars.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnEditFntChars.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditFntChars.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnEditFntChars.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnEditFntChars.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.btnEditFntChars.DisabledColorB = System.Drawing.Color.Gray
        Me.btnEditFntChars.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnEditFntChars.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.btnEditFntChars.ForeColor = System.Drawing.Color.White
        Me.btnEditFntChars.HoverBorderColor = System.Drawing.Color.Black
        Me.btnEditFntChars.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditFntChars.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditFntChars.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnEditFntChars.Image = Nothing
        Me.btnEditFntChars.IsDefault = true
        Me.btnEditFntChars.Location = New System.Drawing.Point(160, 316)
        Me.btnEditFntChars.Name = "btnEditFntChars"
        Me.btnEditFntChars.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(96,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.btnEditFntChars.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50,Byte),Integer), CType(CType(50,Byte),Integer), CType(CType(196,Byte),Integer))
        Me.btnEditFntChars.RadioButtonGroup = Nothing
        Me.btnEditFntChars.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnEditFntChars.Size = New System.Drawing.Size(112, 35)
        Me.btnEditFntChars.TabIndex = 10069
        Me.btnEditFntChars.Text = "Edit Glyphs"
        Me.btnEditFntChars.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.ToolTip1.SetToolTip(Me.btnEditFntChars, "Edit Font Characters")
        '
        'pCharset
        '
        Me.pCharset.AutoScroll = true
        Me.pCharset.BackColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.pCharset.Controls.Add(Me.btnEditFntChars)
        Me.pCharset.Controls.Add(Me.txtNameSuf)
        Me.pCharset.Controls.Add(Me.txtShortNameSuf)
        Me.pCharset.Controls.Add(Me.lblCharSetID)
        Me.pCharset.Controls.Add(Me.txtCharSetID)
        Me.pCharset.Controls.Add(Me.lblCharSetDetails)
        Me.pCharset.Controls.Add(Me.btnAddCharset)
        Me.pCharset.Controls.Add(Me.btnDeleteCharset)
        Me.pCharset.Controls.Add(Me.btnSaveCharset)
        Me.pCharset.Controls.Add(Me.txtCharsetEndMarker)
        Me.pCharset.Controls.Add(Me.txtCharsetHardspace)
        Me.pCharset.Controls.Add(Me.lblCharsetSubType)
        Me.pCharset.Controls.Add(Me.lstCharsetSubType)
        Me.pCharset.Controls.Add(Me.lblCharsetSystem)
        Me.pCharset.Controls.Add(Me.lstCharsetSystem)
        Me.pCharset.Controls.Add(Me.txtCharsetHeight)
        Me.pCharset.Controls.Add(Me.txtCharsetWidth)
        Me.pCharset.Controls.Add(Me.txtCharsetShortName)
        Me.pCharset.Controls.Add(Me.txtCharsetName)
        Me.pCharset.Controls.Add(Me.txtCharsetFontFile)
        Me.pCharset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pCharset.Location = New System.Drawing.Point(3, 3)
        Me.pCharset.Name = "pCharset"
        Me.pCharset.Size = New System.Drawing.Size(447, 355)
        Me.pCharset.TabIndex = 10030
        '
        'txtNameSuf
        '
        Me.txtNameSuf.BackColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtNameSuf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNameSuf.ForeColor = System.Drawing.Color.White
        Me.txtNameSuf.Location = New System.Drawing.Point(368, 74)
        Me.txtNameSuf.Name = "txtNameSuf"
        Me.txtNameSuf.ReadOnly = true
        Me.txtNameSuf.Size = New System.Drawing.Size(55, 20)
        Me.txtNameSuf.TabIndex = 10060
        '
        'txtShortNameSuf
        '
        Me.txtShortNameSuf.BackColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtShortNameSuf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtShortNameSuf.ForeColor = System.Drawing.Color.White
        Me.txtShortNameSuf.Location = New System.Drawing.Point(309, 99)
        Me.txtShortNameSuf.Name = "txtShortNameSuf"
        Me.txtShortNameSuf.ReadOnly = true
        Me.txtShortNameSuf.Size = New System.Drawing.Size(55, 20)
        Me.txtShortNameSuf.TabIndex = 10059
        '
        'lblCharSetID
        '
        Me.lblCharSetID.BackColor = System.Drawing.Color.Transparent
        Me.lblCharSetID.ForeColor = System.Drawing.Color.Gray
        Me.lblCharSetID.Location = New System.Drawing.Point(24, 231)
        Me.lblCharSetID.Name = "lblCharSetID"
        Me.lblCharSetID.Size = New System.Drawing.Size(65, 23)
        Me.lblCharSetID.TabIndex = 10050
        Me.lblCharSetID.Text = "ID:"
        Me.lblCharSetID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCharSetID
        '
        Me.txtCharSetID.BackColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtCharSetID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCharSetID.ForeColor = System.Drawing.Color.White
        Me.txtCharSetID.Location = New System.Drawing.Point(95, 231)
        Me.txtCharSetID.Name = "txtCharSetID"
        Me.txtCharSetID.ReadOnly = true
        Me.txtCharSetID.Size = New System.Drawing.Size(34, 20)
        Me.txtCharSetID.TabIndex = 10049
        '
        'lblCharSetDetails
        '
        Me.lblCharSetDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblCharSetDetails.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.lblCharSetDetails.ForeColor = System.Drawing.Color.Cyan
        Me.lblCharSetDetails.Location = New System.Drawing.Point(3, 0)
        Me.lblCharSetDetails.Name = "lblCharSetDetails"
        Me.lblCharSetDetails.Size = New System.Drawing.Size(190, 35)
        Me.lblCharSetDetails.TabIndex = 10040
        Me.lblCharSetDetails.Text = "System Font Details"
        Me.lblCharSetDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCharsetSubType
        '
        Me.lblCharsetSubType.BackColor = System.Drawing.Color.Transparent
        Me.lblCharsetSubType.ForeColor = System.Drawing.Color.White
        Me.lblCharsetSubType.Location = New System.Drawing.Point(24, 176)
        Me.lblCharsetSubType.Name = "lblCharsetSubType"
        Me.lblCharsetSubType.Size = New System.Drawing.Size(65, 23)
        Me.lblCharsetSubType.TabIndex = 14
        Me.lblCharsetSubType.Text = "Sub Type:"
        Me.lblCharsetSubType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstCharsetSubType
        '
        Me.lstCharsetSubType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstCharsetSubType.FormattingEnabled = true
        Me.lstCharsetSubType.Location = New System.Drawing.Point(95, 178)
        Me.lstCharsetSubType.Name = "lstCharsetSubType"
        Me.lstCharsetSubType.Size = New System.Drawing.Size(328, 21)
        Me.lstCharsetSubType.Sorted = true
        Me.lstCharsetSubType.TabIndex = 13
        '
        'lblCharsetSystem
        '
        Me.lblCharsetSystem.BackColor = System.Drawing.Color.Transparent
        Me.lblCharsetSystem.ForeColor = System.Drawing.Color.White
        Me.lblCharsetSystem.Location = New System.Drawing.Point(43, 149)
        Me.lblCharsetSystem.Name = "lblCharsetSystem"
        Me.lblCharsetSystem.Size = New System.Drawing.Size(46, 23)
        Me.lblCharsetSystem.TabIndex = 12
        Me.lblCharsetSystem.Text = "System:"
        Me.lblCharsetSystem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstCharsetSystem
        '
        Me.lstCharsetSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstCharsetSystem.FormattingEnabled = true
        Me.lstCharsetSystem.Location = New System.Drawing.Point(95, 151)
        Me.lstCharsetSystem.Name = "lstCharsetSystem"
        Me.lstCharsetSystem.Size = New System.Drawing.Size(208, 21)
        Me.lstCharsetSystem.Sorted = true
        Me.lstCharsetSystem.TabIndex = 11
        '
        'txtCharsetShortName
        '
        Me.txtCharsetShortName.LabelBackColor = System.Drawing.Color.Transparent
        Me.txtCharsetShortName.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
        Me.txtCharsetShortName.LabelForeColor = System.Drawing.Color.White
        Me.txtCharsetShortName.LabelText = "Short Name:"
        Me.txtCharsetShortName.Location = New System.Drawing.Point(95, 99)
        Me.txtCharsetShortName.Name = "txtCharsetShortName"
        Me.txtCharsetShortName.offset = 5
        Me.txtCharsetShortName.Size = New System.Drawing.Size(208, 20)
        Me.txtCharsetShortName.TabIndex = 6
        '
        'pSystems
        '
        Me.pSystems.Controls.Add(Me.btnEditSystem)
        Me.pSystems.Controls.Add(Me.btnAddSystem)
        Me.pSystems.Controls.Add(Me.btnDeleteSystem)
        Me.pSystems.Controls.Add(Me.lstSystems)
        Me.pSystems.Controls.Add(Me.lblSystemsHeader)
        Me.pSystems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pSystems.Location = New System.Drawing.Point(3, 3)
        Me.pSystems.Margin = New System.Windows.Forms.Padding(0)
        Me.pSystems.Name = "pSystems"
        Me.pSystems.Size = New System.Drawing.Size(447, 355)
        Me.pSystems.TabIndex = 10031
        '
        'pCharSetsList
        '
        Me.pCharSetsList.Controls.Add(Me.treeCharsets)
        Me.pCharSetsList.Controls.Add(Me.btnClose)
        Me.pCharSetsList.Location = New System.Drawing.Point(12, 12)
        Me.pCharSetsList.Name = "pCharSetsList"
        Me.pCharSetsList.Size = New System.Drawing.Size(523, 391)
        Me.pCharSetsList.TabIndex = 10032
        '
        'pSubTypes
        '
        Me.pSubTypes.Controls.Add(Me.lstSubTypes)
        Me.pSubTypes.Controls.Add(Me.lblSubTypesHeader)
        Me.pSubTypes.Controls.Add(Me.btnDeleteSubType)
        Me.pSubTypes.Controls.Add(Me.btnAddSubType)
        Me.pSubTypes.Controls.Add(Me.btnEditSubType)
        Me.pSubTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pSubTypes.Location = New System.Drawing.Point(3, 3)
        Me.pSubTypes.Margin = New System.Windows.Forms.Padding(0)
        Me.pSubTypes.Name = "pSubTypes"
        Me.pSubTypes.Size = New System.Drawing.Size(447, 355)
        Me.pSubTypes.TabIndex = 10033
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.Details)
        Me.Tabs.Controls.Add(Me.SubTypes)
        Me.Tabs.Controls.Add(Me.Systems)
        Me.Tabs.Location = New System.Drawing.Point(541, 12)
        Me.Tabs.Margin = New System.Windows.Forms.Padding(0)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.Padding = New System.Drawing.Point(10, 5)
        Me.Tabs.SelectedIndex = 0
        Me.Tabs.Size = New System.Drawing.Size(461, 391)
        Me.Tabs.TabIndex = 10034
        '
        'Details
        '
        Me.Details.BackColor = System.Drawing.Color.Black
        Me.Details.Controls.Add(Me.pCharset)
        Me.Details.Location = New System.Drawing.Point(4, 26)
        Me.Details.Name = "Details"
        Me.Details.Padding = New System.Windows.Forms.Padding(3)
        Me.Details.Size = New System.Drawing.Size(453, 361)
        Me.Details.TabIndex = 0
        Me.Details.Text = "System Font Details"
        '
        'SubTypes
        '
        Me.SubTypes.BackColor = System.Drawing.Color.Black
        Me.SubTypes.Controls.Add(Me.pSubTypes)
        Me.SubTypes.Location = New System.Drawing.Point(4, 26)
        Me.SubTypes.Name = "SubTypes"
        Me.SubTypes.Padding = New System.Windows.Forms.Padding(3)
        Me.SubTypes.Size = New System.Drawing.Size(453, 361)
        Me.SubTypes.TabIndex = 1
        Me.SubTypes.Text = "Sub Types"
        '
        'Systems
        '
        Me.Systems.BackColor = System.Drawing.Color.Black
        Me.Systems.Controls.Add(Me.pSystems)
        Me.Systems.Location = New System.Drawing.Point(4, 26)
        Me.Systems.Name = "Systems"
        Me.Systems.Padding = New System.Windows.Forms.Padding(3)
        Me.Systems.Size = New System.Drawing.Size(453, 361)
        Me.Systems.TabIndex = 2
        Me.Systems.Text = "Systems"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'pPreview
        '
        Me.pPreview.AutoScroll = true
        Me.pPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.pPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pPreview.FontBackColor = System.Drawing.Color.Black
        Me.pPreview.FontFileName = ""
        Me.pPreview.FontForeColor = System.Drawing.Color.White
        Me.pPreview.Location = New System.Drawing.Point(15, 409)
        Me.pPreview.Name = "pPreview"
        Me.pPreview.ShowControlButtons = true
        Me.pPreview.ShowEncodingSelection = true
        Me.pPreview.Size = New System.Drawing.Size(987, 361)
        Me.pPreview.TabIndex = 10035
        '
        'CharSetsManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Navy
        Me.ClientSize = New System.Drawing.Size(1022, 782)
        Me.Controls.Add(Me.pPreview)
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.pCharSetsList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "CharSetsManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "System Font Manager"
        Me.pCharset.ResumeLayout(false)
        Me.pCharset.PerformLayout
        Me.pSystems.ResumeLayout(false)
        Me.pCharSetsList.ResumeLayout(false)
        Me.pSubTypes.ResumeLayout(false)
        Me.Tabs.ResumeLayout(false)
        Me.Details.ResumeLayout(false)
        Me.SubTypes.ResumeLayout(false)
        Me.Systems.ResumeLayout(false)
        CType(Me.ErrorProvider1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents treeCharsets As System.Windows.Forms.TreeView
    Friend WithEvents lstSubTypes As System.Windows.Forms.ListBox
    Friend WithEvents lstSystems As System.Windows.Forms.ListView
    Friend WithEvents lblSubTypesHeader As System.Windows.Forms.Label
    Friend WithEvents lblSystemsHeader As System.Windows.Forms.Label
    Friend WithEvents btnDeleteSubType As TorvoNor.SpecialButton
    Friend WithEvents btnAddSubType As TorvoNor.SpecialButton
    Friend WithEvents btnDeleteSystem As TorvoNor.SpecialButton
    Friend WithEvents btnAddSystem As TorvoNor.SpecialButton
    Friend WithEvents btnEditSubType As TorvoNor.SpecialButton
    Friend WithEvents btnEditSystem As TorvoNor.SpecialButton
    Friend WithEvents btnDeleteCharset As TorvoNor.SpecialButton
    Friend WithEvents btnAddCharset As TorvoNor.SpecialButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnClose As TorvoNor.SpecialButton
    Friend WithEvents pCharset As System.Windows.Forms.Panel
    Friend WithEvents txtCharsetFontFile As TorvoNor.InputFile
    Friend WithEvents btnSaveCharset As TorvoNor.SpecialButton
    Friend WithEvents txtCharsetEndMarker As TorvoNor.LabeledTextBox
    Friend WithEvents txtCharsetHardspace As TorvoNor.LabeledTextBox
    Friend WithEvents lblCharsetSubType As System.Windows.Forms.Label
    Friend WithEvents lstCharsetSubType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCharsetSystem As System.Windows.Forms.Label
    Friend WithEvents lstCharsetSystem As System.Windows.Forms.ComboBox
    Friend WithEvents txtCharsetHeight As TorvoNor.LabeledTextBox
    Friend WithEvents txtCharsetWidth As TorvoNor.LabeledTextBox
    Friend WithEvents txtCharsetShortName As TorvoNor.LabeledTextBox
    Friend WithEvents txtCharsetName As TorvoNor.LabeledTextBox
    Friend WithEvents pSystems As System.Windows.Forms.Panel
    Friend WithEvents lblCharSetDetails As System.Windows.Forms.Label
    Friend WithEvents pCharSetsList As System.Windows.Forms.Panel
    Friend WithEvents pSubTypes As System.Windows.Forms.Panel
    Friend WithEvents Tabs As System.Windows.Forms.TabControl
    Friend WithEvents Details As System.Windows.Forms.TabPage
    Friend WithEvents SubTypes As System.Windows.Forms.TabPage
    Friend WithEvents Systems As System.Windows.Forms.TabPage
    Friend WithEvents SystemName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblCharSetID As System.Windows.Forms.Label
    Friend WithEvents txtCharSetID As System.Windows.Forms.TextBox
    Friend WithEvents txtNameSuf As System.Windows.Forms.TextBox
    Friend WithEvents txtShortNameSuf As System.Windows.Forms.TextBox
    Friend WithEvents btnEditFntChars As TorvoNor.SpecialButton
    Friend WithEvents pPreview As ANSI_Editor.CharSetEditor
End Class
End Namespace
