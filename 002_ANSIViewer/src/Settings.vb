' Holds the application options as auto-implemented properties whose initializers supply the
' defaults, so a newly constructed instance is a complete default configuration. The constructor
' then fills the recent-file list and restates three defaults; since Visual Basic runs property
' initializers before the constructor body, those constructor assignments are what a new instance
' ends up with. The Serializable attribute marks the object for the runtime's serializers.
Imports System.Text.Encoding
Imports System.IO

''' <summary>
''' Holds the application options with their default values.
''' </summary>
<Serializable()> Public Class Settings
    Inherits SettingsTemplate

    Public Property FontEditorIconMode As Boolean = True
    Public Property DefaultAlternateColors As Boolean = False
    Public Property DefaultShowGrid As Boolean = False
    Public Property DefaultInsertMode As Boolean = True
    Public Property DefaultIceColors As Boolean = False
    Public Property FontsBackupLocation As String = ""
    ''' <summary>
    ''' The default is built each time an instance is created, from the current user's Documents
    ''' folder, and the trailing backslash makes the combined path end with a directory separator.
    ''' </summary>
    Public Property FontsCollectionPath As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "AnsiFonts\")
    Public Property CodePageFontsIndexConnection As String = ""
    Public Property CodePageFontsLocation As String = ""
    Public Property ShowHardSpaces As Boolean = True
    Public Property MruSize As Integer = 20
    Public Property ShowSplash As Boolean = True
    Public Property DefaultForeColor As Integer = 7
    Public Property DefaultBackColor As Integer = 0
    ''' <summary>
    ''' Byte-typed options such as this one and ToolPaintChar can only hold 0 through 255.
    ''' </summary>
    Public Property DefaultCharSet As Byte = 1
    Public Property DefaultOutlineStyle As Byte = 9
    Public Property SauceDefaultArtist As String = ""
    Public Property SauceDefaultGroup As String = ""
    Public Property SauceAutoToday As Boolean = False

    Public Property DefaultDisplayMode As eDosFont = eDosFont.DOS80x25
    Public Property DefaultExists As String = "d"
    Public Property DefaultOpenDirectory As String = ""
    Public Property DefaultExportDirectory As String = ""
    Public Property DefaultSaveDirectory As String = ""
    Public Property RealtimeFontsPreview As Boolean = False
    ''' <summary>
    ''' Has no initializer; without the constructor this array would be Nothing.
    ''' </summary>
    Public Property RecentFile As String()
    Public Property SelFont As Integer = -1
    Public Property sLastBrowsedFolder As String = ""


    Public Property DefaultAnimSpeed As eAnimSpeeds = eAnimSpeeds.s14___4K_BPS
    Public Property DefaultEditorWindowMode As eWindowMode = eWindowMode.Window
    Public Property DefaultEditorWidth As Integer = 1200
    Public Property DefaultEditorHeight As Integer = 800
    Public Property DefaultEditorScreen As Integer = -1
    Public Property DefaultEditorPosX As Integer = -1
    Public Property DefaultEditorPosY As Integer = -1
    Public Property DefaultMusicVolume As Integer = 100
    Public Property DefaultAnimMode As Boolean = True

    Public Property DefaultViewerWindowMode As eWindowMode = eWindowMode.Window
    Public Property DefaultViewerWidth As Integer = 1200
    Public Property DefaultViewerHeight As Integer = 640
    Public Property DefaultViewerSpliter1Distance As Integer = 310
    Public Property DefaultViewerSpliter2Distance As Integer = 175
    Public Property DefaultviewerViewMode As eViewMode = eViewMode.Details
    Public Property DefaultViewerVideoSize As eVideoSize = eVideoSize.Auto
    Public Property DefaultViewerScreen As Integer = -1
    Public Property DefaultViewerPosX As Integer = -1
    Public Property DefaultViewerPosY As Integer = -1

    Public Property DefaultTool As Integer = 6
    Public Property DefaultBlinkOn As Boolean = False
    Public Property ToolBrushSize As Integer = 1
    Public Property ToolEraseMaskOn As Boolean = False
    Public Property ToolGradientFillType As eGradientType = eGradientType.Linear
    Public Property ToolPaintChar As Byte = 219
    Public Property ToolPainterUseBCMask As Boolean = False
    Public Property ToolPainterUseFCMask As Boolean = False
    Public Property ToolPainterBCMaskColor As Byte = 0
    Public Property ToolPainterFCMaskColor As Byte = 0
    Public Property ToolPainterGradientColors As String = ""
    Public Property ToolSpaceIsBoundary As Boolean = False
    Public Property ToolBlockFill As Boolean = False

    Public Sub New()
        ' ReDim takes an upper bound, so 9 yields ten slots, indexes 0 through 9; the loop then
        ' replaces each Nothing element with an empty string so callers can read any slot without
        ' a null check.
        ReDim _RecentFile(9)
        For i As Integer = 0 To _RecentFile.Length - 1
            _RecentFile(i) = ""
        Next
        ' These repeat the declared defaults and run after the initializers, so changing the
        ' default of any of these three properties at its declaration alone has no effect on a new
        ' instance.
        _DefaultForeColor = 7
        _DefaultBackColor = 0
        _DefaultDisplayMode = eDosFont.DOS80x25
    End Sub
End Class
