' Holds font character-set records, puts them in order, and keeps lookup tables of sub-font names
' and computer systems. FntMgr_FontCharSet carries glyph bytes, cell size, a system number, font
' and sub-font ids, marker bytes and display names, and gets a fresh identifier when it is built.
' FontCharSetComparer sorts these records by system number, then name, width and height, and is
' reached through its IComparer entry point. FntMgr_SubFonts and FntMgr_Systems are Hashtables:
' sub-font names are keyed by integer id, and ComputerSystem records are keyed by the string form
' of their id. LineItem pairs an id and a name with any value.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Collections.Generic
Imports System.Data.SqlServerCe
Imports ANSI_Viewer.Fonts

Namespace Fonts

    Public Class FntMgr_FontCharSet

        ''' <summary>
        ''' Both constructors assign this through the parameterless one, and it has no setter, so an
        ''' instance's identifier never changes after construction.
        ''' </summary>
        Private _ID As String = ""
        Public ReadOnly Property ID As String
            Get
                Return _ID
            End Get
        End Property

        Private _FontBits As Byte()
        Public Property FontBits() As Byte()
            Get
                Return _FontBits
            End Get
            Set(ByVal Value As Byte())
                _FontBits = Value
            End Set
        End Property

        Private _FontName As String = ""
        Public Property FontName() As String
            Get
                Return _FontName
            End Get
            Set(ByVal Value As String)
                _FontName = Value
            End Set
        End Property

        ''' <summary>
        ''' Used when the parameterless constructor builds the record; the full constructor always
        ''' overwrites it.
        ''' </summary>
        Private _FontWidth As Byte = 8
        Public Property FontWidth() As Byte
            Get
                Return _FontWidth
            End Get
            Set(ByVal Value As Byte)
                _FontWidth = Value
            End Set
        End Property

        Private _FontHeight As Byte = 16
        Public Property FontHeight() As Byte
            Get
                Return _FontHeight
            End Get
            Set(ByVal Value As Byte)
                _FontHeight = Value
            End Set
        End Property

        Private _System As Integer = 0
        Public Property System() As Integer
            Get
                Return _System
            End Get
            Set(ByVal Value As Integer)
                _System = Value
            End Set
        End Property

        Private _FontID As Integer = -1
        Public Property FontID() As Integer
            Get
                Return _FontID
            End Get
            Set(ByVal Value As Integer)
                _FontID = Value
            End Set
        End Property

        Private _SubFontID As Integer = -1
        Public Property SubFontID() As Integer
            Get
                Return _SubFontID
            End Get
            Set(ByVal Value As Integer)
                _SubFontID = Value
            End Set
        End Property

        Private _HardSpace As Byte = 0
        Public Property HardSpace() As Byte
            Get
                Return _HardSpace
            End Get
            Set(ByVal Value As Byte)
                _HardSpace = Value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 255, as does the optional em argument, so a record's end marker is 255
        ''' unless a caller supplies another value.
        ''' </summary>
        Private _EndMarker As Byte = 255
        Public Property EndMarker() As Byte
            Get
                Return _EndMarker
            End Get
            Set(ByVal Value As Byte)
                _EndMarker = Value
            End Set
        End Property

        Private _ShortName As String = ""
        Public Property ShortName() As String
            Get
                Return _ShortName
            End Get
            Set(ByVal Value As String)
                _ShortName = Value
            End Set
        End Property

        Private _SystemName As String = ""
        Public Property SystemName() As String
            Get
                Return _SystemName
            End Get
            Set(ByVal Value As String)
                _SystemName = Value
            End Set
        End Property

        Private _SubTypeName As String = ""
        Public Property SubTypeName() As String
            Get
                Return _SubTypeName
            End Get
            Set(ByVal Value As String)
                _SubTypeName = Value
            End Set
        End Property

        Sub New()
            ' The "N" format gives 32 hex digits with no hyphens or braces.
            _ID = Guid.NewGuid.ToString("N")
        End Sub

        Sub New(ByVal bits() As Byte, _
                ByVal n As String, _
                ByVal w As Integer, _
                ByVal h As Integer, _
                ByVal s As Integer, _
                ByVal fid As Integer, _
                Optional ByVal Subf As Integer = -1, _
                Optional ByVal hs As Byte = 0, _
                Optional ByVal em As Byte = 255, _
                Optional ByVal sname As String = "", _
                Optional ByVal sysname As String = "", _
                Optional ByVal stypname As String = "")

            ' The chained call must come first so this record gets its identifier before the other
            ' fields are copied in.
            Me.New()
            Me._FontID = fid
            Me._FontBits = bits
            Me._FontName = n
            ' CByte throws OverflowException for values outside 0 to 255; for example, w = 300
            ' fails here before any later field is set.
            Me._FontWidth = CByte(w)
            Me._FontHeight = CByte(h)
            Me._System = s
            Me._SubFontID = Subf
            Me._HardSpace = hs
            Me._EndMarker = em
            Me._ShortName = sname
            Me._SystemName = sysname
            Me._SubTypeName = stypname
        End Sub

    End Class

    <Serializable()> _
     Public Class FontCharSetComparer
        Implements System.Collections.Generic.IComparer(Of FntMgr_FontCharSet)
        ''' <summary>
        ''' Records that match on name, width, height and system compare as 0, whatever their ids,
        ''' bits or other fields hold. Otherwise the first key that differs decides. For example,
        ''' System 1 "B" against System 2 "A" gives a negative result, because System is checked
        ''' before the name.
        ''' </summary>
        Public Function Compare(ByVal p1 As FntMgr_FontCharSet, ByVal p2 As FntMgr_FontCharSet) As Integer
            ' The = and <> operators compare names as the project's Option Compare setting
            ' dictates, while CompareTo below uses the current culture's string rules.
            If p1.FontName = p2.FontName AndAlso p1.FontWidth = p2.FontWidth AndAlso p1.FontHeight = p2.FontHeight AndAlso p1.System = p2.System Then
                Return 0
            ElseIf p1.System <> p2.System Then
                ' System is compared as a number, so a System of 2 sorts before 10;
                ' only then does the name decide.
                Return p1.System.CompareTo(p2.System)
            ElseIf p1.FontName <> p2.FontName Then
                Return p1.FontName.CompareTo(p2.FontName)
            ElseIf p1.FontWidth <> p2.FontWidth Then
                ' Byte.CompareTo gives the sign of the difference; for example, a width of 8
                ' against 9 is negative, so the 8-wide set sorts first.
                Return p1.FontWidth.CompareTo(p2.FontWidth)
            Else
                Return p1.FontHeight.CompareTo(p2.FontHeight)
            End If
        End Function

        ''' <summary>
        ''' This method is bound to IComparer(Of FntMgr_FontCharSet).Compare, so callers that take
        ''' the interface, such as List(Of T).Sort, reach Compare through here.
        ''' </summary>
        Public Function Compare1(ByVal x As FntMgr_FontCharSet, ByVal y As FntMgr_FontCharSet) As Integer Implements System.Collections.Generic.IComparer(Of FntMgr_FontCharSet).Compare
            Return Me.Compare(x, y)
        End Function
    End Class

    ''' <summary>
    ''' Maps a boxed Integer sub-font id to its name; lookups must use an Integer key to match.
    ''' </summary>
    Public Class FntMgr_SubFonts
        Inherits Hashtable
        Public Sub AddNew(ByVal SubFontID As Integer, ByVal Name As String)
            ' Hashtable.Add throws ArgumentException when the id is already present, so each id
            ' can hold only one name.
            Add(SubFontID, Name)
        End Sub

    End Class

    ''' <summary>
    ''' Fields left out by a constructor keep their defaults: an id of -1, an empty name and a
    ''' Nothing value.
    ''' </summary>
    Public Class LineItem
        Private _ID As Integer = -1
        Public Property ID() As Integer
            Get
                Return _ID
            End Get
            Set(ByVal Value As Integer)
                _ID = Value
            End Set
        End Property

        Private _Name As String = ""
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Private _Value As Object = Nothing
        Public Property Value() As Object
            Get
                Return _Value
            End Get
            Set(ByVal Value As Object)
                _Value = Value
            End Set
        End Property

        Sub New()

        End Sub

        Sub New(ByVal iID As Integer, ByVal sName As String)
            Me._ID = iID
            Me._Name = sName
        End Sub

        Sub New(ByVal sName As String, ByVal oVal As Object)
            Me._Name = sName
            Me._Value = oVal
        End Sub

        Sub New(ByVal iID As Integer, ByVal sName As String, ByVal oVal As Object)
            Me._ID = iID
            Me._Name = sName
            Me._Value = oVal
        End Sub
    End Class

    ''' <summary>
    ''' Keys are strings, so a lookup with the Integer 3 finds nothing; it must use "3", the same
    ''' ToString form used when the item is added.
    ''' </summary>
    Public Class FntMgr_Systems
        Inherits Hashtable
        Public Sub AddItem(ByVal ID As Integer, ByVal Name As String, ByVal Img As Image)
            ' The stored ComputerSystem keeps the given ID, which is also used for the key.
            Dim cs As New ANSI_Viewer.Fonts.ComputerSystem(Name, Img, ID)
            ' The ID is both stored in the record and turned into the key; adding an ID a second
            ' time throws ArgumentException.
            Add(ID.ToString, cs)
        End Sub

    End Class

    Public Class ComputerSystem
        Private _ID As Integer = -1
        Public Property ID() As Integer
            Get
                Return _ID
            End Get
            Set(ByVal Value As Integer)
                _ID = Value
            End Set
        End Property

        Private _Name As String = ""
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Private _IconImage As Image = Nothing
        Public Property IconImage() As Image
            Get
                Return _IconImage
            End Get
            Set(ByVal Value As Image)
                _IconImage = Value
            End Set
        End Property

        Sub New()

        End Sub

        ''' <summary>
        ''' When sid is left out, the system's ID stays at -1.
        ''' </summary>
        Sub New(ByVal Name As String, ByVal Img As Image, Optional ByVal sid As Integer = -1)
            Me._Name = Name
            Me._IconImage = Img
            Me._ID = sid
        End Sub

    End Class

End Namespace
