Imports System.Collections.Generic
Imports System.Collections
Imports System.Text
Imports System.Xml
''' <summary>
''' A value type. The default instance is 0,0, and GetLocation returns that when no coordinates are
''' found.
''' </summary>
<Serializable()> _
Public Structure GeoLocation
    Implements IEquatable(Of GeoLocation), IComparer(Of GeoLocation), IEnumerable, IEqualityComparer(Of GeoLocation)
#Region "Private Fields"
    Private Const YAHOO_API_KEY As String = "YOUR_YAHOO_APP_ID"
    Private Const BASE_URL As String = "http://api.local.yahoo.com/MapService/V1/geocode"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Constructs a new GeoLocation with the specified latitude
    ''' and longitude coordinate values.
    ''' </summary>
    ''' <param name="lat">The latitude of the location.</param>
    ''' <param name="long">The longitude of the location.</param>
    Public Sub New(ByVal lat As Double, ByVal [long] As Double)
        Latitude = lat
        Longitude = [long]
    End Sub

    ''' <summary>
    ''' Point X becomes the latitude and Y the longitude. Every Point and PointF conversion in this
    ''' type uses the same mapping.
    ''' </summary>
    Public Sub New(ByVal loc As Drawing.Point)
        Latitude = loc.X
        Longitude = loc.Y
    End Sub

    Public Sub New(ByVal loc As Drawing.PointF)
        Latitude = loc.X
        Longitude = loc.Y
    End Sub
#End Region

#Region "Conversions"
    ''' <summary>
    ''' Convert a PointF into a GeoLocation
    ''' </summary>
    ''' <param name="loc">The PointF to convert</param>
    ''' <returns>GeoLocation with X as Latitude and Y as Longitude</returns>
    Public Shared Narrowing Operator CType(ByVal loc As Drawing.PointF) As GeoLocation
        ' Uses the PointF constructor.
        Return New GeoLocation(loc)
    End Operator
    ''' <summary>
    ''' Convert a Point into a GeoLocation
    ''' </summary>
    ''' <param name="loc">The Point to convert</param>
    ''' <returns>GeoLocation with X as Latitude and Y as Longitude</returns>
    Public Shared Narrowing Operator CType(ByVal loc As Drawing.Point) As GeoLocation
        Return New GeoLocation(loc)
    End Operator

    ''' <summary>
    ''' Convert a GeoLocation into a PointF
    ''' </summary>
    ''' <param name="loc">The GeoLocation to convert</param>
    ''' <returns>PointF with Latitude as X and Longitude as Y</returns>
    Public Shared Widening Operator CType(ByVal loc As GeoLocation) As Drawing.PointF
        ' Narrowing to Single keeps only about seven significant digits, so 123.456789 may become
        ' 123.4568.
        Return New Drawing.PointF(CSng(loc.Latitude), CSng(loc.Longitude))
    End Operator

    ''' <summary>
    ''' Convert a GeoLocation into a Point
    ''' </summary>
    ''' <param name="loc">The GeoLocation to convert</param>
    ''' <returns>Point with rounded Latitude as X and rounded Longitude as Y</returns>
    Public Shared Widening Operator CType(ByVal loc As GeoLocation) As Drawing.Point
        ' Math.Round rounds half to even, so a latitude of 2.5 gives X = 2.
        Return New Drawing.Point(CInt(System.Math.Round(loc.Latitude, 0)), CInt(System.Math.Round(loc.Longitude, 0)))
    End Operator

    Public Shared Operator =(ByVal loc1 As GeoLocation, ByVal loc2 As GeoLocation) As Boolean
        Return loc1.Equals(loc2)
    End Operator

    Public Shared Operator <>(ByVal loc1 As GeoLocation, ByVal loc2 As GeoLocation) As Boolean
        Return Not (loc1 = loc2)
    End Operator

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The latitude associated with the GeoLocation instance.
    ''' </summary>
    Public Property Latitude() As Double

    ''' <summary>
    ''' The longitude associated with the GeoLocation instance.
    ''' </summary>
    Public Property Longitude() As Double

    ''' <summary>
    ''' Index 0 is the latitude and index 1 the longitude. Any other index throws, and the
    ''' enumerator depends on this mapping.
    ''' </summary>
    Default Public Property Item(ByVal i As UInteger) As Double
        Get
            Select Case i
                Case 0
                    Return Latitude
                Case 1
                    Return Longitude
                Case Else
                    Throw New IndexOutOfRangeException("Attempt to retrieve GEO Location element" & i)
            End Select
        End Get
        Set(ByVal value As Double)
            Select Case i
                Case 0
                    Latitude = value
                Case 1
                    Longitude = value
                Case Else
                    Throw New IndexOutOfRangeException("Attempt to set GEO Location element" & i)
            End Select
        End Set
    End Property
#End Region

#Region "Public Methods"
    Public Function Distance(ByVal loc As GeoLocation) As Double
        Return Distance(Me, loc)
    End Function

    ''' <summary>
    ''' Haversine great-circle distance on a sphere, with inputs in degrees. From 0,0 to 0,1 it
    ''' returns about 111.3 km.
    ''' </summary>
    Public Shared Function Distance(ByVal loc1 As GeoLocation, ByVal loc2 As GeoLocation) As Double
        ' Cache the latitude and longitident of both objects in radian
        Dim latRad1 As Double = loc1.Latitude * System.Math.PI / 180
        Dim latRad2 As Double = loc2.Latitude * System.Math.PI / 180
        Dim lngRad1 As Double = loc1.Longitude * System.Math.PI / 180
        Dim lngRad2 As Double = loc2.Longitude * System.Math.PI / 180

        'calculate the distance.
        Dim retValue As Double = System.Math.Sin((latRad2 - latRad1) / 2) ^ 2 + System.Math.Cos(latRad1) * System.Math.Cos(latRad2) * System.Math.Sin((lngRad2 - lngRad1) / 2) ^ 2
        ' The Atan2 form gives the central angle in radians.
        retValue = 2 * System.Math.Atan2(System.Math.Sqrt(retValue), System.Math.Sqrt(1 - retValue))

        'Return the distance times the radius of the earth (in Kilometers)
        Return 6378 * retValue
    End Function

    ''' <summary>
    ''' Builds the request from the base URL and key. Empty address parts are left out of the query.
    ''' </summary>
    Public Shared Function GetLocation(ByVal Street As String, ByVal City As String, ByVal State As String, ByVal Zip As String) As GeoLocation
        Dim url As New StringBuilder
        Dim loc As New GeoLocation

        url.AppendFormat("{0}?appid={1}", BASE_URL, YAHOO_API_KEY)

        If Not Street = String.Empty Then url.AppendFormat("&street={0}", Uri.EscapeDataString(Street))
        If Not City = String.Empty Then url.AppendFormat("&city={0}", Uri.EscapeDataString(City))
        If Not State = String.Empty Then url.AppendFormat("&state={0}", Uri.EscapeDataString(State))
        If Not Zip = String.Empty Then url.AppendFormat("&zip={0}", Uri.EscapeDataString(Zip))

        ' XmlReader.Create with a URL fetches the response over the network. Network or HTTP
        ' failures throw from here.
        Using reader As XmlReader = XmlReader.Create(url.ToString)
            While reader.Read
                ' Only the first Latitude element is used. The element read straight after it is
                ' taken as the longitude, so Longitude must follow Latitude directly in the
                ' response.
                If reader.IsStartElement("Latitude") Then

                    ' Double.Parse uses the invariant culture's decimal separator.
                    loc.Latitude = Double.Parse(reader.ReadElementString(), System.Globalization.CultureInfo.InvariantCulture)
                    loc.Longitude = Double.Parse(reader.ReadElementString(), System.Globalization.CultureInfo.InvariantCulture)
                    Return loc
                End If
            End While
        End Using

        ' Reached when no Latitude element is found. The result is 0,0.
        Return loc
    End Function
#End Region

#Region "Overrides"
    Public Overrides Function ToString() As String
        Return String.Format("{0}, {1}", Latitude, Longitude)
    End Function

    Public Overloads Function Equals(ByVal other As GeoLocation) As Boolean Implements IEquatable(Of GeoLocation).Equals
        ' Uses exact floating-point comparison, so 0.1 + 0.2 and 0.3 are unequal.
        Return (other.Longitude = Longitude And other.Latitude = Latitude)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not obj Is Nothing Then
            If TypeOf obj Is GeoLocation Then Return Equals(CType(obj, GeoLocation))
            Return False
        End If
        Return False
    End Function

    Public Function Compare(ByVal x As GeoLocation, ByVal y As GeoLocation) As Integer Implements System.Collections.Generic.IComparer(Of GeoLocation).Compare
        If x.Equals(y) Then Return 0
        If x.Latitude > y.Latitude Then Return 1
        If x.Latitude < y.Latitude Then Return -1
        If x.Longitude > y.Longitude Then Return 1
        Return -1
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Yields the latitude, then the longitude, each as a boxed Double.
        Return New GeoLoctionEnumerator(Me)
    End Function

    Public Overloads Function GetHashCode(ByVal x As GeoLocation) As Integer Implements IEqualityComparer(Of GeoLocation).GetHashCode
        Return x.Latitude.GetHashCode Or x.Longitude.GetHashCode
    End Function

    Public Overloads Function Equals(ByVal x As GeoLocation, ByVal y As GeoLocation) As Boolean Implements IEqualityComparer(Of GeoLocation).Equals
        Return x.Equals(y)
    End Function

    <Serializable()> _
    Private Class GeoLoctionEnumerator
        Implements IEnumerator
        ''' <summary>
        ''' Holds a copy of the structure taken when GetEnumerator was called. Later changes to the
        ''' original are not seen.
        ''' </summary>
        Private _theLoc As GeoLocation
        Private location As Integer
        Public Sub New(ByVal geoLoc As GeoLocation)
            _theLoc = geoLoc
            location = -1
        End Sub

        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            location += 1
            ' Only positions 0 and 1 are valid.
            Return (location <= 1)
        End Function

        ReadOnly Property Current As Object Implements System.Collections.IEnumerator.Current
            Get
                If location < 0 OrElse location > 1 Then Throw New InvalidOperationException("The enumerator is either before the first element or after the last element of the location")
                Return _theLoc(CType(location, UInt32))
            End Get
        End Property

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            location = -1
        End Sub
    End Class
#End Region
End Structure
