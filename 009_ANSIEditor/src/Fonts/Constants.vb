' Holds the data kept about one font and the rules for ordering and grouping fonts.
' FntMgr_FontCharSet carries the raw glyph bytes together with size, system and sub-font
' identifiers, and it gets a fresh random ID on each construction. FontCharSetComparer sorts sets
' by system number, then name, width and height, and FntMgr_SubFonts maps sub-font IDs to names.
Namespace Fonts

Public Class FntMgr_FontCharSet
    Implements IFntMgr_FontCharSet

    ''' <summary>
    ''' Read-only and filled only by the parameterless constructor, so two sets with identical data
    ''' still have different IDs.
    ''' </summary>
    Public ReadOnly Property ID As String = "" Implements IFntMgr_FontCharSet.ID
    Public Property FontBits As Byte() Implements IFntMgr_FontCharSet.FontBits
    Public Property FontName As String = "" Implements IFntMgr_FontCharSet.FontName
    Public Property FontWidth As Byte = 8 Implements IFntMgr_FontCharSet.FontWidth
    Public Property FontHeight As Byte = 16 Implements IFntMgr_FontCharSet.FontHeight
    Public Property System As Integer = 0 Implements IFntMgr_FontCharSet.System
    Public Property FontID As Integer = -1 Implements IFntMgr_FontCharSet.FontID
    Public Property SubFontID As Integer = -1 Implements IFntMgr_FontCharSet.SubFontID
    Public Property HardSpace As Byte = 0 Implements IFntMgr_FontCharSet.HardSpace
    Public Property EndMarker As Byte = 255 Implements IFntMgr_FontCharSet.EndMarker
    Public Property ShortName As String = "" Implements IFntMgr_FontCharSet.ShortName
    Public Property SystemName As String = "" Implements IFntMgr_FontCharSet.SystemName
    Public Property SubTypeName As String = "" Implements IFntMgr_FontCharSet.SubTypeName

    Public Sub New()
        ' The "N" format gives 32 hex digits without hyphens.
        _ID = Guid.NewGuid.ToString("N")
    End Sub

    Public Sub New(ByVal bits() As Byte, ByVal n As String, ByVal w As Integer, ByVal h As Integer, ByVal s As Integer, ByVal fid As Integer,
                   Optional Subf As Integer = -1,
                   Optional ByVal hs As Byte = 0, Optional ByVal em As Byte = 255,
                   Optional ByVal sname As String = "", Optional ByVal sysname As String = "", Optional stypname As String = "")
        ' Chains to the parameterless constructor so this overload also gets a new ID.
        Me.New()
        _FontID = fid
        _FontBits = bits
        _FontName = n
        ' w and h are Integer but the properties are Byte, so a value above 255 fails the
        ' narrowing conversion with an OverflowException.
        _FontWidth = w
        _FontHeight = h
        _System = s
        _SubFontID = Subf
        _HardSpace = hs
        _EndMarker = em
        _ShortName = sname
        _SystemName = sysname
        _SubTypeName = stypname
    End Sub

    Public Overrides Function ToString() As String
        Return _FontName & " (" & _FontWidth & "," & _FontHeight & "), ID=" & _FontID & " (SYS: " & Me.System.ToString & ", Sub: " & SubFontID & ", EM: " & _EndMarker & ", HS: " & _HardSpace & ")"
    End Function
End Class

<System.Serializable()>
Public Class FontCharSetComparer
    Implements IComparer(Of FntMgr_FontCharSet)

    Public Overloads Function Compare(ByVal p1 As FntMgr_FontCharSet, ByVal p2 As FntMgr_FontCharSet) As Integer
        ' Equality ignores FontID and the bits, so two sets with the same name, size and system
        ' compare as equal, and a sort may leave them in either order.
        If p1.FontName = p2.FontName AndAlso p1.FontWidth = p2.FontWidth AndAlso p1.FontHeight = p2.FontHeight AndAlso
                p1.System = p2.System Then Return 0
        ' System is compared as a number, so system 2 sorts before system 10.
        If p1.System <> p2.System Then Return p1.System.CompareTo(p2.System)
        ' String.CompareTo uses the current culture's comparison rules.
        If p1.FontName <> p2.FontName Then Return p1.FontName.CompareTo(p2.FontName)
        If p1.FontWidth <> p2.FontWidth Then Return p1.FontWidth.CompareTo(p2.FontWidth)
        Return p1.FontHeight.CompareTo(p2.FontHeight)
    End Function

    Public Function Compare1(ByVal x As FntMgr_FontCharSet, ByVal y As FntMgr_FontCharSet) As Integer Implements IComparer(Of FntMgr_FontCharSet).Compare
        ' The interface method only forwards, so both entry points give the same order.
        Return Me.Compare(x, y)
    End Function
End Class

Public Class FntMgr_SubFonts
    Inherits Hashtable

    Public Sub AddNew(ByVal SubFontID As Integer, ByVal Name As String)
        ' Hashtable.Add throws on a duplicate key, so each sub-font ID can be added only once.
        Me.Add(SubFontID, Name)
    End Sub

End Class
End Namespace
