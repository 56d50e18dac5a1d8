' Each ColorMap holds one palette colour as R, G and B bytes, plus an original index (OldPos) and
' an assigned index (NewPos). SortList orders entries by their packed RGB value through
' ColorMapSorterAsc. NewPosArray then re-sorts by OldPos and reads out NewPos, giving a table from
' old index to new index. NewPos must therefore be set on every entry before NewPosArray is
' called. Distance measures how close an entry is to a System.Drawing.Color.
Namespace Support.Imaging.Gif.Components

    Public Class ColorMap
        Private _R As Byte = 0
        Public Property R() As Byte
            Get
                Return _R
            End Get
            Set(ByVal value As Byte)
                _R = value
            End Set
        End Property
        Private _G As Byte = 0
        Public Property G() As Byte
            Get
                Return _G
            End Get
            Set(ByVal value As Byte)
                _G = value
            End Set
        End Property
        Private _B As Byte = 0
        Public Property B() As Byte
            Get
                Return _B
            End Get
            Set(ByVal value As Byte)
                _B = value
            End Set
        End Property
        Private _OldPos As Byte = 0
        Public Property OldPos() As Byte
            Get
                Return _OldPos
            End Get
            Set(ByVal value As Byte)
                _OldPos = value
            End Set
        End Property
        Private _NewPos As Byte = 0
        Public Property NewPos() As Byte
            Get
                Return _NewPos
            End Get
            Set(ByVal value As Byte)
                _NewPos = value
            End Set
        End Property

        ''' <summary>
        ''' Packs the colour as red*65536 + green*256 + blue, so R=1, G=2, B=3 gives 66051;
        ''' comparing these values orders by red, then green, then blue.
        ''' </summary>
        Public ReadOnly Property RGB() As Long
            Get
                Return CLng(_B) + CLng(_G) * 256 + CLng(_R) * 256 * 256
            End Get
        End Property
        Public ReadOnly Property Color() As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(_R, _G, _B)
            End Get
        End Property

        ''' <summary>
        ''' Returns the squared Euclidean distance with no square root. For example, (10,20,30)
        ''' against (13,16,30) gives 9+16+0=25. The largest result is 3*255*255=195075, which fits
        ''' in an Integer.
        ''' </summary>
        Public Function Distance(ByVal col As System.Drawing.Color) As Long

            Dim intTest As Integer
            Dim intRed As Integer
            Dim intGreen As Integer
            Dim intBlue As Integer

            intRed = _R - (col.R And 255)
            intGreen = _G - (col.G And 255)
            intBlue = _B - (col.B And 255)

            intTest = intRed * intRed + intGreen * intGreen + intBlue * intBlue

            Return intTest

        End Function


        Sub New()
            _R = 0
            _G = 0
            _B = 0
            _NewPos = 0
            _OldPos = 0
        End Sub

        ''' <summary>
        ''' Chains to the parameterless constructor, so OldPos and NewPos stay 0 unless set here or
        ''' later.
        ''' </summary>
        Sub New(ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)
            Me.New()
            _R = R
            _G = G
            _B = B
        End Sub
        Sub New(ByVal OldPos As Byte, ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)
            Me.New()
            _OldPos = OldPos
            _R = R
            _G = G
            _B = B
        End Sub

        ''' <summary>
        ''' Writes R, G and B into three consecutive slots starting at Offset, so Offset+2 must lie
        ''' inside cols.
        ''' </summary>
        Public Sub toBytes(ByRef cols() As Byte, ByVal Offset As Integer)
            cols(Offset) = _R
            cols(Offset + 1) = _G
            cols(Offset + 2) = _B
        End Sub

        Public Shared Sub SortList(ByRef list As List(Of ColorMap))
            list.Sort(New ColorMapSorterAsc)
        End Sub

        ''' <summary>
        ''' Sorts the caller's list in place by OldPos, so slot i gets the NewPos of the entry with
        ''' the i-th smallest OldPos. An empty list yields an empty array.
        ''' </summary>
        Public Shared Function NewPosArray(ByVal list As List(Of ColorMap)) As Byte()
            Dim intCount As Integer
            Dim res(list.Count - 1) As Byte
            list.Sort(New ColorMapSorterOldPosAsc)
            For intCount = 0 To list.Count - 1
                res(intCount) = list.Item(intCount).NewPos
            Next
            Return res
        End Function

    End Class
    <Serializable>
    Public Class ColorMapSorterAsc
        Implements System.Collections.Generic.IComparer(Of ColorMap)

        Public Function Compare(ByVal p1 As ColorMap, ByVal p2 As ColorMap) As Integer
            Return p1.RGB.CompareTo(p2.RGB)
        End Function
        ''' <summary>
        ''' Only this method is bound to the interface, and it forwards to the public Compare.
        ''' </summary>
        Public Function Compare1(ByVal x As ColorMap, ByVal y As ColorMap) As Integer Implements System.Collections.Generic.IComparer(Of ColorMap).Compare
            Return Me.Compare(x, y)
        End Function
    End Class
    <Serializable>
    Public Class ColorMapSorterOldPosAsc
        Implements System.Collections.Generic.IComparer(Of ColorMap)

        Public Function Compare(ByVal p1 As ColorMap, ByVal p2 As ColorMap) As Integer
            Return p1.OldPos.CompareTo(p2.OldPos)
        End Function
        ''' <summary>
        ''' Bound to the interface like the RGB sorter, so List.Sort compares entries by OldPos
        ''' alone.
        ''' </summary>
        Public Function Compare1(ByVal x As ColorMap, ByVal y As ColorMap) As Integer Implements System.Collections.Generic.IComparer(Of ColorMap).Compare
            Return Me.Compare(x, y)
        End Function
    End Class
End Namespace
