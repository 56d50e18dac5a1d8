Imports System.Reflection
Imports System.Text
Imports ANSI_Viewer
Imports ExpTreeLib

''' <summary>
''' The viewer as its Sub Main starts it (settings loaded, file-type detection handed to the
''' folder tree, the window shown on a start folder), over a folder of small art files made here.
''' </summary>
Public Class ViewerFixture
    Implements IDisposable

    Public ReadOnly Art As String = Path.Combine(Path.GetTempPath(), "ViewerTests_" & Guid.NewGuid().ToString("N"))
    Public Form As ANSIViewer
    Private ReadOnly uiThread As Threading.Thread

    ''' <summary>
    ''' The window lives on its own thread with its own message loop, as under Sub Main: the
    ''' tests run on other threads and hand their steps to it through Ui.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Art)
        Files.Write(Art)
        Dim ready As New Threading.ManualResetEvent(False)
        uiThread = New Threading.Thread(
            Sub()
                MainModule.oSettings = New Settings
                MainModule.oSettings.Load()
                MainModule.oSettings.CodePageFontsLocation = Path.Combine(MainModule.App_Path(), "CodePageFonts")
                MainModule.oSettings.DefaultAnimMode = False
                MainModule.oSettings.DefaultAnimSpeed = eAnimSpeeds.s14___4K_BPS
                MainModule.oSettings.DefaultviewerViewMode = eViewMode.Details
                MainModule.sInitialFolder = Art
                CShItem.FileObjectCreator = Function(file As String) New FTDetector(file)
                Form = New ANSIViewer
                AddHandler Form.Shown, Sub() ready.Set()
                Application.Run(Form)
            End Sub)
        uiThread.SetApartmentState(Threading.ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ready.WaitOne(30000)
        Ui(Sub() Viewer.Pump(500))
    End Sub

    ''' <summary>Runs a step of a test on the window's thread.</summary>
    Public Sub Ui(action As Action)
        Form.Invoke(action)
    End Sub

    Public Function Ui(Of T)(fn As Func(Of T)) As T
        Return CType(Form.Invoke(fn), T)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui(Sub() Form.Dispose())
        Try
            Directory.Delete(Art, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

Public Module Viewer
    ''' <summary>Lets the window handle its messages (and the viewer's worker results) for ms milliseconds.</summary>
    Public Sub Pump(ms As Integer)
        Dim t As Date = Now.AddMilliseconds(ms)
        Do While Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Pumps messages until cond holds, at most 15 seconds.</summary>
    Public Function WaitFor(cond As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(15)
        Do Until cond()
            If Now > t Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    Public Function Field(Of T)(o As Object, name As String) As T
        Dim f As FieldInfo = o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If f IsNot Nothing Then Return CType(f.GetValue(o), T)
        Return CType(o.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(o), T)
    End Function

    Public Function [Call](o As Object, name As String, ParamArray args() As Object) As Object
        Try
            Return o.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(o, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Shows a file as a click in the file list does, and waits for its picture.</summary>
    Public Function View(f As ViewerFixture, name As String) As Image
        Dim pic As PictureBox = Field(Of PictureBox)(f.Form, "picView")
        Dim loading As Image = Nothing
        f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, name)))
        loading = pic.Image
        WaitFor(Function() pic.Image IsNot loading)
        Pump(300)
        Return pic.Image
    End Function
End Module

''' <summary>The art files of the tests, each a few bytes in its own format.</summary>
Public Module Files
    Public ReadOnly Esc As String = ChrW(27) & "["

    Public Function Sauce(title As String, author As String, group As String, dataType As Byte, fileType As Byte, w As Short, h As Short) As Byte()
        Dim b As New List(Of Byte) From {26}
        b.AddRange(Encoding.ASCII.GetBytes("SAUCE00" & title.PadRight(35) & author.PadRight(20) & group.PadRight(20) & "20261215"))
        b.AddRange(BitConverter.GetBytes(0))
        b.Add(dataType)
        b.Add(fileType)
        b.AddRange(BitConverter.GetBytes(w))
        b.AddRange(BitConverter.GetBytes(h))
        b.AddRange(New Byte(27) {})
        Return b.ToArray()
    End Function

    Public Function Cp437(s As String) As Byte()
        Return Encoding.GetEncoding(437).GetBytes(s)
    End Function

    Public Sub Write(dir As String)
        Dim ans As Byte() = Cp437(Esc & "0;1;33;44mHello " & Esc & "0;32mANSI" & Esc & "0m world" & vbCrLf & Esc & "5;35mBlink" & Esc & "0m" & vbCrLf)
        File.WriteAllBytes(Path.Combine(dir, "hello.ans"), ans.Concat(Sauce("Hello Title", "Tester", "TestGroup", 1, 1, 80, 2)).ToArray())
        File.WriteAllBytes(Path.Combine(dir, "plain.asc"), Cp437("Plain text" & vbCrLf))
        File.WriteAllBytes(Path.Combine(dir, "board.pcb"), Cp437("@X1EPCB@X07 text" & vbCrLf))
        File.WriteAllBytes(Path.Combine(dir, "utf8.txt"), New Byte() {&HEF, &HBB, &HBF}.Concat(Encoding.UTF8.GetBytes(ChrW(&HE9) & ChrW(&H2588) & vbCrLf)).ToArray())
        ' PCX, 8 bits, 4 x 2: a row of colour 1 (red) and a row of colour 2 (blue), run-length coded.
        Dim pcx(127) As Byte
        pcx(0) = 10 : pcx(1) = 5 : pcx(2) = 1 : pcx(3) = 8
        pcx(8) = 3 : pcx(10) = 1 : pcx(65) = 1 : pcx(66) = 4
        Dim pal(768) As Byte
        pal(0) = 12 : pal(4) = 255 : pal(9) = 255
        File.WriteAllBytes(Path.Combine(dir, "pic.pcx"), pcx.Concat(New Byte() {&HC4, 1, &HC4, 2}).Concat(pal).ToArray())
        File.WriteAllBytes(Path.Combine(dir, "song.mod"), New Byte(1083) {})
        File.WriteAllBytes(Path.Combine(dir, "sound.wav"), Encoding.ASCII.GetBytes("RIFF" & ChrW(36) & ChrW(0) & ChrW(0) & ChrW(0) & "WAVEfmt "))
        File.WriteAllBytes(Path.Combine(dir, "font.tdf"), TheDrawFont())
    End Sub

    ''' <summary>A TheDraw font file holding one colour font, "TestFont", with only the letter A.</summary>
    Public Function TheDrawFont() As Byte()
        Dim glyph As Byte() = {3, 2, &HDB, &H1E, &HDF, &H1E, &HDB, &H1E, 13, &HDB, &H4F, 32, &H4F, &HDB, &H4F, 0}
        Dim b As New List(Of Byte) From {&H13}
        b.AddRange(Encoding.ASCII.GetBytes("TheDraw FONTS file"))
        b.AddRange(New Byte() {&H1A, &H55, &HAA, 0, &HFF, 8})
        b.AddRange(Encoding.ASCII.GetBytes("TestFont"))
        b.AddRange(New Byte(4 + 4 - 1) {})
        b.AddRange(New Byte() {2, 1})
        b.AddRange(BitConverter.GetBytes(CShort(glyph.Length)))
        For i As Integer = 0 To 93
            b.AddRange(BitConverter.GetBytes(If(i = 32, CUShort(0), CUShort(&HFFFF))))
        Next
        b.AddRange(glyph)
        Return b.ToArray()
    End Function
End Module
