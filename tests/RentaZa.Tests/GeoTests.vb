Imports RentaZa

''' <summary>
''' Runs the geocoding stand-in (stubs/GeoService) in this process on 127.0.0.1:8053, where the
''' runsettings' http_proxy points, unless one already listens there.
''' </summary>
Public Class GeoServiceFixture
    Implements IDisposable
    ''' <summary>
    ''' Nothing when the port could not be taken, so Dispose leaves a listener it did not start
    ''' running.
    ''' </summary>
    Private ReadOnly _server As GeoService.GeoServer

    Public Sub New()
        Try
            ' Either exception means port 8053 could not be taken here; the fixture then starts
            ' nothing.
            _server = New GeoService.GeoServer("http://+:8053/")
            _server.Start()
        Catch ex As Net.HttpListenerException
            _server = Nothing
        Catch ex As Net.Sockets.SocketException
            _server = Nothing
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _server IsNot Nothing Then _server.Stop()
    End Sub
End Class

Public Class GeoTests
    Implements IClassFixture(Of GeoServiceFixture)

    ''' <summary>
    ''' xUnit builds the fixture once for all tests in this class and disposes it after them, so the
    ''' server runs for the whole class; the parameter only requests it.
    ''' </summary>
    Public Sub New(f As GeoServiceFixture)
    End Sub

    <Fact>
    Public Sub Distance_IsTheGreatCircleInKilometres()
        ' One degree of longitude on the equator is checked to one decimal place, through both the
        ' shared and the instance form of Distance.
        Assert.Equal(111.3, GeoLocation.Distance(New GeoLocation(0, 0), New GeoLocation(0, 1)), 1)
        Dim boston As New GeoLocation(42.3576, -71.0651)
        Assert.Equal(302.7, boston.Distance(New GeoLocation(40.7506, -73.9972)), 1)
    End Sub

    <Fact>
    Public Sub GetLocation_AsksTheGeocodingService()
        Dim byCity As GeoLocation = GeoLocation.GetLocation("1 Main St", "Boston", "MA", "")
        Assert.Equal(New GeoLocation(42.3576, -71.0651), byCity)
        ' A ZIP code alone is enough to locate an address.
        Dim byZip As GeoLocation = GeoLocation.GetLocation("", "", "", "94089")
        Assert.Equal(37.4116, byZip.Latitude)
    End Sub

    <Fact>
    Public Sub GetLocation_UnknownAddressGivesZeroZero()
        ' An address the service cannot place gives the default GeoLocation, latitude and
        ' longitude both 0.
        Assert.Equal(New GeoLocation(), GeoLocation.GetLocation("", "Atlantis", "", ""))
    End Sub

    <Fact>
    Public Sub GetLocation_KeepsTheRestOfTheAddressAfterAHashInTheStreet()
        ' The "#4" must not stop the city and state from counting: the same point comes back as
        ' for the plain street.
        Assert.Equal(New GeoLocation(42.3576, -71.0651), GeoLocation.GetLocation("1 Main St #4", "Boston", "MA", ""))
    End Sub

    <Fact>
    Public Sub GetLocation_ReadsTheCoordinatesUnderACommaDecimalCulture()
        Dim before As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the decimal mark is a comma, so coordinates such as 42.3576 must still be
        ' read as written, not in the thread's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal(New GeoLocation(42.3576, -71.0651), GeoLocation.GetLocation("", "Boston", "MA", ""))
        Finally
            ' The culture is restored even if the assertion fails, so it does not leak into other
            ' tests.
            Threading.Thread.CurrentThread.CurrentCulture = before
        End Try
    End Sub
End Class
