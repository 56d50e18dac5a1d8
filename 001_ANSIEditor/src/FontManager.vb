Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport
Imports TorvoNor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FontManager
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's own cleanup run even when disposing the
        ' component container throws.
        Try
            ' disposing is True only for an explicit Dispose call; managed objects such as the
            ' container may be touched only then. components is Nothing if Dispose runs before
            ' InitializeComponent has created it.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposes every component built with Me.components as its container:
                ' AnsiFontBindingSource, ToolTip1 and cms_fnts. Child controls are not disposed
                ' here.
                components.Dispose()
            End If
        Finally
            ' The base Form disposes the controls in its Controls collection, which includes
            ' splitter and everything nested in it.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the controls, places those that InitializeComponentPart2 to Part5 leave without a
    ''' place, and runs the parts; Part5 adds the top controls and ends the layout.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Status = New System.Windows.Forms.StatusStrip()
        Me.lblX = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblY = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblBackColor = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblChars = New System.Windows.Forms.ToolStripStatusLabel()
        Me.splitter = New System.Windows.Forms.SplitContainer()
        Me.fnts = New System.Windows.Forms.ListBox()
        Me.pLetters = New System.Windows.Forms.Panel()
        Me.pchrs2 = New System.Windows.Forms.Panel()
        Me.c126 = New System.Windows.Forms.CheckBox()
        Me.c125 = New System.Windows.Forms.CheckBox()
        Me.c124 = New System.Windows.Forms.CheckBox()
        Me.c123 = New System.Windows.Forms.CheckBox()
        Me.c122 = New System.Windows.Forms.CheckBox()
        Me.c121 = New System.Windows.Forms.CheckBox()
        Me.c120 = New System.Windows.Forms.CheckBox()
        Me.c119 = New System.Windows.Forms.CheckBox()
        Me.c118 = New System.Windows.Forms.CheckBox()
        Me.c117 = New System.Windows.Forms.CheckBox()
        Me.c116 = New System.Windows.Forms.CheckBox()
        Me.c115 = New System.Windows.Forms.CheckBox()
        Me.c114 = New System.Windows.Forms.CheckBox()
        Me.c113 = New System.Windows.Forms.CheckBox()
        Me.c112 = New System.Windows.Forms.CheckBox()
        Me.c111 = New System.Windows.Forms.CheckBox()
        Me.c110 = New System.Windows.Forms.CheckBox()
        Me.c109 = New System.Windows.Forms.CheckBox()
        Me.c108 = New System.Windows.Forms.CheckBox()
        Me.c107 = New System.Windows.Forms.CheckBox()
        Me.c106 = New System.Windows.Forms.CheckBox()
        Me.c105 = New System.Windows.Forms.CheckBox()
        Me.c104 = New System.Windows.Forms.CheckBox()
        Me.c103 = New System.Windows.Forms.CheckBox()
        Me.c102 = New System.Windows.Forms.CheckBox()
        Me.c101 = New System.Windows.Forms.CheckBox()
        Me.c100 = New System.Windows.Forms.CheckBox()
        Me.c99 = New System.Windows.Forms.CheckBox()
        Me.c98 = New System.Windows.Forms.CheckBox()
        Me.c97 = New System.Windows.Forms.CheckBox()
        Me.c96 = New System.Windows.Forms.CheckBox()
        Me.c95 = New System.Windows.Forms.CheckBox()
        Me.c94 = New System.Windows.Forms.CheckBox()
        Me.c93 = New System.Windows.Forms.CheckBox()
        Me.c92 = New System.Windows.Forms.CheckBox()
        Me.c91 = New System.Windows.Forms.CheckBox()
        Me.c90 = New System.Windows.Forms.CheckBox()
        Me.c89 = New System.Windows.Forms.CheckBox()
        Me.c88 = New System.Windows.Forms.CheckBox()
        Me.c87 = New System.Windows.Forms.CheckBox()
        Me.c86 = New System.Windows.Forms.CheckBox()
        Me.c85 = New System.Windows.Forms.CheckBox()
        Me.c84 = New System.Windows.Forms.CheckBox()
        Me.c81 = New System.Windows.Forms.CheckBox()
        Me.c83 = New System.Windows.Forms.CheckBox()
        Me.c82 = New System.Windows.Forms.CheckBox()
        Me.c80 = New System.Windows.Forms.CheckBox()
        Me.pchrs1 = New System.Windows.Forms.Panel()
        Me.c79 = New System.Windows.Forms.CheckBox()
        Me.c78 = New System.Windows.Forms.CheckBox()
        Me.c77 = New System.Windows.Forms.CheckBox()
        Me.c76 = New System.Windows.Forms.CheckBox()
        Me.c75 = New System.Windows.Forms.CheckBox()
        Me.c74 = New System.Windows.Forms.CheckBox()
        Me.c73 = New System.Windows.Forms.CheckBox()
        Me.c72 = New System.Windows.Forms.CheckBox()
        Me.c71 = New System.Windows.Forms.CheckBox()
        Me.c70 = New System.Windows.Forms.CheckBox()
        Me.c69 = New System.Windows.Forms.CheckBox()
        Me.c68 = New System.Windows.Forms.CheckBox()
        Me.c67 = New System.Windows.Forms.CheckBox()
        Me.c66 = New System.Windows.Forms.CheckBox()
        Me.c65 = New System.Windows.Forms.CheckBox()
        Me.c64 = New System.Windows.Forms.CheckBox()
        Me.c63 = New System.Windows.Forms.CheckBox()
        Me.c62 = New System.Windows.Forms.CheckBox()
        Me.c61 = New System.Windows.Forms.CheckBox()
        Me.c60 = New System.Windows.Forms.CheckBox()
        Me.c59 = New System.Windows.Forms.CheckBox()
        Me.c58 = New System.Windows.Forms.CheckBox()
        Me.c57 = New System.Windows.Forms.CheckBox()
        Me.c56 = New System.Windows.Forms.CheckBox()
        Me.c55 = New System.Windows.Forms.CheckBox()
        Me.c54 = New System.Windows.Forms.CheckBox()
        Me.c53 = New System.Windows.Forms.CheckBox()
        Me.c52 = New System.Windows.Forms.CheckBox()
        Me.c51 = New System.Windows.Forms.CheckBox()
        Me.c50 = New System.Windows.Forms.CheckBox()
        Me.c49 = New System.Windows.Forms.CheckBox()
        Me.c48 = New System.Windows.Forms.CheckBox()
        Me.c47 = New System.Windows.Forms.CheckBox()
        Me.c46 = New System.Windows.Forms.CheckBox()
        Me.c45 = New System.Windows.Forms.CheckBox()
        Me.c44 = New System.Windows.Forms.CheckBox()
        Me.c43 = New System.Windows.Forms.CheckBox()
        Me.c42 = New System.Windows.Forms.CheckBox()
        Me.c41 = New System.Windows.Forms.CheckBox()
        Me.c40 = New System.Windows.Forms.CheckBox()
        Me.c39 = New System.Windows.Forms.CheckBox()
        Me.c38 = New System.Windows.Forms.CheckBox()
        Me.c37 = New System.Windows.Forms.CheckBox()
        Me.c34 = New System.Windows.Forms.CheckBox()
        Me.c36 = New System.Windows.Forms.CheckBox()
        Me.c35 = New System.Windows.Forms.CheckBox()
        Me.c33 = New System.Windows.Forms.CheckBox()
        Me.topMenu = New System.Windows.Forms.ToolStrip()
        Me.mnuFiles = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuLoadFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportTDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEdit = New TorvoNor.SpecialButton()
        Me.mnuNewFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancelEdit = New TorvoNor.SpecialButton()
        Me.mnuEditFont = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuCopyChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFontProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnsiFontBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.pEdit = New System.Windows.Forms.Panel()
        Me.pcl = New ANSI_Editor.FontManager.MyColorPanel()
        Me.pcs = New ANSI_Editor.FontManager.MyColorPanel()
        Me.lblCharSets = New System.Windows.Forms.Label()
        Me.pChars = New System.Windows.Forms.Panel()
        Me.imgF12 = New System.Windows.Forms.PictureBox()
        Me.imgF11 = New System.Windows.Forms.PictureBox()
        Me.imgF10 = New System.Windows.Forms.PictureBox()
        Me.imgF9 = New System.Windows.Forms.PictureBox()
        Me.imgF8 = New System.Windows.Forms.PictureBox()
        Me.imgF7 = New System.Windows.Forms.PictureBox()
        Me.imgF6 = New System.Windows.Forms.PictureBox()
        Me.imgF5 = New System.Windows.Forms.PictureBox()
        Me.imgF4 = New System.Windows.Forms.PictureBox()
        Me.imgF3 = New System.Windows.Forms.PictureBox()
        Me.imgF2 = New System.Windows.Forms.PictureBox()
        Me.imgF1 = New System.Windows.Forms.PictureBox()
        Me.lblF12 = New System.Windows.Forms.Label()
        Me.lblF11 = New System.Windows.Forms.Label()
        Me.lblF10 = New System.Windows.Forms.Label()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.lblF8 = New System.Windows.Forms.Label()
        Me.lblF7 = New System.Windows.Forms.Label()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.lblF4 = New System.Windows.Forms.Label()
        Me.lblF3 = New System.Windows.Forms.Label()
        Me.lblF2 = New System.Windows.Forms.Label()
        Me.lblF1 = New System.Windows.Forms.Label()
        Me.pCharsets = New System.Windows.Forms.Panel()
        Me.rCS9 = New System.Windows.Forms.RadioButton()
        Me.rCS8 = New System.Windows.Forms.RadioButton()
        Me.rCS7 = New System.Windows.Forms.RadioButton()
        Me.rCS6 = New System.Windows.Forms.RadioButton()
        Me.rCS5 = New System.Windows.Forms.RadioButton()
        Me.rCS4 = New System.Windows.Forms.RadioButton()
        Me.rCS3 = New System.Windows.Forms.RadioButton()
        Me.rCS2 = New System.Windows.Forms.RadioButton()
        Me.rCS1 = New System.Windows.Forms.RadioButton()
        Me.rCS0 = New System.Windows.Forms.RadioButton()
        Me.piclblcolselectcolorsbanner = New System.Windows.Forms.PictureBox()
        Me.lblFC2 = New System.Windows.Forms.Label()
        Me.lblBack2 = New System.Windows.Forms.Label()
        Me.pFC = New System.Windows.Forms.Panel()
        Me.rFC15 = New TorvoNor.SpecialButton()
        Me.rFC14 = New TorvoNor.SpecialButton()
        Me.rFC13 = New TorvoNor.SpecialButton()
        Me.rFC12 = New TorvoNor.SpecialButton()
        Me.rFC11 = New TorvoNor.SpecialButton()
        Me.rFC10 = New TorvoNor.SpecialButton()
        Me.rFC9 = New TorvoNor.SpecialButton()
        Me.rFC8 = New TorvoNor.SpecialButton()
        Me.rFC7 = New TorvoNor.SpecialButton()
        Me.rFC6 = New TorvoNor.SpecialButton()
        Me.rFC5 = New TorvoNor.SpecialButton()
        Me.rFC4 = New TorvoNor.SpecialButton()
        Me.rFC3 = New TorvoNor.SpecialButton()
        Me.rFC2 = New TorvoNor.SpecialButton()
        Me.rFC1 = New TorvoNor.SpecialButton()
        Me.rFC0 = New TorvoNor.SpecialButton()
        Me.pBC = New System.Windows.Forms.Panel()
        Me.rBC7 = New TorvoNor.SpecialButton()
        Me.rBC6 = New TorvoNor.SpecialButton()
        Me.rBC5 = New TorvoNor.SpecialButton()
        Me.rBC4 = New TorvoNor.SpecialButton()
        Me.rBC3 = New TorvoNor.SpecialButton()
        Me.rBC2 = New TorvoNor.SpecialButton()
        Me.rBC1 = New TorvoNor.SpecialButton()
        Me.rBC0 = New TorvoNor.SpecialButton()
        Me.lblEditChar = New System.Windows.Forms.Label()
        Me.btnAddRow = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAddColumn = New System.Windows.Forms.Button()
        Me.btnCopyCharacter = New TorvoNor.SpecialButton()
        Me.btnDeleteCharacter = New TorvoNor.SpecialButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pPreview = New System.Windows.Forms.Panel()
        Me.preview = New System.Windows.Forms.PictureBox()
        Me.btnSaveCharacter = New TorvoNor.SpecialButton()
        Me.mnuSaveChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.lblFClbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblForeColor = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblBClbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblMouseX = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblMouseY = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblIns = New System.Windows.Forms.ToolStripStatusLabel()
        Me.oFade = New TorvoNor.FadingLabelPanelItem()
        Me.btnRemoveRow = New System.Windows.Forms.Button()
        Me.btnRemoveColumn = New System.Windows.Forms.Button()
        Me.btnDebugResaveFont = New TorvoNor.SpecialButton()
        Me.lblCanvasWidth = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCanvasHeight = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cms_fnts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_fnts_properties = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fnts_delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fnts_SaveFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fnts_Refresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fonts_edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fnts_use = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSHSPC2 = New System.Windows.Forms.Label()
        Me.lblSHSPC1 = New System.Windows.Forms.Label()
        Me.chkShowHardSpaces = New System.Windows.Forms.CheckBox()
        Me.fadeLbl = New TorvoNor.FadingLabelPanel()
        Me.cms_font_savepreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_font_exporttdf = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportTDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.cms_font_dupefont = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_font_remapcols = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUseThisFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFontRefreshPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditThisFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFontRemapColors = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFontDuplicate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSavePreviewImg = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog3 = New System.Windows.Forms.SaveFileDialog()
        Me.splitter.Panel1.SuspendLayout()
        Me.splitter.Panel2.SuspendLayout()
        CType(Me.splitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitter.SuspendLayout()
        Me.cms_fnts.SuspendLayout()
        CType(Me.AnsiFontBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pPreview.SuspendLayout()
        CType(Me.preview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pEdit.SuspendLayout()
        Me.pcl.SuspendLayout()
        CType(Me.piclblcolselectcolorsbanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFC.SuspendLayout()
        Me.pBC.SuspendLayout()
        Me.pcs.SuspendLayout()
        Me.pChars.SuspendLayout()
        Me.pCharsets.SuspendLayout()
        Me.pLetters.SuspendLayout()
        Me.pchrs2.SuspendLayout()
        Me.pchrs1.SuspendLayout()
        Me.topMenu.SuspendLayout()
        Me.Status.SuspendLayout()
        Me.SuspendLayout()
        '
        'splitter: the font list left; the letters, the preview and the edit panel right
        '
        Me.splitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitter.Name = "splitter"
        Me.splitter.Panel1.Controls.Add(Me.fnts)
        Me.splitter.Panel1.Padding = New System.Windows.Forms.Padding(0, 25, 0, 0)
        Me.splitter.Panel2.Controls.Add(Me.pEdit)
        Me.splitter.Panel2.Controls.Add(Me.pPreview)
        Me.splitter.Panel2.Controls.Add(Me.pLetters)
        Me.splitter.Panel2.Padding = New System.Windows.Forms.Padding(0, 25, 0, 0)
        Me.splitter.Size = New System.Drawing.Size(934, 539)
        Me.splitter.SplitterDistance = 139
        '
        'fnts
        '
        Me.AnsiFontBindingSource.DataSource = GetType(AnsiFont)
        Me.fnts.ContextMenuStrip = Me.cms_fnts
        Me.fnts.DataSource = Me.AnsiFontBindingSource
        Me.fnts.DisplayMember = "Name"
        Me.fnts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fnts.Name = "fnts"
        '
        'cms_fnts
        '
        Me.cms_fnts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_fnts_use, Me.cms_fonts_edit, Me.cms_fnts_properties, Me.cms_fnts_Refresh, Me.cms_font_savepreview, Me.cms_fnts_SaveFont, Me.cms_font_exporttdf, Me.cms_font_dupefont, Me.cms_font_remapcols, Me.cms_fnts_delete})
        Me.cms_fnts.Name = "cms_fnts"
        Me.cms_fnts_use.Name = "cms_fnts_use"
        Me.cms_fnts_use.Text = "Use this Font"
        Me.cms_fonts_edit.Name = "cms_fonts_edit"
        Me.cms_fonts_edit.Text = "Edit this Font"
        Me.cms_fnts_properties.Name = "cms_fnts_properties"
        Me.cms_fnts_properties.Text = "Properties"
        Me.cms_fnts_Refresh.Name = "cms_fnts_Refresh"
        Me.cms_fnts_Refresh.Text = "Refresh Preview"
        Me.cms_font_savepreview.Name = "cms_font_savepreview"
        Me.cms_font_savepreview.Text = "Save Preview Image"
        Me.cms_fnts_SaveFont.Name = "cms_fnts_SaveFont"
        Me.cms_fnts_SaveFont.Text = "Save Font"
        Me.cms_font_exporttdf.Name = "cms_font_exporttdf"
        Me.cms_font_exporttdf.Text = "Export as TDF"
        Me.cms_font_dupefont.Name = "cms_font_dupefont"
        Me.cms_font_dupefont.Text = "Duplicate Font"
        Me.cms_font_remapcols.Name = "cms_font_remapcols"
        Me.cms_font_remapcols.Text = "Remap Colors"
        Me.cms_fnts_delete.Name = "cms_fnts_delete"
        Me.cms_fnts_delete.Text = "Delete Font"
        '
        'pPreview
        '
        Me.pPreview.AutoScroll = True
        Me.pPreview.Controls.Add(Me.preview)
        Me.pPreview.Name = "pPreview"
        Me.preview.Location = New System.Drawing.Point(0, 0)
        Me.preview.Name = "preview"
        Me.preview.Size = New System.Drawing.Size(640, 500)
        '
        'pEdit: the colour panel left, the character set panel right, the canvas between them
        '
        Me.pEdit.Controls.Add(Me.pcs)
        Me.pEdit.Controls.Add(Me.pcl)
        Me.pEdit.Controls.Add(Me.lblEditChar)
        Me.pEdit.Controls.Add(Me.fadeLbl)
        Me.pEdit.Controls.Add(Me.btnAddRow)
        Me.pEdit.Controls.Add(Me.btnRemoveRow)
        Me.pEdit.Controls.Add(Me.btnAddColumn)
        Me.pEdit.Controls.Add(Me.btnRemoveColumn)
        Me.pEdit.Controls.Add(Me.btnCopyCharacter)
        Me.pEdit.Controls.Add(Me.btnDeleteCharacter)
        Me.pEdit.Controls.Add(Me.btnSaveCharacter)
        Me.pEdit.Controls.Add(Me.btnDebugResaveFont)
        Me.pEdit.Name = "pEdit"
        Me.pEdit.Size = New System.Drawing.Size(596, 444)
        Me.pEdit.Visible = False
        Me.lblEditChar.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblEditChar.Location = New System.Drawing.Point(70, 5)
        Me.lblEditChar.Name = "lblEditChar"
        Me.lblEditChar.Size = New System.Drawing.Size(30, 30)
        Me.lblEditChar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.fadeLbl.Location = New System.Drawing.Point(100, 40)
        Me.fadeLbl.Name = "fadeLbl"
        Me.fadeLbl.Size = New System.Drawing.Size(350, 25)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(23, 23)
        Me.btnAddRow.Text = "+"
        Me.btnRemoveRow.Name = "btnRemoveRow"
        Me.btnRemoveRow.Size = New System.Drawing.Size(23, 23)
        Me.btnRemoveRow.Text = "-"
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(23, 23)
        Me.btnAddColumn.Text = "+"
        Me.btnRemoveColumn.Name = "btnRemoveColumn"
        Me.btnRemoveColumn.Size = New System.Drawing.Size(23, 23)
        Me.btnRemoveColumn.Text = "-"
        Me.btnCopyCharacter.Location = New System.Drawing.Point(135, 400)
        Me.btnCopyCharacter.Name = "btnCopyCharacter"
        Me.btnCopyCharacter.Size = New System.Drawing.Size(65, 30)
        Me.btnCopyCharacter.Text = "&Copy"
        Me.btnCopyCharacter.Visible = False
        Me.btnDeleteCharacter.Location = New System.Drawing.Point(205, 400)
        Me.btnDeleteCharacter.Name = "btnDeleteCharacter"
        Me.btnDeleteCharacter.Size = New System.Drawing.Size(65, 30)
        Me.btnDeleteCharacter.Text = "&Delete"
        Me.btnDeleteCharacter.Visible = False
        Me.btnSaveCharacter.Location = New System.Drawing.Point(275, 400)
        Me.btnSaveCharacter.Name = "btnSaveCharacter"
        Me.btnSaveCharacter.Size = New System.Drawing.Size(65, 30)
        Me.btnSaveCharacter.Text = "&Save"
        Me.btnSaveCharacter.Visible = False
        Me.btnDebugResaveFont.Location = New System.Drawing.Point(400, 400)
        Me.btnDebugResaveFont.Name = "btnDebugResaveFont"
        Me.btnDebugResaveFont.Size = New System.Drawing.Size(65, 30)
        Me.btnDebugResaveFont.Text = "Resave"
        Me.btnDebugResaveFont.Visible = False
        '
        'pcl: the back colours (pBC) in its left column, the fore colours (pFC) in its right one
        '
        Me.pcl.Controls.Add(Me.lblBack2)
        Me.pcl.Controls.Add(Me.lblFC2)
        Me.pcl.Controls.Add(Me.pBC)
        Me.pcl.Controls.Add(Me.pFC)
        Me.pcl.Controls.Add(Me.piclblcolselectcolorsbanner)
        Me.pcl.Dock = System.Windows.Forms.DockStyle.Left
        Me.pcl.Name = "pcl"
        Me.pcl.Size = New System.Drawing.Size(64, 444)
        Me.lblBack2.Location = New System.Drawing.Point(0, 0)
        Me.lblBack2.Name = "lblBack2"
        Me.lblBack2.Size = New System.Drawing.Size(30, 15)
        Me.lblBack2.Text = "BG"
        Me.lblFC2.Location = New System.Drawing.Point(30, 0)
        Me.lblFC2.Name = "lblFC2"
        Me.lblFC2.Size = New System.Drawing.Size(30, 15)
        Me.lblFC2.Text = "FG"
        Me.piclblcolselectcolorsbanner.Location = New System.Drawing.Point(0, 400)
        Me.piclblcolselectcolorsbanner.Name = "piclblcolselectcolorsbanner"
        Me.piclblcolselectcolorsbanner.Size = New System.Drawing.Size(64, 40)
        Me.pFC.Controls.AddRange(New System.Windows.Forms.Control() {Me.rFC15, Me.rFC14, Me.rFC13, Me.rFC12, Me.rFC11, Me.rFC10, Me.rFC9, Me.rFC8, Me.rFC7, Me.rFC6, Me.rFC5, Me.rFC4, Me.rFC3, Me.rFC2, Me.rFC1, Me.rFC0})
        Me.pFC.Location = New System.Drawing.Point(33, 17)
        Me.pFC.Name = "pFC"
        Me.pFC.Size = New System.Drawing.Size(26, 361)
        ' rFC11 to rFC15 below rFC10, each in the palette colour of its number
        Dim i As Integer = 11
        For Each b As SpecialButton In New SpecialButton() {Me.rFC11, Me.rFC12, Me.rFC13, Me.rFC14, Me.rFC15}
            b.ControlStyle = SpecialButton.eControlStyle.RadioButton
            b.RadioButtonGroup = Me.pFC
            b.NormalColorA = FntMgr.aColors(i) : b.NormalColorB = b.NormalColorA
            b.CheckedColorA = b.NormalColorA : b.CheckedColorB = b.NormalColorA
            b.HoverColorA = b.NormalColorA : b.HoverColorB = b.NormalColorA
            b.Location = New System.Drawing.Point(2, 251 + (i - 11) * 22)
            b.Name = "rFC" & i
            b.Size = New System.Drawing.Size(20, 20)
            b.Tag = CStr(i)
            i += 1
        Next
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

    ''' <summary>
    ''' Its DataSource is set to the AnsiFont type, so it starts as an empty list typed to AnsiFont.
    ''' fnts binds to it with DisplayMember "Name", so each list entry shows that font's Name
    ''' property.
    ''' </summary>
    Friend WithEvents AnsiFontBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' pEdit starts hidden. Its Copy, Delete, Save and Resave buttons also start hidden, so making
    ''' pEdit visible does not show them; each must be shown on its own.
    ''' </summary>
    Friend WithEvents pEdit As System.Windows.Forms.Panel
    ''' <summary>
    ''' pcl and pcs use MyColorPanel, which is nested inside FontManager, so the type name is
    ''' written through this class.
    ''' </summary>
    Friend WithEvents pcl As ANSI_Editor.FontManager.MyColorPanel
    ''' <summary>
    ''' pcs is a child of pEdit beside pcl. pcl is docked left, and pcs has no dock set in
    ''' InitializeComponent.
    ''' </summary>
    Friend WithEvents pcs As ANSI_Editor.FontManager.MyColorPanel
    Friend WithEvents lblCharSets As System.Windows.Forms.Label
    Friend WithEvents pChars As System.Windows.Forms.Panel
    ''' <summary>
    ''' The twelve picture boxes imgF1 to imgF12 pair by number with the labels lblF1 to lblF12
    ''' below.
    ''' </summary>
    Friend WithEvents imgF12 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF11 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF10 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF9 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF8 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgF1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblF12 As System.Windows.Forms.Label
    Friend WithEvents lblF11 As System.Windows.Forms.Label
    Friend WithEvents lblF10 As System.Windows.Forms.Label
    Friend WithEvents lblF9 As System.Windows.Forms.Label
    Friend WithEvents lblF8 As System.Windows.Forms.Label
    Friend WithEvents lblF7 As System.Windows.Forms.Label
    Friend WithEvents lblF6 As System.Windows.Forms.Label
    Friend WithEvents lblF5 As System.Windows.Forms.Label
    Friend WithEvents lblF4 As System.Windows.Forms.Label
    Friend WithEvents lblF3 As System.Windows.Forms.Label
    Friend WithEvents lblF2 As System.Windows.Forms.Label
    Friend WithEvents lblF1 As System.Windows.Forms.Label
    Friend WithEvents pCharsets As System.Windows.Forms.Panel
    ''' <summary>
    ''' The ten radio buttons run from rCS0 to rCS9. Being RadioButtons, only one of them in the
    ''' same container can be checked at a time.
    ''' </summary>
    Friend WithEvents rCS9 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS8 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS7 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS6 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS5 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS4 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS3 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS2 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS1 As System.Windows.Forms.RadioButton
    Friend WithEvents rCS0 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The banner sits at (0, 400) and is 64 wide, the full width of pcl. It spans both colour
    ''' columns below them.
    ''' </summary>
    Friend WithEvents piclblcolselectcolorsbanner As System.Windows.Forms.PictureBox
    Friend WithEvents lblFC2 As System.Windows.Forms.Label
    Friend WithEvents lblBack2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The fore-colour column starts at x 33, and its label lblFC2 starts at x 30. The loop in
    ''' InitializeComponent puts rFC15 at y 251 + 4 × 22 = 339. Its 20-pixel height ends at 359,
    ''' which fits inside this panel's height of 361.
    ''' </summary>
    Friend WithEvents pFC As System.Windows.Forms.Panel
    ''' <summary>
    ''' The sixteen buttons rFC0 to rFC15 are declared here and the eight buttons rBC0 to rBC7 under
    ''' pBC. Any code that picks one of them by number must keep each group in its own range.
    ''' </summary>
    Friend WithEvents rFC15 As TorvoNor.SpecialButton
    ''' <summary>
    ''' The loop in InitializeComponent sets rFC11 to rFC15 to radio style and groups them under
    ''' pFC. It sets all six colour properties to FntMgr.aColors of the button's number, so hovering
    ''' or checking does not change the look. Tag holds that number as a string, "11" to "15".
    ''' </summary>
    Friend WithEvents rFC14 As TorvoNor.SpecialButton
    Friend WithEvents rFC13 As TorvoNor.SpecialButton
    Friend WithEvents rFC12 As TorvoNor.SpecialButton
    Friend WithEvents rFC11 As TorvoNor.SpecialButton
    Friend WithEvents rFC10 As TorvoNor.SpecialButton
    Friend WithEvents rFC9 As TorvoNor.SpecialButton
    Friend WithEvents rFC8 As TorvoNor.SpecialButton
    Friend WithEvents rFC7 As TorvoNor.SpecialButton
    Friend WithEvents rFC6 As TorvoNor.SpecialButton
    Friend WithEvents rFC5 As TorvoNor.SpecialButton
    Friend WithEvents rFC4 As TorvoNor.SpecialButton
    Friend WithEvents rFC3 As TorvoNor.SpecialButton
    Friend WithEvents rFC2 As TorvoNor.SpecialButton
    Friend WithEvents rFC1 As TorvoNor.SpecialButton
    Friend WithEvents rFC0 As TorvoNor.SpecialButton
    ''' <summary>
    ''' The back-colour column sits under lblBack2 ("BG") at x 0, left of pFC.
    ''' </summary>
    Friend WithEvents pBC As System.Windows.Forms.Panel
    Friend WithEvents rBC7 As TorvoNor.SpecialButton
    Friend WithEvents rBC6 As TorvoNor.SpecialButton
    Friend WithEvents rBC5 As TorvoNor.SpecialButton
    Friend WithEvents rBC4 As TorvoNor.SpecialButton
    Friend WithEvents rBC3 As TorvoNor.SpecialButton
    Friend WithEvents rBC2 As TorvoNor.SpecialButton
    Friend WithEvents rBC1 As TorvoNor.SpecialButton
    Friend WithEvents rBC0 As TorvoNor.SpecialButton
    ''' <summary>
    ''' Shows the character being edited in 14.25-point bold Arial, centred in a 30 × 30 box at (70,
    ''' 5).
    ''' </summary>
    Friend WithEvents lblEditChar As System.Windows.Forms.Label
    ''' <summary>
    ''' btnAddRow "+" and btnRemoveRow "-" are both 23 × 23 and are given no location in
    ''' InitializeComponent. btnAddColumn and btnRemoveColumn follow the same pattern.
    ''' </summary>
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    ''' <summary>
    ''' Created with Me.components, so the container disposes it together with the form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnAddColumn As System.Windows.Forms.Button
    ''' <summary>
    ''' Copy, Delete and Save are each 65 wide, placed at x 135, 205 and 275 on y 400. That gives
    ''' 135 + 65 = 200, then a 5-pixel gap to 205. Moving one means shifting the others to keep the
    ''' spacing.
    ''' </summary>
    Friend WithEvents btnCopyCharacter As TorvoNor.SpecialButton
    Friend WithEvents btnDeleteCharacter As TorvoNor.SpecialButton
    ''' <summary>
    ''' Each dialog instance keeps its own FileName and Filter between uses. Because there are
    ''' separate Open and Save dialogs, each one remembers its own last settings independently.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pPreview As System.Windows.Forms.Panel
    ''' <summary>
    ''' preview is 640 × 500 at (0, 0) inside pPreview, whose AutoScroll is True. When pPreview is
    ''' smaller, it shows scroll bars instead of clipping the image.
    ''' </summary>
    Friend WithEvents preview As System.Windows.Forms.PictureBox
    Friend WithEvents btnSaveCharacter As TorvoNor.SpecialButton
    Friend WithEvents mnuSaveChar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblFClbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblForeColor As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblBClbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblMouseX As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblMouseY As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblIns As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' FadingLabelPanelItem and FadingLabelPanel are both types in the TorvoNor namespace, as is
    ''' SpecialButton.
    ''' </summary>
    Friend WithEvents oFade As TorvoNor.FadingLabelPanelItem
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
    Friend WithEvents btnRemoveColumn As System.Windows.Forms.Button
    ''' <summary>
    ''' Sits at (400, 400) on pEdit with the caption "Resave". It starts hidden like the other three
    ''' buttons in that row.
    ''' </summary>
    Friend WithEvents btnDebugResaveFont As TorvoNor.SpecialButton
    Friend WithEvents lblCanvasWidth As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCanvasHeight As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' The items cms_fnts_properties to cms_font_remapcols declared below belong to this shortcut
    ''' menu. They are separate objects from the mnu items with similar roles, so enabling or hiding
    ''' one does not change the other.
    ''' </summary>
    Friend WithEvents cms_fnts As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' The shortcut menu shows its items in AddRange order: Use, Edit, Properties, Refresh Preview,
    ''' Save Preview Image, Save Font, Export as TDF, Duplicate, Remap Colors, Delete. That order
    ''' differs from the order of these declarations. fnts.ContextMenuStrip points at cms_fnts, so
    ''' right-clicking the font list opens it.
    ''' </summary>
    Friend WithEvents cms_fnts_properties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_SaveFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_Refresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fonts_edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_use As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSHSPC2 As System.Windows.Forms.Label
    Friend WithEvents lblSHSPC1 As System.Windows.Forms.Label
    Friend WithEvents chkShowHardSpaces As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' fadeLbl sits inside pEdit at (100, 40), 350 × 25, below lblEditChar.
    ''' </summary>
    Friend WithEvents fadeLbl As TorvoNor.FadingLabelPanel
    Friend WithEvents cms_font_savepreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_exporttdf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTDF As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' SaveFileDialog1, SaveFileDialog2 and SaveFileDialog3 are separate instances. Each keeps its
    ''' own FileName and Filter, so settings made on one do not carry to another.
    ''' </summary>
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cms_font_dupefont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_remapcols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUseThisFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFontRefreshPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditThisFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFontRemapColors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFontDuplicate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSavePreviewImg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog3 As System.Windows.Forms.SaveFileDialog

#Region "Current Font, Character, Etc."

    ''' <summary>
    ''' Because this field is declared WithEvents, any Handles clause on charImage follows the
    ''' field. Assigning a new Page detaches those handlers from the old canvas and attaches
    ''' them to the new one. Setting it to Nothing leaves the handlers attached to no canvas at all.
    ''' </summary>
    Private WithEvents charImage As Page
    ''' <summary>
    ''' Starts as Nothing until a font is assigned. Members must not be read through it before then.
    ''' </summary>
    Public CurrFont As AnsiFont        'Font active in Edit menu

    'Collection of PictureBoxes containing each ASCII character. 

#End Region

    ''' <summary>
    ''' Starts as Nothing until a backup is assigned. Reading it before then gives no font.
    ''' </summary>
    Private FontBackup As AnsiFont
    ''' <summary>
    ''' Starts as Nothing until a cursor is stored here. Restoring from it before then would assign
    ''' Nothing.
    ''' </summary>
    Private GlobalCursorBackup As Cursor

    ''' <summary>
    ''' The fonts listed in this window, read through the index file of the fonts collection.
    ''' </summary>
    Private Shared Fonts As AnsiFonts
    ''' <summary>
    ''' The path is rebuilt on every read from oSettings.FontsCollectionPath. A change to that
    ''' setting applies on the next read, with nothing cached here.
    ''' </summary>
    Private ReadOnly Property FontsCollectionIndex As String
        Get
            ' Path.Combine inserts a directory separator only when the folder path lacks a
            ' trailing one, so a path with or without one yields the same file path. If the folder
            ' path is empty, the result is just the relative name FontsIndex.idx.
            Return IO.Path.Combine(oSettings.FontsCollectionPath, "FontsIndex.idx")
        End Get
    End Property

End Class
