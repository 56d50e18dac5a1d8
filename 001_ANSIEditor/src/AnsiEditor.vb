Imports ANSIEditorSDK
Imports Ionic.Zip
Imports Ionic.Zlib
Imports BassMOD.Net


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AnsiEditor
    Inherits ANSI_Editor.KeyboardAndMouseV3

    'Wordt door de Windows Form Designer vereist
    Private components As System.ComponentModel.IContainer

    ' Handled by ATEFontListView while it sits on this window.
    Public Event MousePositionChanged(ByVal sender As Object, ByVal oldp As Point, ByVal p As Point)

    ''' <summary>
    ''' Holds the editor window's toolbar separators, menu items, tool panels and selection controls
    ''' as WithEvents fields, so any method in this partial class whose Handles clause names one of
    ''' them receives that control's events. Each field is Nothing until a control is created and
    ''' stored in it, and no Handles-bound handler can fire before then.
    ''' </summary>
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolmnuTransparency As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolmnuRecentFnts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents oFade As TorvoNor.FadingLabelPanelItem
    ''' <summary>
    ''' Like the other fields, reassigning this WithEvents field detaches Handles-bound handlers
    ''' from the old button and attaches them to the new one.
    ''' </summary>
    Friend WithEvents MainMenuProgressCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolMnuImport As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Both selectors are ANSI_Editor controls; because they are WithEvents, replacing either
    ''' instance at run time moves its Handles-bound handlers to the new instance.
    ''' </summary>
    Friend WithEvents CharSetSelection1 As ANSI_Editor.CharSetSelection
    Friend WithEvents ColorSelection1 As ANSI_Editor.ColorSelection
    Friend WithEvents pToolPanel As System.Windows.Forms.Panel
    Friend WithEvents pToolSelection As ANSI_Editor.ToolSelection
    ''' <summary>
    ''' Export menu items, one field per output format; a further format needs its own field and
    ''' must be named in a Handles clause before its clicks reach any code.
    ''' </summary>
    Friend WithEvents toolMnuExportAVIVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolMnuExportAnimatedGif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolMnuExportWMVVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolMnuExportFLVVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolMnuExportMPGVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolMnuExportMP4Video As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolMnuExportMKVVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolMnuExportVOBVideo As System.Windows.Forms.ToolStripMenuItem

#Region "Faders"

    ''' <summary>
    ''' A Double field starts at 0 until it is assigned.
    ''' </summary>
    Private m_deltaTime As Double

#End Region


#Region "Video Encoding"
#End Region



End Class
