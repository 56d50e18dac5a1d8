Imports ANSI_Editor.Fonts
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FontManager
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents AnsiFontBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents pEdit As System.Windows.Forms.Panel
    ''' <summary>
    ''' pcl and pcs use MyColorPanel, which is nested inside FontManager, so the type name is
    ''' written through this class.
    ''' </summary>
    Friend WithEvents pcl As ANSI_Editor.FontManager.MyColorPanel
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
    Friend WithEvents piclblcolselectcolorsbanner As System.Windows.Forms.PictureBox
    Friend WithEvents lblFC2 As System.Windows.Forms.Label
    Friend WithEvents lblBack2 As System.Windows.Forms.Label
    Friend WithEvents pFC As System.Windows.Forms.Panel
    ''' <summary>
    ''' The sixteen buttons rFC0 to rFC15 are declared here and the eight buttons rBC0 to rBC7 under
    ''' pBC. Any code that picks one of them by number must keep each group in its own range.
    ''' </summary>
    Friend WithEvents rFC15 As TorvoNor.SpecialButton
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
    Friend WithEvents pBC As System.Windows.Forms.Panel
    Friend WithEvents rBC7 As TorvoNor.SpecialButton
    Friend WithEvents rBC6 As TorvoNor.SpecialButton
    Friend WithEvents rBC5 As TorvoNor.SpecialButton
    Friend WithEvents rBC4 As TorvoNor.SpecialButton
    Friend WithEvents rBC3 As TorvoNor.SpecialButton
    Friend WithEvents rBC2 As TorvoNor.SpecialButton
    Friend WithEvents rBC1 As TorvoNor.SpecialButton
    Friend WithEvents rBC0 As TorvoNor.SpecialButton
    Friend WithEvents lblEditChar As System.Windows.Forms.Label
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnAddColumn As System.Windows.Forms.Button
    Friend WithEvents btnCopyCharacter As TorvoNor.SpecialButton
    Friend WithEvents btnDeleteCharacter As TorvoNor.SpecialButton
    ''' <summary>
    ''' Each dialog instance keeps its own FileName and Filter between uses. Because there are
    ''' separate Open and Save dialogs, each one remembers its own last settings independently.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pPreview As System.Windows.Forms.Panel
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
    ''' FadingLabelPanelItem and FadingLabelPanel are both types in the ANSI_Editor namespace, as
    ''' are SpecialButton and AnsiCanvas.
    ''' </summary>
    Friend WithEvents oFade As TorvoNor.FadingLabelPanelItem
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
    Friend WithEvents btnRemoveColumn As System.Windows.Forms.Button
    Friend WithEvents btnDebugResaveFont As TorvoNor.SpecialButton
    Friend WithEvents lblCanvasWidth As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCanvasHeight As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' The items cms_fnts_properties to cms_font_remapcols declared below belong to this shortcut
    ''' menu. They are separate objects from the mnu items with similar roles, so enabling or hiding
    ''' one does not change the other.
    ''' </summary>
    Friend WithEvents cms_fnts As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cms_fnts_properties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_SaveFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_Refresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fonts_edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_use As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSHSPC2 As System.Windows.Forms.Label
    Friend WithEvents lblSHSPC1 As System.Windows.Forms.Label
    Friend WithEvents chkShowHardSpaces As System.Windows.Forms.CheckBox
    Friend WithEvents fadeLbl As TorvoNor.FadingLabelPanel
    Friend WithEvents cms_font_savepreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_exporttdf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTDF As System.Windows.Forms.ToolStripMenuItem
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
    ''' field. Assigning a new AnsiCanvas detaches those handlers from the old canvas and attaches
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

End Class
