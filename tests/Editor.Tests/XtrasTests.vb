Imports System.IO
Imports System.IO.Compression
Imports ANSI_Editor

' Xtras menu: the 16colors browser (SixTeenColors) against the local art-pack service
' (stubs/SixteenColorsService, started here on port 80), reached at the addresses in its code through
' the machine's hosts file (127.0.0.1 api.sixteencolors.net sixteencolors.net), and the launches of
' the viewer and the two tools.
Public Class SixteenColorsBrowserTests
    Implements IDisposable

    ''' <summary>
    ''' Five levels up from the test's output folder to the stub service's data folder.
    ''' </summary>
    Private Shared ReadOnly Data As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "SixteenColorsService", "data"))
    ''' <summary>
    ''' A shared initializer, so one server on port 80 serves every test in the class; the tests do
    ''' not stop it, except for one that stops and restarts it.
    ''' </summary>
    Private Shared ReadOnly server As SixteenColorsService.PackServer = StartService()
    Private ReadOnly frm As SixTeenColors
    Private ReadOnly messages As New List(Of String)

    Public Sub New()
        FormatsHome.Init()
        ' Each test runs on a new instance of the class, so each gets its own browser form, which
        ' Dispose closes.
        frm = New SixTeenColors
        frm.Show()
    End Sub

    Private Shared Function StartService() As SixteenColorsService.PackServer
        Dim s As New SixteenColorsService.PackServer(Data)
        s.Start(80)
        Return s
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
        frm.Dispose()
    End Sub

    Private Function Ctl(Of T As Control)(name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Private Function Names(lst As ListBox) As String()
        ' GetItemText yields the text the list shows for each item.
        Return lst.Items.Cast(Of Object).Select(Function(o) lst.GetItemText(o)).ToArray()
    End Function

    Private Sub WaitFor(cond As Func(Of Boolean))
        Dim sw = Stopwatch.StartNew()
        ' Polls with DoEvents, so the form's own work keeps running. After 15 seconds it gives up
        ' silently, and the assertion that follows reports the failure.
        While Not cond() AndAlso sw.ElapsedMilliseconds < 15000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Sub SelectFile(name As String, Optional pack As String = "lamp-02")
        Dim years = Ctl(Of ListBox)("lstYears"), packs = Ctl(Of ListBox)("lstPacks"), items = Ctl(Of ListBox)("lstItems")
        ' Only two years exist: lamp-02 lies under the second (1997), and every other pack under
        ' the first. Each selection fills the next list before the following line reads it; a name
        ' that is not found gives index −1, which clears the selection.
        years.SelectedIndex = If(pack = "lamp-02", 1, 0)
        packs.SelectedIndex = Array.IndexOf(Names(packs), pack & ".zip")
        items.SelectedIndex = Array.IndexOf(Names(items), name)
    End Sub

    <Fact>
    Public Sub BrowsesYearsPacksAndFiles()
        Dim years = Ctl(Of ListBox)("lstYears")
        Assert.Equal({"1996 (1)", "1997 (1)"}, Names(years))
        Assert.Equal("2", Ctl(Of Label)("txtNumYears").Text)
        years.SelectedIndex = 1
        Assert.Equal({"lamp-02.zip"}, Names(Ctl(Of ListBox)("lstPacks")))
        years.SelectedIndex = 0
        Dim packs = Ctl(Of ListBox)("lstPacks")
        Assert.Equal({"nightink-01.zip"}, Names(packs))
        packs.SelectedIndex = 0
        Assert.Equal({"NIGHTINK.NFO", "STRIPES.BIN", "SUNSET.ANS", "TUNE.MOD"}, Names(Ctl(Of ListBox)("lstItems")))
        Assert.Equal("4", Ctl(Of Label)("txtnumItems").Text)
    End Sub

    <Fact>
    Public Sub PreviewsPictures()
        Dim pview = Ctl(Of ImageBox)("pview")
        SelectFile("MOON.GIF")
        ' Waiting on a size tells the new picture apart from whatever the box showed before.
        WaitFor(Function() pview.Image IsNot Nothing AndAlso pview.Image.Width = 24)
        Assert.Equal(New Size(24, 16), pview.Image.Size)
        SelectFile("SKY.PCX")
        WaitFor(Function() pview.Image IsNot Nothing AndAlso pview.Image.Height = 8)
        Assert.Equal(New Size(16, 8), pview.Image.Size)
    End Sub

    <Fact>
    Public Sub PreviewsArtOnThePage()
        Dim pg = Ctl(Of Page)("Pg")
        ' File, pack, a cell and the character code the file puts there.
        For Each f In {({"SUNSET.ANS", "nightink-01", 0, 0, 219}), ({"STRIPES.BIN", "nightink-01", 4, 0, 177}),
                       ({"NIGHTINK.NFO", "nightink-01", 2, 0, AscW("N"c)}), ({"WAVE.XB", "lamp-02", 1, 0, AscW("~"c)})}
            SelectFile(CStr(f(0)), CStr(f(1)))
            WaitFor(Function() pg.FileName = CStr(f(0)))
            Assert.True(pg.Visible, CStr(f(0)))
            Assert.Equal(CInt(f(4)), CInt(pg.Scr(CInt(f(2)), CInt(f(3))).DosChar))
        Next

        ' A site that takes half a second to answer.
        Dim slow As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        slow.Start()
        Threading.ThreadPool.QueueUserWorkItem(Sub()
                                                   Using c = slow.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s)
                                                       ' Reads request lines up to the blank line that ends
                                                       ' the header. VB's string comparison treats Nothing
                                                       ' as "", so a closed connection also ends the loop.
                                                       While r.ReadLine() <> ""
                                                       End While
                                                       Threading.Thread.Sleep(500)
                                                       Dim art = File.ReadAllBytes(Path.Combine(Data, "1996", "nightink-01", "SUNSET.ANS"))
                                                       Dim head = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & art.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                                       s.Write(head, 0, head.Length)
                                                       s.Write(art, 0, art.Length)
                                                   End Using
                                               End Sub)
        ' No WaitFor follows, so the assertions expect LoadFromFile to have finished the
        ' half-second download by the time it returns.
        pg.LoadFromFile("http://127.0.0.1:" & CType(slow.LocalEndpoint, Net.IPEndPoint).Port & "/SLOW.ANS")
        slow.Stop()
        Assert.Equal("SLOW.ANS", pg.FileName)
        Assert.Equal(219, CInt(pg.Scr(0, 0).DosChar))
    End Sub

    <Fact>
    Public Sub EscapesNamesInTheAddressesItAsksFor()
        ' Spaces, "#" and "%" in a path are escaped and its slashes kept, and "?" is escaped as
        ' well. A parameter value also has "/" and "&" escaped.
        Assert.Equal("/pack/night%20ink/raw/A%231%25.ANS", SixTeenColors.URLENc("/pack/night ink/raw/A#1%.ANS"))
        Assert.Equal("http://sixteencolors.net/a%3Fb", SixTeenColors.URLENc("http://sixteencolors.net/a?b"))
        Assert.Equal("lamp%2002%2Fx%26y", SixTeenColors.URLEncParamValue("lamp 02/x&y"))
    End Sub

    <Fact>
    Public Sub PlaysTrackerMusicAndStopsIt()
        Dim audio = Ctl(Of TorvoNor.SpecialButton)("chkAudioOn")
        SelectFile("TUNE.MOD", "nightink-01")
        WaitFor(Function() audio.Visible)
        Assert.True(audio.Visible)
        ' Choosing a file that is not music afterwards has to hide the audio button again.
        audio.Checked = True
        Assert.Equal(0, Un4seen.BassMOD.BassMOD.BASSMOD_GetVolume())
        SelectFile("STRIPES.BIN", "nightink-01")
        Assert.False(audio.Visible)
    End Sub

    ' Answers the Save As dialog with the given file and the message that follows with OK, while
    ' the menu item runs.
    Private Sub SaveThrough(item As ToolStripItem, target As String)
        EditorHome.AnswerDialogs(Sub(f)
                                     ' Every nested control of the window, found depth-first by
                                     ' All.
                                     Dim ctls = All(f).ToArray()
                                     ' The exact ComboBox type whose text holds a dot is taken for
                                     ' the file name box; the "&" mnemonic is stripped from button
                                     ' captions before comparing.
                                     Dim name = ctls.FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text.Contains("."))
                                     Dim button = ctls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Save" OrElse b.Text = "OK")
                                     ' Until the dialog has built these controls, the tick does
                                     ' nothing, and the next tick tries again.
                                     If button Is Nothing OrElse (f.Text = "Save As" AndAlso name Is Nothing) Then Return
                                     If f.Text = "Save As" Then name.Text = target Else messages.Add(f.Text)
                                     button.PerformClick()
                                 End Sub,
                                 Sub() item.PerformClick())
    End Sub

    Private Shared Iterator Function All(c As Control) As IEnumerable(Of Control)
        ' Pre-order: each control comes before its children.
        For Each x As Control In c.Controls
            Yield x
            For Each y In All(x)
                Yield y
            Next
        Next
    End Function

    <Fact>
    Public Sub DownloadsAFileAndAWholePack()
        Dim dir = Path.Combine(Path.GetTempPath(), "xtras-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        SelectFile("WAVE.XB")
        ' The first item of a list's context menu downloads the selection, and the saved bytes
        ' must equal the stub's source file.
        SaveThrough(Ctl(Of ListBox)("lstItems").ContextMenuStrip.Items(0), Path.Combine(dir, "WAVE.XB"))
        Assert.Equal(File.ReadAllBytes(Path.Combine(Data, "1997", "lamp-02", "WAVE.XB")), File.ReadAllBytes(Path.Combine(dir, "WAVE.XB")))

        SaveThrough(Ctl(Of ListBox)("lstPacks").ContextMenuStrip.Items(0), Path.Combine(dir, "lamp-02.zip"))
        Using zip = ZipFile.OpenRead(Path.Combine(dir, "lamp-02.zip"))
            Assert.Equal({"MOON.GIF", "SKY.PCX", "WAVE.XB"}, zip.Entries.Select(Function(e) e.Name).ToArray())
        End Using
        Assert.Equal({"File Saved", "Pack Saved"}, messages)
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub AnAnswerThatIsNoJsonIsReportedAsNoConnection()
        Dim years = Ctl(Of ListBox)("lstYears"), packs = Ctl(Of ListBox)("lstPacks")
        years.SelectedIndex = 0
        ' Clearing the pack selection makes the later selection of pack 0 a real change that sends
        ' a request.
        packs.SelectedIndex = -1
        ' The site answers every call with a web page instead of JSON.
        server.Stop()
        Dim site As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 80)
        site.Start()
        Dim answering As New Threading.Thread(
            Sub()
                Try
                    ' Serves one connection after another until site.Stop makes AcceptTcpClient
                    ' throw; the empty Catch then ends the thread, and IsBackground keeps it from
                    ' holding the process open.
                    Do
                        Using c = site.AcceptTcpClient(), s = c.GetStream()
                            Dim r As New StreamReader(s)
                            While r.ReadLine() <> ""
                            End While
                            Dim page = Text.Encoding.ASCII.GetBytes("<html><body>Down for maintenance</body></html>")
                            Dim head = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/html" & vbCrLf & "Content-Length: " & page.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                            s.Write(head, 0, head.Length)
                            s.Write(page, 0, page.Length)
                        End Using
                    Loop
                Catch ex As Exception
                End Try
            End Sub) With {.IsBackground = True}
        answering.Start()
        Try
            ' With the cache off, each step below has to ask the site.
            Ctl(Of CheckBox)("chkUseCache").Checked = False
            Dim answer As Action(Of Form) = Sub(f)
                                                ' Browser forms are skipped, so the extra browser
                                                ' opened below is left alone while its message is
                                                ' recorded and closed.
                                                If TypeOf f Is SixTeenColors Then Return
                                                messages.Add(f.Text)
                                                f.Close()
                                            End Sub
            ' A pack selection, a year selection and a new browser each ask the site once, and
            ' each must report "No Connection".
            EditorHome.AnswerDialogs(answer, Sub() packs.SelectedIndex = 0)
            EditorHome.AnswerDialogs(answer, Sub() years.SelectedIndex = 1)
            EditorHome.AnswerDialogs(answer, Sub()
                                                 Using another As New SixTeenColors
                                                     another.Show()
                                                 End Using
                                             End Sub)
            Assert.Equal({"No Connection", "No Connection", "No Connection"}, messages)
        Finally
            ' The stub takes port 80 back for the other tests, even after a failure.
            site.Stop()
            server.Start(80)
        End Try
    End Sub
End Class

Public Class XtrasLaunchTests

    ' Process ids whose command line names the program.
    Private Shared Function Running(exe As String) As Integer()
        ' Numeric folders under /proc are process ids. Each one's cmdline holds the NUL-separated
        ' arguments, and any argument whose file name matches counts. A process that ends during
        ' the scan, or can't be read, is skipped.
        Return Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(n) n.All(AddressOf Char.IsDigit)).Where(
            Function(n)
                Try
                    Return File.ReadAllText("/proc/" & n & "/cmdline").Split(ChrW(0)).Any(Function(a) Path.GetFileName(a) = exe)
                Catch ex As Exception
                    Return False
                End Try
            End Function).Select(Function(n) CInt(n)).ToArray()
    End Function

    <Fact>
    Public Sub XtrasMenuStartsTheViewerAndTheTwoTools()
        EditorHome.NewWindow()
        Dim strip = CType(EditorHome.Window.Controls.Find("toolmnuMain", True)(0), ToolStrip)
        Dim xtras = CType(strip.Items("toolmnu_h_extras"), ToolStripDropDownItem)
        For Each pair In {({"LaunchATEViewerToolStripMenuItem", "ANSI-Viewer.exe"}), ({"TDFFontsToolToolStripMenuItem", "TDF-Tool.exe"}), ({"SystemFontsToolToolStripMenuItem", "FontTool.exe"})}
            ' Processes already running beforehand are not counted as started.
            Dim before = Running(pair(1))
            ' A "not found" message would wait for a click: it is closed, and the check below fails.
            EditorHome.AnswerDialogs(Sub(f) f.Close(), Sub() xtras.DropDownItems(pair(0)).PerformClick(), 500)
            Dim started As Integer() = {}
            Dim sw = Stopwatch.StartNew()
            While started.Length = 0 AndAlso sw.ElapsedMilliseconds < 10000
                Threading.Thread.Sleep(100)
                started = Running(pair(1)).Except(before).ToArray()
            End While
            ' Exactly one new process must appear within ten seconds; it is then killed, so no
            ' tool outlives the test.
            Assert.True(started.Length = 1, pair(1) & " was not started")
            Process.GetProcessById(started(0)).Kill()
        Next
    End Sub
End Class
