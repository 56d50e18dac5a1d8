Imports Ionic.Zip
Imports System.Drawing.Text
Imports System.Data.SqlServerCe
Imports RentaZa.Tools.ExtensionMethods
Partial Public Class AnsiEditor

    Inherits KeyboardAndMouseV3

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnsiEditor))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.toolmnuMain = New System.Windows.Forms.ToolStrip()
        Me.toolmnu_h_File = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnuNewFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuRecent = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolmnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuExportPNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuExportBMP = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuExportGIF = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuExportJPG = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuExportICO = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuExportHTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuExportUnicode = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuExportAnimatedGif = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuExportAVIVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuExportWMVVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuExportFLVVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuExportMPGVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuExportMP4Video = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuExportMKVVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuExportVOBVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolmnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_View = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnuGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuIceColors = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuColorsUsed = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_Edit = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnuInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSetWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolMnuSetHeight = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuClearScr = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolmnuSauce = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuRemoveSauce = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolmnuRemapColors = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolmnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_Fonts = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnuStandardFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolsmnuUsedFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuRecentFnts = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSelectFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuTransparency = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolmnuFontManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolmnuCharSetManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuViewCurrentSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_FontManager = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnu_NewFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_ImportFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_BackupFontCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_refreshindex = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuRealTimePreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_FontEditor = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnuShowHardspaces = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuCopyCharacter = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuAbortCopyChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSaveCharacter = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSaveFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuEndEditFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuAbortEditChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuDeleteCharacter = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuAddRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuDeleteRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuAddColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuDeleteColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_Window = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnu_h_extras = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SixteenColorsnetBrowserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaunchATEViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TDFFontsToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SystemFontsToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_Help = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuShortCuts = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuListOfChanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuRTFEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenuProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.MainMenuProgressCancel = New System.Windows.Forms.ToolStripButton()
        Me.oFade = New TorvoNor.FadingLabelPanelItem()
        Me.ExportFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Status = New System.Windows.Forms.StatusStrip()
        Me.lblCoordX = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCoordY = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFClbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFC = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblBClbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblBC = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblChars = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblMouseX = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblMouseY = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblINS = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCanvasWidth = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCanvasHeight = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkEraserMaskColor = New System.Windows.Forms.CheckBox()
        Me.sp = New mySplitPanel()
        Me.pToolSelection = New ANSI_Editor.ToolSelection()
        Me.pToolPanel = New System.Windows.Forms.Panel()
        Me.CharSetSelection1 = New ANSI_Editor.CharSetSelection()
        Me.ColorSelection1 = New ANSI_Editor.ColorSelection()
        Me.pTextInfo = New System.Windows.Forms.Panel()
        Me.TPS = New ANSI_Editor.TabPageSwitcher()
        Me.TS = New ANSI_Editor.TabStrip()
        Me.toolmnuMain.SuspendLayout()
        Me.Status.SuspendLayout()
        CType(Me.sp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sp.Panel1.SuspendLayout()
        Me.sp.Panel2.SuspendLayout()
        Me.sp.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'toolmnuMain
        '
        Me.toolmnuMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolmnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnu_h_File, Me.toolmnu_h_View, Me.toolmnu_h_Edit, Me.toolmnu_h_Fonts, Me.toolmnu_h_FontManager, Me.toolmnu_h_FontEditor, Me.toolmnu_h_Window, Me.toolmnu_h_extras, Me.toolmnu_h_Help, Me.MainMenuProgressBar, Me.MainMenuProgressCancel, Me.oFade})
        Me.toolmnuMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.toolmnuMain.Location = New System.Drawing.Point(0, 0)
        Me.toolmnuMain.Name = "toolmnuMain"
        Me.toolmnuMain.Size = New System.Drawing.Size(1248, 23)
        Me.toolmnuMain.Stretch = True
        Me.toolmnuMain.TabIndex = 5
        Me.toolmnuMain.Text = "Main Menu"
        '
        'toolmnu_h_File
        '
        Me.toolmnu_h_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuNewFile, Me.toolmnuOpenFile, Me.toolmnuRecent, Me.ToolStripSeparator7, Me.toolmnuSave, Me.toolmnuSaveAs, Me.toolmnuExport, Me.toolMnuImport, Me.ToolStripSeparator6, Me.toolmnuClose, Me.toolmnuQuit})
        Me.toolmnu_h_File.Name = "toolmnu_h_File"
        Me.toolmnu_h_File.Size = New System.Drawing.Size(38, 19)
        Me.toolmnu_h_File.Text = "&File"
        '
        'toolmnuNewFile
        '
        Me.toolmnuNewFile.Image = My.Resources.Resources.icoNewFile
        Me.toolmnuNewFile.Name = "toolmnuNewFile"
        Me.toolmnuNewFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.toolmnuNewFile.Size = New System.Drawing.Size(156, 22)
        Me.toolmnuNewFile.Text = "&New"
        '
        'toolmnuOpenFile
        '
        Me.toolmnuOpenFile.Image = My.Resources.Resources.icoOpenFile
        Me.toolmnuOpenFile.Name = "toolmnuOpenFile"
        Me.toolmnuOpenFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.toolmnuOpenFile.Size = New System.Drawing.Size(156, 22)
        Me.toolmnuOpenFile.Text = "&Open"
        '
        'toolmnuRecent
        '
        Me.toolmnuRecent.Name = "toolmnuRecent"
        Me.toolmnuRecent.Size = New System.Drawing.Size(156, 22)
        Me.toolmnuRecent.Text = "Recent"
        Me.toolmnuRecent.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(153, 6)
        '
        'toolmnuSave
        '
        Me.toolmnuSave.Image = My.Resources.Resources.icoSave2
        Me.toolmnuSave.Name = "toolmnuSave"
        Me.toolmnuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.toolmnuSave.Size = New System.Drawing.Size(156, 22)
        Me.toolmnuSave.Text = "&Save"
        '
        'toolmnuSaveAs
        '
        Me.toolmnuSaveAs.Image = My.Resources.Resources.icoSaveAs
        Me.toolmnuSaveAs.Name = "toolmnuSaveAs"
        Me.toolmnuSaveAs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.toolmnuSaveAs.Size = New System.Drawing.Size(156, 22)
        Me.toolmnuSaveAs.Text = "Save &As"
        '
        'toolmnuExport
        '
        Me.toolmnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuExportPNG, Me.toolmnuExportBMP, Me.toolmnuExportGIF, Me.toolmnuExportJPG, Me.toolmnuExportICO, Me.toolmnuExportHTML, Me.toolmnuExportUnicode, Me.toolMnuExportAnimatedGif, Me.toolMnuExportAVIVideo, Me.toolMnuExportWMVVideo, Me.toolMnuExportFLVVideo, Me.toolMnuExportMPGVideo, Me.toolMnuExportMP4Video, Me.toolMnuExportMKVVideo, Me.toolMnuExportVOBVideo})
        Me.toolmnuExport.Image = My.Resources.Resources.icoExport
        Me.toolmnuExport.Name = "toolmnuExport"
        Me.toolmnuExport.Size = New System.Drawing.Size(156, 22)
        Me.toolmnuExport.Text = "&Export"
        '
        'toolmnuExportPNG
        '
        Me.toolmnuExportPNG.Image = My.Resources.Resources.icoPNG
        Me.toolmnuExportPNG.Name = "toolmnuExportPNG"
        Me.toolmnuExportPNG.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuExportPNG.Text = "PNG Bitmap"
        '
        'toolmnuExportBMP
        '
        Me.toolmnuExportBMP.Image = My.Resources.Resources.icoBMP
        Me.toolmnuExportBMP.Name = "toolmnuExportBMP"
        Me.toolmnuExportBMP.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuExportBMP.Text = "BMP Bitmap"
        '
        'toolmnuExportGIF
        '
        Me.toolmnuExportGIF.Image = My.Resources.Resources.icoGIF
        Me.toolmnuExportGIF.Name = "toolmnuExportGIF"
        Me.toolmnuExportGIF.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuExportGIF.Text = "GIF Bitmap"
        '
        'toolmnuExportJPG
        '
        Me.toolmnuExportJPG.Image = My.Resources.Resources.icoJPG
        Me.toolmnuExportJPG.Name = "toolmnuExportJPG"
        Me.toolmnuExportJPG.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuExportJPG.Text = "JPG Bitmap"
        '
        'toolmnuExportICO
        '
        Me.toolmnuExportICO.Image = My.Resources.Resources.icoICO
        Me.toolmnuExportICO.Name = "toolmnuExportICO"
        Me.toolmnuExportICO.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuExportICO.Text = "ICO Bitmap"
        '
        'toolmnuExportHTML
        '
        Me.toolmnuExportHTML.Image = My.Resources.Resources.icoHTML
        Me.toolmnuExportHTML.Name = "toolmnuExportHTML"
        Me.toolmnuExportHTML.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuExportHTML.Text = "HTML Web"
        '
        'toolmnuExportUnicode
        '
        Me.toolmnuExportUnicode.Image = My.Resources.Resources.icoText
        Me.toolmnuExportUnicode.Name = "toolmnuExportUnicode"
        Me.toolmnuExportUnicode.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuExportUnicode.Text = "Unicode Text"
        '
        'toolMnuExportAnimatedGif
        '
        Me.toolMnuExportAnimatedGif.Image = My.Resources.Resources.animated_gif
        Me.toolMnuExportAnimatedGif.Name = "toolMnuExportAnimatedGif"
        Me.toolMnuExportAnimatedGif.Size = New System.Drawing.Size(152, 22)
        Me.toolMnuExportAnimatedGif.Tag = "1"
        Me.toolMnuExportAnimatedGif.Text = "Animated Gif"
        '
        'toolMnuExportAVIVideo
        '
        Me.toolMnuExportAVIVideo.Image = My.Resources.Resources.icoVideo
        Me.toolMnuExportAVIVideo.Name = "toolMnuExportAVIVideo"
        Me.toolMnuExportAVIVideo.Size = New System.Drawing.Size(152, 22)
        Me.toolMnuExportAVIVideo.Tag = "1"
        Me.toolMnuExportAVIVideo.Text = "AVI Video"
        '
        'toolMnuExportWMVVideo
        '
        Me.toolMnuExportWMVVideo.Image = My.Resources.Resources.wmv
        Me.toolMnuExportWMVVideo.Name = "toolMnuExportWMVVideo"
        Me.toolMnuExportWMVVideo.Size = New System.Drawing.Size(152, 22)
        Me.toolMnuExportWMVVideo.Tag = "1"
        Me.toolMnuExportWMVVideo.Text = "WMV Video"
        '
        'toolMnuExportFLVVideo
        '
        Me.toolMnuExportFLVVideo.Image = My.Resources.Resources.flv
        Me.toolMnuExportFLVVideo.Name = "toolMnuExportFLVVideo"
        Me.toolMnuExportFLVVideo.Size = New System.Drawing.Size(152, 22)
        Me.toolMnuExportFLVVideo.Tag = "1"
        Me.toolMnuExportFLVVideo.Text = "FLV Video"
        '
        'toolMnuExportMPGVideo
        '
        Me.toolMnuExportMPGVideo.Image = My.Resources.Resources.mpg
        Me.toolMnuExportMPGVideo.Name = "toolMnuExportMPGVideo"
        Me.toolMnuExportMPGVideo.Size = New System.Drawing.Size(152, 22)
        Me.toolMnuExportMPGVideo.Tag = "1"
        Me.toolMnuExportMPGVideo.Text = "MPG Video"
        '
        'toolMnuExportMP4Video
        '
        Me.toolMnuExportMP4Video.Image = My.Resources.Resources.mp4
        Me.toolMnuExportMP4Video.Name = "toolMnuExportMP4Video"
        Me.toolMnuExportMP4Video.Size = New System.Drawing.Size(152, 22)
        Me.toolMnuExportMP4Video.Tag = "1"
        Me.toolMnuExportMP4Video.Text = "MP4 Video"
        '
        'toolMnuExportMKVVideo
        '
        Me.toolMnuExportMKVVideo.Image = My.Resources.Resources.mkv
        Me.toolMnuExportMKVVideo.Name = "toolMnuExportMKVVideo"
        Me.toolMnuExportMKVVideo.Size = New System.Drawing.Size(152, 22)
        Me.toolMnuExportMKVVideo.Tag = "1"
        Me.toolMnuExportMKVVideo.Text = "MKV Video"
        '
        'toolMnuExportVOBVideo
        '
        Me.toolMnuExportVOBVideo.Image = My.Resources.Resources.vob
        Me.toolMnuExportVOBVideo.Name = "toolMnuExportVOBVideo"
        Me.toolMnuExportVOBVideo.Size = New System.Drawing.Size(152, 22)
        Me.toolMnuExportVOBVideo.Tag = "1"
        Me.toolMnuExportVOBVideo.Text = "VOB Video"
        '
        'toolMnuImport
        '
        Me.toolMnuImport.Image = My.Resources.Resources.icoImport1
        Me.toolMnuImport.Name = "toolMnuImport"
        Me.toolMnuImport.Size = New System.Drawing.Size(156, 22)
        Me.toolMnuImport.Text = "&Import"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(153, 6)
        '
        'toolmnuClose
        '
        Me.toolmnuClose.Image = My.Resources.Resources.icoClose
        Me.toolmnuClose.Name = "toolmnuClose"
        Me.toolmnuClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.toolmnuClose.Size = New System.Drawing.Size(156, 22)
        Me.toolmnuClose.Text = "&Close"
        '
        'toolmnuQuit
        '
        Me.toolmnuQuit.Image = My.Resources.Resources.icoExit
        Me.toolmnuQuit.Name = "toolmnuQuit"
        Me.toolmnuQuit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.toolmnuQuit.Size = New System.Drawing.Size(156, 22)
        Me.toolmnuQuit.Text = "&Quit"
        '
        'toolmnu_h_View
        '
        Me.toolmnu_h_View.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuGrid, Me.toolMnuSettings, Me.toolmnuIceColors, Me.toolmnuColorsUsed})
        Me.toolmnu_h_View.Image = CType(resources.GetObject("toolmnu_h_View.Image"), System.Drawing.Image)
        Me.toolmnu_h_View.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_View.Name = "toolmnu_h_View"
        Me.toolmnu_h_View.Size = New System.Drawing.Size(45, 19)
        Me.toolmnu_h_View.Text = "&View"
        '
        'toolmnuGrid
        '
        Me.toolmnuGrid.Image = My.Resources.Resources.icoGrid
        Me.toolmnuGrid.Name = "toolmnuGrid"
        Me.toolmnuGrid.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.toolmnuGrid.Size = New System.Drawing.Size(181, 22)
        Me.toolmnuGrid.Text = "&Grid Overlay"
        '
        'toolMnuSettings
        '
        Me.toolMnuSettings.Image = My.Resources.Resources.icoSettings
        Me.toolMnuSettings.Name = "toolMnuSettings"
        Me.toolMnuSettings.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D0), System.Windows.Forms.Keys)
        Me.toolMnuSettings.Size = New System.Drawing.Size(181, 22)
        Me.toolMnuSettings.Text = "&Settings"
        '
        'toolmnuIceColors
        '
        Me.toolmnuIceColors.Image = My.Resources.Resources.icoIce
        Me.toolmnuIceColors.Name = "toolmnuIceColors"
        Me.toolmnuIceColors.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.toolmnuIceColors.Size = New System.Drawing.Size(181, 22)
        Me.toolmnuIceColors.Text = "&Ice Colors"
        Me.toolmnuIceColors.ToolTipText = "Turn off blinking bit" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to allow 16 back colors" &
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "instead of 8"
        '
        'toolmnuColorsUsed
        '
        Me.toolmnuColorsUsed.Image = My.Resources.Resources.icoColorsUsed
        Me.toolmnuColorsUsed.Name = "toolmnuColorsUsed"
        Me.toolmnuColorsUsed.Size = New System.Drawing.Size(181, 22)
        Me.toolmnuColorsUsed.Text = "Colors &Used"
        '
        'toolmnu_h_Edit
        '
        Me.toolmnu_h_Edit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_Edit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuInsert, Me.toolmnuSetWidth, Me.toolMnuSetHeight, Me.toolmnuClearScr, Me.ToolStripSeparator3, Me.toolmnuSauce, Me.toolmnuRemoveSauce, Me.ToolStripSeparator5, Me.toolmnuRemapColors, Me.ToolStripSeparator4, Me.toolmnuUndo, Me.toolmnuRedo})
        Me.toolmnu_h_Edit.Image = CType(resources.GetObject("toolmnu_h_Edit.Image"), System.Drawing.Image)
        Me.toolmnu_h_Edit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_Edit.Name = "toolmnu_h_Edit"
        Me.toolmnu_h_Edit.Size = New System.Drawing.Size(40, 19)
        Me.toolmnu_h_Edit.Text = "&Edit"
        '
        'toolmnuInsert
        '
        Me.toolmnuInsert.Checked = True
        Me.toolmnuInsert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.toolmnuInsert.Image = My.Resources.Resources.icoInsertOn
        Me.toolmnuInsert.Name = "toolmnuInsert"
        Me.toolmnuInsert.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.toolmnuInsert.Size = New System.Drawing.Size(205, 22)
        Me.toolmnuInsert.Text = "Insert Mode ON"
        '
        'toolmnuSetWidth
        '
        Me.toolmnuSetWidth.Image = My.Resources.Resources.icoSetWidth
        Me.toolmnuSetWidth.Name = "toolmnuSetWidth"
        Me.toolmnuSetWidth.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.toolmnuSetWidth.Size = New System.Drawing.Size(205, 22)
        Me.toolmnuSetWidth.Text = "Set &Width"
        '
        'toolMnuSetHeight
        '
        Me.toolMnuSetHeight.Enabled = False
        Me.toolMnuSetHeight.Image = My.Resources.Resources.icoSetHeight
        Me.toolMnuSetHeight.Name = "toolMnuSetHeight"
        Me.toolMnuSetHeight.Size = New System.Drawing.Size(205, 22)
        Me.toolMnuSetHeight.Text = "Set &Height"
        Me.toolMnuSetHeight.Visible = False
        '
        'toolmnuClearScr
        '
        Me.toolmnuClearScr.Image = My.Resources.Resources.icoClear
        Me.toolmnuClearScr.Name = "toolmnuClearScr"
        Me.toolmnuClearScr.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.toolmnuClearScr.Size = New System.Drawing.Size(205, 22)
        Me.toolmnuClearScr.Text = "Clear Screen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(202, 6)
        '
        'toolmnuSauce
        '
        Me.toolmnuSauce.Image = My.Resources.Resources.icoSauce
        Me.toolmnuSauce.Name = "toolmnuSauce"
        Me.toolmnuSauce.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.toolmnuSauce.Size = New System.Drawing.Size(205, 22)
        Me.toolmnuSauce.Text = "Add Sauce Meta"
        '
        'toolmnuRemoveSauce
        '
        Me.toolmnuRemoveSauce.Enabled = False
        Me.toolmnuRemoveSauce.Image = My.Resources.Resources.icoDelete
        Me.toolmnuRemoveSauce.Name = "toolmnuRemoveSauce"
        Me.toolmnuRemoveSauce.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.toolmnuRemoveSauce.Size = New System.Drawing.Size(205, 22)
        Me.toolmnuRemoveSauce.Text = "Remove Sauce"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(202, 6)
        '
        'toolmnuRemapColors
        '
        Me.toolmnuRemapColors.Image = My.Resources.Resources.icoPalette
        Me.toolmnuRemapColors.Name = "toolmnuRemapColors"
        Me.toolmnuRemapColors.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D9), System.Windows.Forms.Keys)
        Me.toolmnuRemapColors.Size = New System.Drawing.Size(205, 22)
        Me.toolmnuRemapColors.Text = "Remap Colors"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(202, 6)
        '
        'toolmnuUndo
        '
        Me.toolmnuUndo.Image = My.Resources.Resources.icoUndo
        Me.toolmnuUndo.Name = "toolmnuUndo"
        Me.toolmnuUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.toolmnuUndo.Size = New System.Drawing.Size(205, 22)
        Me.toolmnuUndo.Text = "&Undo"
        '
        'toolmnuRedo
        '
        Me.toolmnuRedo.Image = My.Resources.Resources.icoRedo
        Me.toolmnuRedo.Name = "toolmnuRedo"
        Me.toolmnuRedo.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.toolmnuRedo.Size = New System.Drawing.Size(205, 22)
        Me.toolmnuRedo.Text = "&Redo"
        '
        'toolmnu_h_Fonts
        '
        Me.toolmnu_h_Fonts.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuStandardFont, Me.toolsmnuUsedFont, Me.toolmnuRecentFnts, Me.toolmnuSelectFont, Me.toolmnuTransparency, Me.ToolStripSeparator1, Me.toolmnuFontManager, Me.ToolStripSeparator2, Me.toolmnuCharSetManager, Me.toolmnuViewCurrentSet})
        Me.toolmnu_h_Fonts.Name = "toolmnu_h_Fonts"
        Me.toolmnu_h_Fonts.Size = New System.Drawing.Size(49, 19)
        Me.toolmnu_h_Fonts.Text = "Fon&ts"
        '
        'toolmnuStandardFont
        '
        Me.toolmnuStandardFont.Checked = True
        Me.toolmnuStandardFont.CheckState = System.Windows.Forms.CheckState.Checked
        Me.toolmnuStandardFont.Image = My.Resources.Resources.icoStandartFont
        Me.toolmnuStandardFont.Name = "toolmnuStandardFont"
        Me.toolmnuStandardFont.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.toolmnuStandardFont.Size = New System.Drawing.Size(217, 22)
        Me.toolmnuStandardFont.Text = "System &Font"
        '
        'toolsmnuUsedFont
        '
        Me.toolsmnuUsedFont.Enabled = False
        Me.toolsmnuUsedFont.Image = My.Resources.Resources.Font
        Me.toolsmnuUsedFont.Name = "toolsmnuUsedFont"
        Me.toolsmnuUsedFont.Size = New System.Drawing.Size(217, 22)
        Me.toolsmnuUsedFont.Text = "..."
        '
        'toolmnuRecentFnts
        '
        Me.toolmnuRecentFnts.Name = "toolmnuRecentFnts"
        Me.toolmnuRecentFnts.Size = New System.Drawing.Size(217, 22)
        Me.toolmnuRecentFnts.Text = "Recent"
        '
        'toolmnuSelectFont
        '
        Me.toolmnuSelectFont.Image = My.Resources.Resources.icoSelectFont1
        Me.toolmnuSelectFont.Name = "toolmnuSelectFont"
        Me.toolmnuSelectFont.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.toolmnuSelectFont.Size = New System.Drawing.Size(217, 22)
        Me.toolmnuSelectFont.Text = "&Select ANSI Font"
        '
        'toolmnuTransparency
        '
        Me.toolmnuTransparency.Name = "toolmnuTransparency"
        Me.toolmnuTransparency.Size = New System.Drawing.Size(217, 22)
        Me.toolmnuTransparency.Text = "Transparency"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(214, 6)
        '
        'toolmnuFontManager
        '
        Me.toolmnuFontManager.Image = My.Resources.Resources.icoFontManager
        Me.toolmnuFontManager.Name = "toolmnuFontManager"
        Me.toolmnuFontManager.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.toolmnuFontManager.Size = New System.Drawing.Size(217, 22)
        Me.toolmnuFontManager.Text = "ANSI Font &Manager"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(214, 6)
        '
        'toolmnuCharSetManager
        '
        Me.toolmnuCharSetManager.Image = My.Resources.Resources.icoCharSetMgr
        Me.toolmnuCharSetManager.Name = "toolmnuCharSetManager"
        Me.toolmnuCharSetManager.Size = New System.Drawing.Size(217, 22)
        Me.toolmnuCharSetManager.Text = "System Font &Manager"
        '
        'toolmnuViewCurrentSet
        '
        Me.toolmnuViewCurrentSet.Image = My.Resources.Resources.iconCharSetView
        Me.toolmnuViewCurrentSet.Name = "toolmnuViewCurrentSet"
        Me.toolmnuViewCurrentSet.Size = New System.Drawing.Size(217, 22)
        Me.toolmnuViewCurrentSet.Text = "&View Current System Font"
        '
        'toolmnu_h_FontManager
        '
        Me.toolmnu_h_FontManager.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_FontManager.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnu_NewFont, Me.toolmnu_ImportFont, Me.toolmnu_BackupFontCollection, Me.toolmnu_refreshindex, Me.toolmnuRealTimePreview})
        Me.toolmnu_h_FontManager.Image = CType(resources.GetObject("toolmnu_h_FontManager.Image"), System.Drawing.Image)
        Me.toolmnu_h_FontManager.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_FontManager.Name = "toolmnu_h_FontManager"
        Me.toolmnu_h_FontManager.Size = New System.Drawing.Size(94, 19)
        Me.toolmnu_h_FontManager.Text = "Font Manager"
        Me.toolmnu_h_FontManager.Visible = False
        '
        'toolmnu_NewFont
        '
        Me.toolmnu_NewFont.Image = My.Resources.Resources.icoNewFile
        Me.toolmnu_NewFont.Name = "toolmnu_NewFont"
        Me.toolmnu_NewFont.Size = New System.Drawing.Size(170, 22)
        Me.toolmnu_NewFont.Text = "New Font"
        '
        'toolmnu_ImportFont
        '
        Me.toolmnu_ImportFont.Image = My.Resources.Resources.icoImport
        Me.toolmnu_ImportFont.Name = "toolmnu_ImportFont"
        Me.toolmnu_ImportFont.Size = New System.Drawing.Size(170, 22)
        Me.toolmnu_ImportFont.Text = "Import Font(s)"
        '
        'toolmnu_BackupFontCollection
        '
        Me.toolmnu_BackupFontCollection.Image = My.Resources.Resources.icoBackup
        Me.toolmnu_BackupFontCollection.Name = "toolmnu_BackupFontCollection"
        Me.toolmnu_BackupFontCollection.Size = New System.Drawing.Size(170, 22)
        Me.toolmnu_BackupFontCollection.Text = "Backup Collection"
        '
        'toolmnu_refreshindex
        '
        Me.toolmnu_refreshindex.Enabled = False
        Me.toolmnu_refreshindex.Image = My.Resources.Resources.icoRefresh
        Me.toolmnu_refreshindex.Name = "toolmnu_refreshindex"
        Me.toolmnu_refreshindex.Size = New System.Drawing.Size(170, 22)
        Me.toolmnu_refreshindex.Text = "Refresh Index"
        Me.toolmnu_refreshindex.Visible = False
        '
        'toolmnuRealTimePreview
        '
        Me.toolmnuRealTimePreview.Enabled = False
        Me.toolmnuRealTimePreview.Image = My.Resources.Resources.icoRealTime
        Me.toolmnuRealTimePreview.Name = "toolmnuRealTimePreview"
        Me.toolmnuRealTimePreview.Size = New System.Drawing.Size(170, 22)
        Me.toolmnuRealTimePreview.Text = "Realtime Preview"
        Me.toolmnuRealTimePreview.Visible = False
        '
        'toolmnu_h_FontEditor
        '
        Me.toolmnu_h_FontEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_FontEditor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuShowHardspaces, Me.toolmnuCopyCharacter, Me.toolmnuAbortCopyChar, Me.toolmnuSaveCharacter, Me.toolmnuSaveFont, Me.toolmnuEndEditFont, Me.toolmnuAbortEditChar, Me.toolmnuDeleteCharacter, Me.toolmnuAddRow, Me.toolmnuDeleteRow, Me.toolmnuAddColumn, Me.toolmnuDeleteColumn})
        Me.toolmnu_h_FontEditor.Image = CType(resources.GetObject("toolmnu_h_FontEditor.Image"), System.Drawing.Image)
        Me.toolmnu_h_FontEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_FontEditor.Name = "toolmnu_h_FontEditor"
        Me.toolmnu_h_FontEditor.Size = New System.Drawing.Size(78, 19)
        Me.toolmnu_h_FontEditor.Text = "Font Editor"
        Me.toolmnu_h_FontEditor.Visible = False
        '
        'toolmnuShowHardspaces
        '
        Me.toolmnuShowHardspaces.Image = My.Resources.Resources.icoShowHS
        Me.toolmnuShowHardspaces.Name = "toolmnuShowHardspaces"
        Me.toolmnuShowHardspaces.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuShowHardspaces.Text = "Show Hardspaces"
        '
        'toolmnuCopyCharacter
        '
        Me.toolmnuCopyCharacter.Image = My.Resources.Resources.icoCopyChar
        Me.toolmnuCopyCharacter.Name = "toolmnuCopyCharacter"
        Me.toolmnuCopyCharacter.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuCopyCharacter.Text = "Copy Character"
        '
        'toolmnuAbortCopyChar
        '
        Me.toolmnuAbortCopyChar.Image = My.Resources.Resources.icoAbortCopy
        Me.toolmnuAbortCopyChar.Name = "toolmnuAbortCopyChar"
        Me.toolmnuAbortCopyChar.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuAbortCopyChar.Text = "Abort Copy Character"
        '
        'toolmnuSaveCharacter
        '
        Me.toolmnuSaveCharacter.Image = My.Resources.Resources.icoSaveChar
        Me.toolmnuSaveCharacter.Name = "toolmnuSaveCharacter"
        Me.toolmnuSaveCharacter.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuSaveCharacter.Text = "Save Character"
        '
        'toolmnuSaveFont
        '
        Me.toolmnuSaveFont.Image = My.Resources.Resources.icoSaveFont
        Me.toolmnuSaveFont.Name = "toolmnuSaveFont"
        Me.toolmnuSaveFont.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuSaveFont.Text = "Save Font"
        '
        'toolmnuEndEditFont
        '
        Me.toolmnuEndEditFont.Image = My.Resources.Resources.icoEndEdit
        Me.toolmnuEndEditFont.Name = "toolmnuEndEditFont"
        Me.toolmnuEndEditFont.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuEndEditFont.Text = "End Edit Character"
        '
        'toolmnuAbortEditChar
        '
        Me.toolmnuAbortEditChar.Image = My.Resources.Resources.icoAbortChar
        Me.toolmnuAbortEditChar.Name = "toolmnuAbortEditChar"
        Me.toolmnuAbortEditChar.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuAbortEditChar.Text = "Abort Character Edit"
        '
        'toolmnuDeleteCharacter
        '
        Me.toolmnuDeleteCharacter.Image = My.Resources.Resources.icoDeleteChar
        Me.toolmnuDeleteCharacter.Name = "toolmnuDeleteCharacter"
        Me.toolmnuDeleteCharacter.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuDeleteCharacter.Text = "Delete Character"
        '
        'toolmnuAddRow
        '
        Me.toolmnuAddRow.Image = My.Resources.Resources.icoAddRow
        Me.toolmnuAddRow.Name = "toolmnuAddRow"
        Me.toolmnuAddRow.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuAddRow.Text = "Add Row"
        '
        'toolmnuDeleteRow
        '
        Me.toolmnuDeleteRow.Image = My.Resources.Resources.icoDelRow
        Me.toolmnuDeleteRow.Name = "toolmnuDeleteRow"
        Me.toolmnuDeleteRow.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuDeleteRow.Text = "Delete Row"
        '
        'toolmnuAddColumn
        '
        Me.toolmnuAddColumn.Image = My.Resources.Resources.icoAddCol
        Me.toolmnuAddColumn.Name = "toolmnuAddColumn"
        Me.toolmnuAddColumn.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuAddColumn.Text = "Add Column"
        '
        'toolmnuDeleteColumn
        '
        Me.toolmnuDeleteColumn.Image = My.Resources.Resources.icoDelCol
        Me.toolmnuDeleteColumn.Name = "toolmnuDeleteColumn"
        Me.toolmnuDeleteColumn.Size = New System.Drawing.Size(189, 22)
        Me.toolmnuDeleteColumn.Text = "Delete Column"
        '
        'toolmnu_h_Window
        '
        Me.toolmnu_h_Window.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_Window.Image = CType(resources.GetObject("toolmnu_h_Window.Image"), System.Drawing.Image)
        Me.toolmnu_h_Window.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_Window.Name = "toolmnu_h_Window"
        Me.toolmnu_h_Window.Size = New System.Drawing.Size(64, 19)
        Me.toolmnu_h_Window.Text = "&Window"
        '
        'toolmnu_h_extras
        '
        Me.toolmnu_h_extras.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_extras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SixteenColorsnetBrowserToolStripMenuItem, Me.LaunchATEViewerToolStripMenuItem, Me.TDFFontsToolToolStripMenuItem, Me.SystemFontsToolToolStripMenuItem})
        Me.toolmnu_h_extras.Image = CType(resources.GetObject("toolmnu_h_extras.Image"), System.Drawing.Image)
        Me.toolmnu_h_extras.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_extras.Name = "toolmnu_h_extras"
        Me.toolmnu_h_extras.Size = New System.Drawing.Size(46, 19)
        Me.toolmnu_h_extras.Text = "&Xtras"
        '
        'SixteenColorsnetBrowserToolStripMenuItem
        '
        Me.SixteenColorsnetBrowserToolStripMenuItem.Image = My.Resources.Resources.ico16colors
        Me.SixteenColorsnetBrowserToolStripMenuItem.Name = "SixteenColorsnetBrowserToolStripMenuItem"
        Me.SixteenColorsnetBrowserToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D8), System.Windows.Forms.Keys)
        Me.SixteenColorsnetBrowserToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.SixteenColorsnetBrowserToolStripMenuItem.Text = "SixteenColors.net Browser"
        '
        'LaunchATEViewerToolStripMenuItem
        '
        Me.LaunchATEViewerToolStripMenuItem.Image = My.Resources.Resources.ATEIcon
        Me.LaunchATEViewerToolStripMenuItem.Name = "LaunchATEViewerToolStripMenuItem"
        Me.LaunchATEViewerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D5), System.Windows.Forms.Keys)
        Me.LaunchATEViewerToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.LaunchATEViewerToolStripMenuItem.Text = "Launch ATE Viewer"
        '
        'TDFFontsToolToolStripMenuItem
        '
        Me.TDFFontsToolToolStripMenuItem.Image = My.Resources.Resources.icoTDF
        Me.TDFFontsToolToolStripMenuItem.Name = "TDFFontsToolToolStripMenuItem"
        Me.TDFFontsToolToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.TDFFontsToolToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.TDFFontsToolToolStripMenuItem.Text = "TDF-Fonts Tool"
        '
        'SystemFontsToolToolStripMenuItem
        '
        Me.SystemFontsToolToolStripMenuItem.Image = My.Resources.Resources.QualaZa
        Me.SystemFontsToolToolStripMenuItem.Name = "SystemFontsToolToolStripMenuItem"
        Me.SystemFontsToolToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.SystemFontsToolToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.SystemFontsToolToolStripMenuItem.Text = "System Fonts Tool"
        '
        'toolmnu_h_Help
        '
        Me.toolmnu_h_Help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuAbout, Me.toolmnuShortCuts, Me.toolmnuHelp, Me.toolmnuListOfChanges, Me.toolmnuRTFEditor})
        Me.toolmnu_h_Help.Image = CType(resources.GetObject("toolmnu_h_Help.Image"), System.Drawing.Image)
        Me.toolmnu_h_Help.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_Help.Name = "toolmnu_h_Help"
        Me.toolmnu_h_Help.Size = New System.Drawing.Size(45, 19)
        Me.toolmnu_h_Help.Text = "&Help"
        '
        'toolmnuAbout
        '
        Me.toolmnuAbout.Image = My.Resources.Resources.icoHelp
        Me.toolmnuAbout.Name = "toolmnuAbout"
        Me.toolmnuAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D7), System.Windows.Forms.Keys)
        Me.toolmnuAbout.Size = New System.Drawing.Size(218, 22)
        Me.toolmnuAbout.Text = "&About"
        '
        'toolmnuShortCuts
        '
        Me.toolmnuShortCuts.Image = My.Resources.Resources.icoKeyboardSC
        Me.toolmnuShortCuts.Name = "toolmnuShortCuts"
        Me.toolmnuShortCuts.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.toolmnuShortCuts.Size = New System.Drawing.Size(218, 22)
        Me.toolmnuShortCuts.Text = "&Keyboard Shortcuts"
        '
        'toolmnuHelp
        '
        Me.toolmnuHelp.Image = My.Resources.Resources.icoHelpFile
        Me.toolmnuHelp.Name = "toolmnuHelp"
        Me.toolmnuHelp.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.toolmnuHelp.Size = New System.Drawing.Size(218, 22)
        Me.toolmnuHelp.Text = "&Help"
        '
        'toolmnuListOfChanges
        '
        Me.toolmnuListOfChanges.Image = My.Resources.Resources.icoListOfChanges
        Me.toolmnuListOfChanges.Name = "toolmnuListOfChanges"
        Me.toolmnuListOfChanges.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D6), System.Windows.Forms.Keys)
        Me.toolmnuListOfChanges.Size = New System.Drawing.Size(218, 22)
        Me.toolmnuListOfChanges.Text = "List of Changes"
        Me.toolmnuListOfChanges.Visible = False
        '
        'toolmnuRTFEditor
        '
        Me.toolmnuRTFEditor.Name = "toolmnuRTFEditor"
        Me.toolmnuRTFEditor.Size = New System.Drawing.Size(218, 22)
        Me.toolmnuRTFEditor.Text = "&RTFEditor"
        '
        'MainMenuProgressBar
        '
        Me.MainMenuProgressBar.AutoSize = False
        Me.MainMenuProgressBar.AutoToolTip = True
        Me.MainMenuProgressBar.BackColor = System.Drawing.Color.White
        Me.MainMenuProgressBar.Name = "MainMenuProgressBar"
        Me.MainMenuProgressBar.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me.MainMenuProgressBar.Size = New System.Drawing.Size(100, 20)
        Me.MainMenuProgressBar.Step = 1
        Me.MainMenuProgressBar.Visible = False
        '
        'MainMenuProgressCancel
        '
        Me.MainMenuProgressCancel.AutoSize = False
        Me.MainMenuProgressCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MainMenuProgressCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MainMenuProgressCancel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuProgressCancel.ForeColor = System.Drawing.Color.White
        Me.MainMenuProgressCancel.Image = CType(resources.GetObject("MainMenuProgressCancel.Image"), System.Drawing.Image)
        Me.MainMenuProgressCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuProgressCancel.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.MainMenuProgressCancel.Name = "MainMenuProgressCancel"
        Me.MainMenuProgressCancel.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me.MainMenuProgressCancel.Size = New System.Drawing.Size(38, 20)
        Me.MainMenuProgressCancel.Text = "cancel"
        Me.MainMenuProgressCancel.Visible = False
        '
        'oFade
        '
        Me.oFade.AutoFade = True
        Me.oFade.AutoSize = False
        Me.oFade.BackColor = System.Drawing.Color.Transparent
        Me.oFade.ErrorMessageForeColor = System.Drawing.Color.Red
        Me.oFade.Font = New System.Drawing.Font("Segoe Marker", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oFade.Interval = 20
        Me.oFade.Label = ""
        Me.oFade.Margin = New System.Windows.Forms.Padding(4, 2, 1, 1)
        Me.oFade.Name = "oFade"
        Me.oFade.NormalMessageForeColor = System.Drawing.Color.Navy
        Me.oFade.Size = New System.Drawing.Size(600, 20)
        Me.oFade.StepSize = 4
        Me.oFade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oFade.TimeWait = 800
        '
        'Status
        '
        Me.Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCoordX, Me.lblCoordY, Me.lblFClbl, Me.lblFC, Me.lblBClbl, Me.lblBC, Me.lblChars, Me.lblMouseX, Me.lblMouseY, Me.lblINS, Me.lblCanvasWidth, Me.lblCanvasHeight})
        Me.Status.Location = New System.Drawing.Point(0, 1023)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(1248, 22)
        Me.Status.TabIndex = 4
        Me.Status.Text = "My Status"
        '
        'lblCoordX
        '
        Me.lblCoordX.AutoSize = False
        Me.lblCoordX.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblCoordX.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblCoordX.Name = "lblCoordX"
        Me.lblCoordX.Size = New System.Drawing.Size(45, 17)
        Me.lblCoordX.Text = "1"
        '
        'lblCoordY
        '
        Me.lblCoordY.AutoSize = False
        Me.lblCoordY.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblCoordY.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblCoordY.Name = "lblCoordY"
        Me.lblCoordY.Size = New System.Drawing.Size(45, 17)
        Me.lblCoordY.Text = "1"
        '
        'lblFClbl
        '
        Me.lblFClbl.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFClbl.Name = "lblFClbl"
        Me.lblFClbl.Size = New System.Drawing.Size(23, 17)
        Me.lblFClbl.Text = "FC:"
        '
        'lblFC
        '
        Me.lblFC.AutoSize = False
        Me.lblFC.AutoToolTip = True
        Me.lblFC.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblFC.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblFC.Name = "lblFC"
        Me.lblFC.Size = New System.Drawing.Size(21, 17)
        Me.lblFC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFC.ToolTipText = "Gray"
        '
        'lblBClbl
        '
        Me.lblBClbl.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBClbl.Name = "lblBClbl"
        Me.lblBClbl.Size = New System.Drawing.Size(25, 17)
        Me.lblBClbl.Text = "BC:"
        '
        'lblBC
        '
        Me.lblBC.AutoSize = False
        Me.lblBC.AutoToolTip = True
        Me.lblBC.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblBC.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblBC.Name = "lblBC"
        Me.lblBC.Size = New System.Drawing.Size(21, 17)
        Me.lblBC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBC.ToolTipText = "Black"
        '
        'lblChars
        '
        Me.lblChars.AutoSize = False
        Me.lblChars.BackColor = System.Drawing.Color.Transparent
        Me.lblChars.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.lblChars.Name = "lblChars"
        Me.lblChars.Size = New System.Drawing.Size(200, 17)
        '
        'lblMouseX
        '
        Me.lblMouseX.AutoSize = False
        Me.lblMouseX.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblMouseX.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblMouseX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMouseX.Name = "lblMouseX"
        Me.lblMouseX.Size = New System.Drawing.Size(50, 17)
        Me.lblMouseX.Text = "0"
        Me.lblMouseX.Visible = False
        '
        'lblMouseY
        '
        Me.lblMouseY.AutoSize = False
        Me.lblMouseY.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblMouseY.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblMouseY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMouseY.Name = "lblMouseY"
        Me.lblMouseY.Size = New System.Drawing.Size(50, 17)
        Me.lblMouseY.Text = "0"
        Me.lblMouseY.Visible = False
        '
        'lblINS
        '
        Me.lblINS.AutoSize = False
        Me.lblINS.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblINS.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblINS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblINS.Name = "lblINS"
        Me.lblINS.Size = New System.Drawing.Size(29, 17)
        Me.lblINS.Text = "INS"
        Me.lblINS.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'lblCanvasWidth
        '
        Me.lblCanvasWidth.AutoSize = False
        Me.lblCanvasWidth.AutoToolTip = True
        Me.lblCanvasWidth.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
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
        Me.lblCanvasHeight.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblCanvasHeight.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblCanvasHeight.Name = "lblCanvasHeight"
        Me.lblCanvasHeight.Size = New System.Drawing.Size(35, 21)
        Me.lblCanvasHeight.Text = "0"
        Me.lblCanvasHeight.ToolTipText = "Canvas Height"
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.Yellow
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ShowAlways = True
        '
        'chkEraserMaskColor
        '
        Me.chkEraserMaskColor.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.chkEraserMaskColor.Location = New System.Drawing.Point(10, 3)
        Me.chkEraserMaskColor.Name = "chkEraserMaskColor"
        Me.chkEraserMaskColor.Size = New System.Drawing.Size(184, 26)
        Me.chkEraserMaskColor.TabIndex = 0
        Me.chkEraserMaskColor.TabStop = False
        Me.chkEraserMaskColor.Text = "Use Mask"
        Me.ToolTip1.SetToolTip(Me.chkEraserMaskColor, "If Enabled, only" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "characters with selected" &
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "color will be erased")
        '
        'sp
        '
        Me.sp.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.sp.IsSplitterFixed = True
        Me.sp.Location = New System.Drawing.Point(0, 25)
        Me.sp.Margin = New System.Windows.Forms.Padding(3, 25, 3, 3)
        Me.sp.Name = "sp"
        '
        'sp.Panel1
        '
        Me.sp.Panel1.Controls.Add(Me.pToolSelection)
        Me.sp.Panel1.Controls.Add(Me.pToolPanel)
        Me.sp.Panel1.Controls.Add(Me.CharSetSelection1)
        Me.sp.Panel1.Controls.Add(Me.ColorSelection1)
        Me.sp.Panel1.Controls.Add(Me.pTextInfo)
        Me.sp.Panel1.Padding = New System.Windows.Forms.Padding(0, 27, 0, 0)
        '
        'sp.Panel2
        '
        Me.sp.Panel2.AutoScroll = True
        Me.sp.Panel2.AutoScrollMinSize = New System.Drawing.Size(995, 552)
        Me.sp.Panel2.Controls.Add(Me.TPS)
        Me.sp.Panel2.Controls.Add(Me.TS)
        Me.sp.Size = New System.Drawing.Size(1248, 1057)
        Me.sp.SplitterDistance = 250
        Me.sp.TabIndex = 6
        '
        'pToolSelection
        '
        Me.pToolSelection.BackColor = System.Drawing.Color.Transparent
        Me.pToolSelection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pToolSelection.Location = New System.Drawing.Point(0, 210)
        Me.pToolSelection.Margin = New System.Windows.Forms.Padding(0)
        Me.pToolSelection.Name = "pToolSelection"
        Me.pToolSelection.SelectedID = ""
        Me.pToolSelection.SelectedIndex = -1
        Me.pToolSelection.Size = New System.Drawing.Size(250, 60)
        Me.pToolSelection.TabIndex = 20012
        '
        'pToolPanel
        '
        Me.pToolPanel.AutoSize = True
        Me.pToolPanel.BackColor = System.Drawing.Color.Transparent
        Me.pToolPanel.Location = New System.Drawing.Point(0, 270)
        Me.pToolPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.pToolPanel.MaximumSize = New System.Drawing.Size(250, 0)
        Me.pToolPanel.MinimumSize = New System.Drawing.Size(250, 10)
        Me.pToolPanel.Name = "pToolPanel"
        Me.pToolPanel.Size = New System.Drawing.Size(250, 10)
        Me.pToolPanel.TabIndex = 20011
        '
        'CharSetSelection1
        '
        Me.CharSetSelection1.AutoSize = True
        Me.CharSetSelection1.BackColor = System.Drawing.SystemColors.Control
        Me.CharSetSelection1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CharSetSelection1.Location = New System.Drawing.Point(0, 100)
        Me.CharSetSelection1.Margin = New System.Windows.Forms.Padding(0)
        Me.CharSetSelection1.Name = "CharSetSelection1"
        Me.CharSetSelection1.SelectedCharSet = 5
        Me.CharSetSelection1.Size = New System.Drawing.Size(256, 104)
        Me.CharSetSelection1.TabIndex = 20009
        '
        'ColorSelection1
        '
        Me.ColorSelection1.BackColor = System.Drawing.Color.Transparent
        Me.ColorSelection1.Location = New System.Drawing.Point(0, 0)
        Me.ColorSelection1.Margin = New System.Windows.Forms.Padding(0)
        Me.ColorSelection1.Name = "ColorSelection1"
        Me.ColorSelection1.Padding = New System.Windows.Forms.Padding(1)
        Me.ColorSelection1.SelectedBackColor = CType(0, Byte)
        Me.ColorSelection1.SelectedForeColor = CType(7, Byte)
        Me.ColorSelection1.Size = New System.Drawing.Size(251, 100)
        Me.ColorSelection1.TabIndex = 20008
        '
        'pTextInfo
        '
        Me.pTextInfo.BackColor = System.Drawing.Color.Transparent
        Me.pTextInfo.Location = New System.Drawing.Point(5, 725)
        Me.pTextInfo.Name = "pTextInfo"
        Me.pTextInfo.Size = New System.Drawing.Size(245, 25)
        Me.pTextInfo.TabIndex = 0
        Me.pTextInfo.Visible = False
        '
        'TPS
        '
        Me.TPS.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TPS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TPS.Location = New System.Drawing.Point(0, 27)
        Me.TPS.Name = "TPS"
        Me.TPS.Padding = New System.Windows.Forms.Padding(0)
        Me.TPS.Size = New System.Drawing.Size(995, 1013)
        Me.TPS.TabIndex = 0
        Me.TPS.TabStrip = Me.TS
        '
        'TS
        '
        Me.TS.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS.Location = New System.Drawing.Point(0, 0)
        Me.TS.Name = "TS"
        Me.TS.Size = New System.Drawing.Size(995, 27)
        Me.TS.TabIndex = 0
        Me.TS.Text = "TS"
        '
        'AnsiEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1248, 1045)
        Me.Controls.Add(Me.toolmnuMain)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.sp)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "AnsiEditor"
        Me.Text = "AnsiEditor"
        Me.toolmnuMain.ResumeLayout(False)
        Me.toolmnuMain.PerformLayout()
        Me.Status.ResumeLayout(False)
        Me.Status.PerformLayout()
        Me.sp.Panel1.ResumeLayout(False)
        Me.sp.Panel1.PerformLayout()
        Me.sp.Panel2.ResumeLayout(False)
        Me.sp.Panel2.PerformLayout()
        CType(Me.sp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
