' Stand-in for the art-pack site that the editor's 16colors browser (SixTeenColors.vb) reads:
' api.sixteencolors.net (years, a year's packs, a pack's details with its files, as JSON) and
' sixteencolors.net (the files and the pack archives). It serves the packs held under its data
' folder: data/<year>/<pack>/<files>, with data/<year>/<pack>.info ("month=.." and
' "groups=a,b" lines). The addresses in the programs' code stay as they are: a hosts-file entry
' naming 127.0.0.1 for both hosts brings their requests here (port 80); requests sent to it as
' an HTTP proxy (http_proxy=http://127.0.0.1:<port>) are answered the same.
Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Compression
Imports System.Text
Imports System.Threading

Public Class PackServer
    Private ReadOnly m_Root As String
    Private m_Listener As TcpListener

    Public Sub New(ByVal dataFolder As String)
        m_Root = dataFolder
    End Sub

    ''' <summary>The port listened on (the one the system gave when 0 was asked for).</summary>
    Public ReadOnly Property Port As Integer
        Get
            Return CType(m_Listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start(ByVal nPort As Integer)
        m_Listener = New TcpListener(IPAddress.Loopback, nPort)
        m_Listener.Start()
        Dim thr As New Thread(AddressOf AcceptLoop)
        thr.IsBackground = True
        thr.Start()
    End Sub

    Public Sub [Stop]()
        m_Listener.Stop()
    End Sub

    Private Sub AcceptLoop()
        Try
            Do
                Dim client As TcpClient = m_Listener.AcceptTcpClient()
                Dim thr As New Thread(AddressOf Serve)
                thr.IsBackground = True
                thr.Start(client)
            Loop
        Catch ex As SocketException
            ' Stopped.
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Serve(ByVal o As Object)
        Using client As TcpClient = CType(o, TcpClient)
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim requestLine As String = ReadLine(stream)
                Dim sHost As String = ""
                Dim sLine As String = ReadLine(stream)
                While sLine <> ""
                    If sLine.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then sHost = sLine.Substring(5).Trim()
                    sLine = ReadLine(stream)
                End While

                Dim parts() As String = requestLine.Split(" "c)
                Dim status As String = "404 Not Found"
                Dim body As Byte() = Encoding.ASCII.GetBytes("Not found")
                Dim contentType As String = "text/plain"
                ' Only GET is answered. HEAD and every other method get the 404 reply, although
                ' HTTP requires general-purpose servers to support HEAD as well as GET.
                If parts.Length >= 2 AndAlso parts(0) = "GET" Then
                    Dim target As String = parts(1)
                    If target.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then
                        Dim u As New Uri(target)
                        sHost = u.Host
                        target = u.PathAndQuery
                    End If
                    Dim found As Byte() = Nothing
                    If Answer(sHost.Split(":"c)(0).ToLower(), target, found, contentType) Then
                        status = "200 OK"
                        body = found
                    End If
                End If

                Dim head As String = "HTTP/1.1 " & status & vbCrLf &
                                     "Content-Type: " & contentType & vbCrLf &
                                     "Content-Length: " & body.Length & vbCrLf &
                                     "Connection: close" & vbCrLf & vbCrLf
                Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
                stream.Write(headBytes, 0, headBytes.Length)
                stream.Write(body, 0, body.Length)
                stream.Flush()
            Catch ex As IOException
                ' The client went away.
            End Try
        End Using
    End Sub

    Private Shared Function ReadLine(ByVal stream As Stream) As String
        Dim sb As New StringBuilder
        Do
            Dim b As Integer = stream.ReadByte()
            If b = -1 OrElse b = 10 Then Exit Do
            If b <> 13 Then sb.Append(ChrW(b))
        Loop
        Return sb.ToString()
    End Function

    ''' <summary>Answers one request; False when nothing is found there.</summary>
    Public Function Answer(ByVal sHost As String, ByVal target As String, ByRef body As Byte(), ByRef contentType As String) As Boolean
        Dim sPath As String = target.Split("?"c)(0)
        Dim seg() As String = sPath.Trim("/"c).Split("/"c).Select(Function(s) Uri.UnescapeDataString(s)).ToArray()
        Dim sJson As String = Nothing

        If sHost.StartsWith("api.") Then
            If seg.Length = 2 AndAlso seg(0) = "v0" AndAlso seg(1) = "year" Then
                sJson = YearsJson()
            ElseIf seg.Length = 3 AndAlso seg(0) = "v0" AndAlso seg(1) = "year" Then
                sJson = PacksJson(seg(2))
            ElseIf seg.Length = 3 AndAlso seg(0) = "v0" AndAlso seg(1) = "pack" Then
                sJson = PackDetailJson(seg(2))
            End If
            If sJson Is Nothing Then Return False
            body = Encoding.UTF8.GetBytes(sJson)
            contentType = "application/json"
            Return True
        End If

        contentType = "application/octet-stream"
        If seg.Length = 4 AndAlso seg(0) = "pack" AndAlso seg(2) = "raw" Then
            Dim sDir As String = FindPack(seg(1))
            If sDir Is Nothing OrElse seg(3).Contains("..") Then Return False
            Dim sFile As String = Path.Combine(sDir, seg(3))
            If Not File.Exists(sFile) Then Return False
            body = File.ReadAllBytes(sFile)
            Return True
        ElseIf seg.Length = 3 AndAlso seg(0) = "archive" AndAlso seg(2).EndsWith(".zip") Then
            Dim sDir As String = FindPack(Path.GetFileNameWithoutExtension(seg(2)))
            If sDir Is Nothing Then Return False
            body = ZipPack(sDir)
            contentType = "application/zip"
            Return True
        End If
        Return False
    End Function

    Private Function Years() As String()
        Return Directory.GetDirectories(m_Root).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(y) y).ToArray()
    End Function

    Private Function PacksOf(ByVal sYear As String) As String()
        Dim sDir As String = Path.Combine(m_Root, sYear)
        If Not Directory.Exists(sDir) Then Return Nothing
        Return Directory.GetDirectories(sDir).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(p) p).ToArray()
    End Function

    Private Function FindPack(ByVal sName As String) As String
        For Each sYear As String In Years()
            Dim sDir As String = Path.Combine(m_Root, sYear, sName)
            If PacksOf(sYear).Contains(sName) Then Return sDir
        Next
        Return Nothing
    End Function

    Private Function YearsJson() As String
        Return "[" & String.Join(",", Years().Select(Function(y) "{""packs"":" & PacksOf(y).Length & ",""year"":" & y & "}")) & "]"
    End Function

    Private Function PacksJson(ByVal sYear As String) As String
        Dim packs() As String = PacksOf(sYear)
        If packs Is Nothing Then Return Nothing
        Return "[" & String.Join(",", packs.Select(Function(p) PackFields(sYear, p))) & "]"
    End Function

    Private Function PackDetailJson(ByVal sName As String) As String
        Dim sDir As String = FindPack(sName)
        If sDir Is Nothing Then Return Nothing
        Dim sYear As String = Path.GetFileName(Path.GetDirectoryName(sDir))
        Dim sPackRef As String = "{""filename"":" & Q(sName & ".zip") & ",""name"":" & Q(sName) & ",""uri"":" & Q("/pack/" & sName) & "}"
        Dim files = Directory.GetFiles(sDir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).Select(
            Function(f) "{""file_location"":" & Q("/pack/" & sName & "/raw/" & f) &
                        ",""filename"":" & Q(f) &
                        ",""fullsize"":" & Q("/pack/" & sName & "/raw/" & f) &
                        ",""pack"":" & sPackRef &
                        ",""thumbnail"":" & Q("/pack/" & sName & "/raw/" & f) &
                        ",""uri"":" & Q("/pack/" & sName & "/" & f) & "}")
        Return "{" & PackFields(sYear, sName).Trim("{"c, "}"c) &
               ",""files"":[" & String.Join(",", files) & "]" &
               ",""pack_file_location"":" & Q("/archive/" & sYear & "/" & sName & ".zip") &
               ",""uri"":" & Q("/pack/" & sName) & "}"
    End Function

    Private Function PackFields(ByVal sYear As String, ByVal sName As String) As String
        Dim sMonth As String = ""
        Dim groups As String() = {}
        Dim sInfo As String = Path.Combine(m_Root, sYear, sName & ".info")
        If File.Exists(sInfo) Then
            For Each sLine As String In File.ReadAllLines(sInfo)
                If sLine.StartsWith("month=") Then sMonth = sLine.Substring(6).Trim()
                If sLine.StartsWith("groups=") Then groups = sLine.Substring(7).Split(","c).Select(Function(g) g.Trim()).ToArray()
            Next
        End If
        Return "{""filename"":" & Q(sName & ".zip") &
               ",""groups"":[" & String.Join(",", groups.Select(Function(g) Q(g))) & "]" &
               ",""month"":" & Q(sMonth) &
               ",""name"":" & Q(sName) &
               ",""year"":" & sYear & "}"
    End Function

    Private Shared Function ZipPack(ByVal sDir As String) As Byte()
        Using ms As New MemoryStream
            Using zip As New ZipArchive(ms, ZipArchiveMode.Create, True)
                For Each sFile As String In Directory.GetFiles(sDir).OrderBy(Function(f) f)
                    Using es As Stream = zip.CreateEntry(Path.GetFileName(sFile)).Open()
                        Dim data As Byte() = File.ReadAllBytes(sFile)
                        es.Write(data, 0, data.Length)
                    End Using
                Next
            End Using
            Return ms.ToArray()
        End Using
    End Function

    Private Shared Function Q(ByVal s As String) As String
        Return """" & s.Replace("\", "\\").Replace("""", "\""") & """"
    End Function
End Class
