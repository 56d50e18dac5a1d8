' Holds the editor's and viewer's persisted preferences as one serializable object built on
' SettingsTemplate, with every default supplied by the property initializers. Fonts, window
' layout, recent files, SAUCE defaults and toolbox options all live here. The constructor then
' allocates the ten-slot recent-file and recent-font lists and re-applies the colour and
' display-mode defaults.
Imports System.ComponentModel
Imports ANSI_Creator.SDK
Imports BassMOD.NET
Imports RentaZa
''' <summary>
''' The Serializable attribute lets runtime formatters store the instance's fields, which here are
''' the hidden backing fields of the auto-properties.
''' </summary>
<Serializable> _
Public Class Settings
    Inherits SettingsTemplate
    Public Property FontEditorIconMode As Boolean = True 'icon view
    Public Property DefaultAlternateColors As Boolean = False
    Public Property DefaultShowGrid As Boolean = False
    Public Property DefaultInsertMode As Boolean = True
    Public Property DefaultIceColors As Boolean = False
    Public Property FontsBackupLocation As String = ""
    ''' <summary>
    ''' The path is rooted in the machine-wide CommonApplicationData folder and is computed each
    ''' time an instance is created, so it follows the folder of the machine running the code.
    ''' </summary>
    Public Property FontsCollectionPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "AnsiTextEditor\AnsiFonts")
    Public Property CodePageFontsIndexConnection As String = ""
    Public Property CodePageFontsLocation As String = ""
    Public Property ShowHardSpaces As Boolean = True
    Public Property MruSize As Integer = 20
    Public Property ShowSplash As Boolean = True

    Public Property DefaultForeColor As Integer = 7
    Public Property DefaultBackColor As Integer = 0
    Public Property DefaultCharSet As Byte = 1
    Public Property DefaultOutlineStyle As Byte = 9
    Public Property SauceDefaultArtist As String = ""
    Public Property SauceDefaultGroup As String = ""
    Public Property SauceAutoToday As Boolean = False
    ''' <summary>
    ''' Initialised to the numeric value 0 here, but the constructor replaces it with eDosFont.ANSI,
    ''' so a freshly built instance never keeps this initializer.
    ''' </summary>
    Public Property DefaultDisplayMode As eDosFont = 0
    Public Property DefaultExists As String = "d" 'AnsiEditorForm Settings for Prompt messagebox
    Public Property DefaultOpenDirectory As String = "" 'AnsiEditorForm Settings
    Public Property DefaultExportDirectory As String = "" 'AnsiEditorForm Settings
    Public Property DefaultSaveDirectory As String = "" 'AnsiEditorForm Settings
    Public Property RealtimeFontsPreview As Boolean = False 'AnsiFontMgr Settings
    ''' <summary>
    ''' No initializer, so the array would be Nothing until the constructor allocates it.
    ''' </summary>
    Public Property RecentFile As String()
    Public Property RecentFont As String()
    Public Property SelFont As Integer = -1 'AnsiFontMgr Settings
    Public Property sLastBrowsedFolder As String = "" 'AnsiFontMgr Settings
    Public Property DefaultTransparency As Boolean = False
    Public Property DefaultAnimSpeed As eAnimSpeeds = eAnimSpeeds.Fast
    Public Property DefaultEditorWindowMode As eWindowMode = eWindowMode.Normal
    Public Property DefaultEditorWidth As Integer = 1200
    Public Property DefaultEditorHeight As Integer = 800
    Public Property DefaultEditorScreen As Integer = -1
    Public Property DefaultEditorPosX As Integer = -1
    Public Property DefaultEditorPosY As Integer = -1
    Public Property DefaultMusicVolume As Integer = 100 'AnsiAnimationsPlayer Settings
    Public Property DefaultAnimMode As Boolean = True 'Full Virtual ANSI preview
    Public Property DefaultEditorFontMgrSplitterDistance As Integer = -1 'AnsiFontMgr Settings

    Public Property DefaultViewerWindowMode As eWindowMode = eWindowMode.Normal
    Public Property DefaultViewerWidth As Integer = 1200
    Public Property DefaultViewerHeight As Integer = 640
    Public Property DefaultViewerSpliter1Distance As Integer = 310
    Public Property DefaultViewerSpliter2Distance As Integer = 175 'Not Use
    Public Property DefaultviewerViewMode As eViewMode = eViewMode.Normal 'Not Use
    Public Property DefaultViewerVideoSize As eVideoSize = eVideoSize.SD '480p Not Use
    Public Property DefaultViewerScreen As Integer = -1
    Public Property DefaultViewerPosX As Integer = -1
    Public Property DefaultViewerPosY As Integer = -1

    Public Property DefaultAskConfirmation As Boolean = True 'AnsiEditorForm Settings for Prompt messagebox


    'ToolboxSettings
    Public Property DefaultEditTool As String = "" 'not use in Ansi Editor
    ''' <summary>
    ''' The property is typed Integer, so only the numeric value of eToolsMode.Draw is kept, not the
    ''' enum type.
    ''' </summary>
    Public Property DefaultTool As Integer = eToolsMode.Draw 'not use in Ansi Editor
    Public Property DefaultBlinkOn As Boolean = False 'not use in Ansi Editor
    Public Property ToolBrushSize As Integer = 1 'not use in Ansi Editor
    Public Property ToolEraseMaskOn As Boolean = False 'not use in Ansi Editor
    Public Property ToolGradientFillType As eGradientType = eGradientType.Left2Right 'not use in Ansi Editor
    Public Property ToolPaintChar As Byte = 219 'not use in Ansi Editor
    Public Property ToolPainterUseBCMask As Boolean = False 'not use in Ansi Editor
    Public Property ToolPainterUseFCMask As Boolean = False 'not use in Ansi Editor
    Public Property ToolPainterBCMaskColor As Int16 = 0
    Public Property ToolPainterFCMaskColor As Int16 = 0
    Public Property ToolPainterGradientColors As String = ""
    Public Property ToolSpaceIsBoundary As Boolean = False
    Public Property ToolBlockFill As Boolean = False
    Public Property ShowFontPreview As Boolean = True
    Public Property UseDefaultPreviewText As Boolean = True
    Public Property CustomPreviewText As String = "Custom Text"
    ''' <summary>
    ''' Property initializers run before this body, so every assignment below overrides the matching
    ''' initializer.
    ''' </summary>
    Public Sub New()
        ' The upper bound 9 gives ten elements, indices 0 through 9, for each list.
        _RecentFile = New String(9) {}
        _RecentFont = New String(9) {}
        ' The loop bound comes only from _RecentFile but also indexes _RecentFont, so both arrays
        ' must keep the same length.
        For i = 0 To _RecentFile.Length - 1
            ' The slots are filled with empty strings so that each entry holds a string rather
            ' than Nothing.
            _RecentFile(i) = ""
            _RecentFont(i) = ""
        Next
        ' Writing the backing fields directly repeats the initializer values of 7 and 0, keeping
        ' these defaults fixed even if an initializer above is changed.
        _DefaultForeColor = 7
        _DefaultBackColor = 0
        ' This assignment sets the real default display mode, replacing the 0 given by the
        ' initializer.
        _DefaultDisplayMode = eDosFont.ANSI
    End Sub
End Class
