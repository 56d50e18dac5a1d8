Imports System.IO

''' <summary>
''' The viewer's start and its program-wide state. Sub Main loads the settings (the form writes
''' them while it is being built), reads a folder or a file from the command line, creates the
''' code-page font manager and runs the viewer window.
''' </summary>
Public Module MainModule
    Public Enum eColorType
        ForeColor = 1
        BackColor = 0
    End Enum

    Public oSettings As Settings
    Public oFntMgr As Fonts.FntMgr
    Public oSubFonts As FntMgr_SubFonts
    Public oSystems As FntMgr_Systems
    Public aCharSets As CharacterFKeys
    Public oOutMaps As List(Of Byte()) = OutlineMaps()
    Public SelIceColors As Boolean
    Public SelForeColor As Byte = 7
    Public SelBackColor As Byte = 0
    Public SelCharWidth As Integer = 8
    Public SelCharHeight As Integer = 16
    Public sInitialFolder As String = ""
    Public sInitialFile As String = ""
    Public bLoadItem As Boolean = False
    Public HelpFile As String = Path.Combine(App_Path(), "AnsiTextEditor.chm")
    Public oCurrCSI As CShItem
    Public sCurrFile As String = ""
    Public LastSelectedCSI As CShItem
    Public executing_assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

    ''' <summary>
    ''' The outline styles of TheDraw outline fonts: for each style, the code-page 437 characters
    ''' that the font's codes 64 to 79 ("@" to "O") are drawn with. The codes stand for: blank,
    ''' horizontal, vertical, the four corners (top-left, top-right, bottom-left, bottom-right), the
    ''' four tees (left, right, top, bottom), the cross, then horizontal, vertical, horizontal,
    ''' vertical again. The styles take turns among single, double, single-across/double-down and
    ''' double-across/single-down lines.
    ''' </summary>
    Private Function OutlineMaps() As List(Of Byte())
        Dim sets As Byte()() = {
            New Byte() {32, 196, 179, 218, 191, 192, 217, 195, 180, 194, 193, 197, 196, 179, 196, 179},
            New Byte() {32, 205, 186, 201, 187, 200, 188, 204, 185, 203, 202, 206, 205, 186, 205, 186},
            New Byte() {32, 196, 186, 214, 183, 211, 189, 199, 182, 210, 208, 215, 196, 186, 196, 186},
            New Byte() {32, 205, 179, 213, 184, 212, 190, 198, 181, 209, 207, 216, 205, 179, 205, 179}}
        Dim lst As New List(Of Byte())
        For i As Integer = 0 To 18
            lst.Add(sets(i Mod sets.Length))
        Next
        Return lst
    End Function

    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    <STAThread()>
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        oSettings = New Settings
        oSettings.Load()
        If oSettings.CodePageFontsLocation = "" Then oSettings.CodePageFontsLocation = Path.Combine(App_Path(), "CodePageFonts")
        SelIceColors = oSettings.DefaultIceColors

        ' A folder argument opens that folder; a file argument opens its folder and shows the file.
        ' Without one the last browsed folder is opened again.
        sInitialFolder = oSettings.sLastBrowsedFolder
        If args.Length > 0 Then
            Dim sArg As String = Path.GetFullPath(args(0))
            If Directory.Exists(sArg) Then
                sInitialFolder = sArg
            ElseIf File.Exists(sArg) Then
                sInitialFolder = Path.GetDirectoryName(sArg)
                sInitialFile = sArg
                bLoadItem = True
            End If
        End If

        ' Every file item of the folder tree gets its file-type detection.
        CShItem.FileObjectCreator = Function(f As String) New FTDetector(f)

        Application.Run(New ANSIViewer)
    End Sub
End Module
