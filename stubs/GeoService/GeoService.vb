' Stand-in for the Yahoo Maps geocoding web service (GET /MapService/V1/geocode?appid=&street=&city=
' &state=&zip=) that RentaZa.GeoLocation.GetLocation reads; that service is gone. It answers from its
' own small list of places (places.txt): the zip code when one is given, else the city (and state),
' as a ResultSet with Latitude and Longitude; an address it does not know gives an empty ResultSet.
' Programs reach it as an HTTP proxy (http_proxy=http://127.0.0.1:8053), so the address in their
' code stays as it is; plain requests to it are answered the same.
Imports System.Net
Imports System.Globalization

Public Class GeoServer
    Private Structure Place
        Dim Zip, City, State As String
        Dim Latitude, Longitude As Double
    End Structure

    Private ReadOnly _listener As New HttpListener
    Private ReadOnly _places As New List(Of Place)

    ''' <summary>
    ''' prefix is where it listens, for example "http://+:8053/" (any host name, as a proxy sees it).
    ''' </summary>
    Public Sub New(ByVal prefix As String)
        _listener.Prefixes.Add(prefix)
        Using r As New IO.StreamReader(GetType(GeoServer).Assembly.GetManifestResourceStream("GeoService.places.txt"))
            Do While Not r.EndOfStream
                Dim f() As String = r.ReadLine().Split(";"c)
                If f.Length = 5 AndAlso Not f(0).StartsWith("#") Then
                    _places.Add(New Place With {.Zip = f(0), .City = f(1), .State = f(2),
                                                .Latitude = Double.Parse(f(3), CultureInfo.InvariantCulture),
                                                .Longitude = Double.Parse(f(4), CultureInfo.InvariantCulture)})
                End If
            Loop
        End Using
    End Sub

    Public Sub Start()
        _listener.Start()
        Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub Serve()
        Do While _listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = _listener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Dim body As Byte()
            If ctx.Request.Url.AbsolutePath.Equals("/MapService/V1/geocode", StringComparison.OrdinalIgnoreCase) Then
                body = Text.Encoding.UTF8.GetBytes(Geocode(ctx.Request.QueryString))
                ctx.Response.ContentType = "text/xml"
            Else
                ctx.Response.StatusCode = 404
                body = New Byte() {}
            End If
            ctx.Response.ContentLength64 = body.Length
            ctx.Response.OutputStream.Write(body, 0, body.Length)
            ctx.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' The ResultSet for the query's zip, or else its city and state.
    ''' </summary>
    Public Function Geocode(ByVal q As Specialized.NameValueCollection) As String
        Dim zip As String = If(q("zip"), "").Trim()
        Dim city As String = If(q("city"), "").Trim()
        Dim state As String = If(q("state"), "").Trim()
        Dim found As IEnumerable(Of Place)
        Dim precision As String
        If zip <> "" Then
            found = _places.Where(Function(p) p.Zip = zip)
            precision = "zip"
        Else
            found = _places.Where(Function(p) city <> "" AndAlso p.City.Equals(city, StringComparison.OrdinalIgnoreCase) AndAlso
                                              (state = "" OrElse p.State.Equals(state, StringComparison.OrdinalIgnoreCase)))
            precision = "city"
        End If
        Dim x As New Text.StringBuilder("<?xml version=""1.0""?><ResultSet>")
        For Each p As Place In found
            x.AppendFormat(CultureInfo.InvariantCulture,
                           "<Result precision=""{0}""><Latitude>{1}</Latitude><Longitude>{2}</Longitude><City>{3}</City><State>{4}</State><Zip>{5}</Zip><Country>US</Country></Result>",
                           precision, p.Latitude, p.Longitude, p.City, p.State, p.Zip)
        Next
        Return x.Append("</ResultSet>").ToString()
    End Function
End Class

Module Program
    ''' <summary>
    ''' Serves until it is stopped: mono GeoService.exe [port] (default 8053).
    ''' </summary>
    Sub Main(ByVal args() As String)
        Dim port As String = If(args.Length > 0, args(0), "8053")
        Dim server As New GeoServer("http://+:" & port & "/")
        server.Start()
        Console.WriteLine("Geocoding service on 127.0.0.1:" & port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
