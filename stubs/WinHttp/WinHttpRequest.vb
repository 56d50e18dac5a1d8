' Working replacement for the WinHTTP COM object WinHttp.WinHttpRequest (Windows only): the members
' Page.GetURL calls, done with System.Net.HttpWebRequest. Send is synchronous, as GetURL uses it.


Public Class WinHttpRequest

    ' Nested, so Page reaches it as WinHttp.WinHttpRequestOption also where its field winhttp
    ' hides the namespace.
    Public Enum WinHttpRequestOption
        WinHttpRequestOption_UserAgentString = 0
        WinHttpRequestOption_URL = 1
        WinHttpRequestOption_URLCodePage = 2
        WinHttpRequestOption_EscapePercentInURL = 3
        WinHttpRequestOption_SslErrorIgnoreFlags = 4
        WinHttpRequestOption_SelectCertificate = 5
        WinHttpRequestOption_EnableRedirects = 6
        WinHttpRequestOption_UrlEscapeDisable = 7
        WinHttpRequestOption_UrlEscapeDisableQuery = 8
        WinHttpRequestOption_SecureProtocols = 9
        WinHttpRequestOption_EnableTracing = 10
        WinHttpRequestOption_RevertImpersonationOverSsl = 11
        WinHttpRequestOption_EnableHttpsToHttpRedirects = 12
        WinHttpRequestOption_EnablePassportAuthentication = 13
        WinHttpRequestOption_MaxAutomaticRedirects = 14
        WinHttpRequestOption_MaxResponseHeaderSize = 15
        WinHttpRequestOption_MaxResponseDrainSize = 16
        WinHttpRequestOption_EnableHttp1_1 = 17
        WinHttpRequestOption_EnableCertificateRevocationCheck = 18
    End Enum


    Private ReadOnly _Options As New Dictionary(Of WinHttpRequestOption, Object)
    Private ReadOnly _Headers As New Dictionary(Of String, String)
    Private _Method As String = "GET"
    Private _Url As String = ""
    Private _Timeouts As Integer() = {0, 60000, 30000, 30000}
    Private _Direct As Boolean = False
    Private _Status As Integer = 0
    Private _ResponseHeaders As String = ""
    Private _ResponseBody As Byte() = {}

    Public Property [Option](opt As WinHttpRequestOption) As Object
        Get
            Return If(_Options.ContainsKey(opt), _Options(opt), Nothing)
        End Get
        Set(value As Object)
            _Options(opt) = value
        End Set
    End Property

    ''' <summary>Resolve, connect, send and receive timeouts in milliseconds.</summary>
    Public Sub SetTimeouts(resolveTimeout As Integer, connectTimeout As Integer, sendTimeout As Integer, receiveTimeout As Integer)
        _Timeouts = {resolveTimeout, connectTimeout, sendTimeout, receiveTimeout}
    End Sub

    ''' <summary>1 (direct) bypasses every proxy.</summary>
    Public Sub SetProxy(proxySetting As Integer, Optional proxyServer As Object = Nothing, Optional bypassList As Object = Nothing)
        ' Only setting 1 (direct) is honoured; proxyServer and bypassList are ignored, so setting
        ' 2 with a named proxy keeps the default proxy, unlike WinHTTP, which uses the named one.
        _Direct = (proxySetting = 1)
    End Sub

    ''' <summary>
    ''' The async argument is ignored: WinHTTP opened with async True returns from Send at once,
    ''' while here Send always runs to the end.
    ''' </summary>
    Public Sub Open(method As String, url As String, Optional async As Object = Nothing)
        _Method = method
        _Url = url
    End Sub

    Public Sub SetRequestHeader(header As String, value As String)
        _Headers(header) = value
    End Sub

    ''' <summary>
    ''' Runs the request and reads the whole response. An HTTP error status is kept in Status; a
    ''' failed connection or a timeout throws, as the COM object does.
    ''' </summary>
    Public Sub Send(Optional body As Object = Nothing)
        Dim req As Net.HttpWebRequest = CType(Net.WebRequest.Create(_Url), Net.HttpWebRequest)
        req.Method = _Method
        ' Only EnableRedirects and MaxAutomaticRedirects reach the request; other options,
        ' UserAgentString among them, are stored and unused, while WinHTTP sends that option as
        ' User-Agent.
        req.AllowAutoRedirect = Not _Options.ContainsKey(WinHttpRequestOption.WinHttpRequestOption_EnableRedirects) OrElse CBool(_Options(WinHttpRequestOption.WinHttpRequestOption_EnableRedirects))
        If _Options.ContainsKey(WinHttpRequestOption.WinHttpRequestOption_MaxAutomaticRedirects) Then req.MaximumAutomaticRedirections = CInt(_Options(WinHttpRequestOption.WinHttpRequestOption_MaxAutomaticRedirects))
        ' The four timeouts are summed into one overall Timeout, with receive also used as the
        ' read/write timeout; WinHTTP applies each to its own phase.
        req.Timeout = _Timeouts(0) + _Timeouts(1) + _Timeouts(2) + _Timeouts(3)
        req.ReadWriteTimeout = _Timeouts(3)
        If _Direct Then req.Proxy = Nothing
        For Each h As KeyValuePair(Of String, String) In _Headers
            Select Case h.Key.ToLowerInvariant
                Case "content-type" : req.ContentType = h.Value
                Case "user-agent" : req.UserAgent = h.Value
                Case Else : req.Headers(h.Key) = h.Value
            End Select
        Next
        ' Only a non-empty String body is sent; a byte-array body, which WinHTTP's Send accepts,
        ' is dropped.
        If TypeOf body Is String AndAlso CStr(body) <> "" Then
            Dim b As Byte() = Text.Encoding.UTF8.GetBytes(CStr(body))
            Using s As IO.Stream = req.GetRequestStream()
                s.Write(b, 0, b.Length)
            End Using
        End If
        Dim resp As Net.HttpWebResponse
        Try
            resp = CType(req.GetResponse(), Net.HttpWebResponse)
        Catch ex As Net.WebException When ex.Response IsNot Nothing
            resp = CType(ex.Response, Net.HttpWebResponse)
        End Try
        Using resp
            _Status = CInt(resp.StatusCode)
            _ResponseHeaders = resp.Headers.ToString
            Using ms As New IO.MemoryStream, rs As IO.Stream = resp.GetResponseStream()
                rs.CopyTo(ms)
                _ResponseBody = ms.ToArray
            End Using
        End Using
    End Sub

    Public ReadOnly Property Status As Integer
        Get
            Return _Status
        End Get
    End Property

    Public Function GetAllResponseHeaders() As String
        Return _ResponseHeaders
    End Function

    Public ReadOnly Property ResponseBody As Object
        Get
            Return _ResponseBody
        End Get
    End Property

End Class
