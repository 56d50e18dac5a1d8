''' <summary>
''' Holds the descriptive fields of one ANSI font file together with an optional preview image,
''' which is kept in two forms: raw bytes and a decoded bitmap. The Preview getter builds the bitmap
''' from PreviewBytes on first use and caches it. Assigning PreviewBytes throws away the cached
''' bitmap, so the next read decodes the new bytes. ATEFLSorter orders these records by one chosen
''' field and direction.
''' </summary>
Public Class ATEFL
    Public sFileName As String '0000 File name
    Public sID As String
    <VBFixedString(25)> Public sName As String '0020 Font Name
    <VBFixedString(35)> Public sCreatedBy As String '0040 Font creator
    Public dCreated As Date '0060 Date the font was first saved
    Public dUpdated As Date '0068 Date the font was last modified
    Public eTyp As eAnsiFontTypes '0070 Font type (Type 4 = all 256 characters; Type 5 = all 256 characters,disabling of bright foreground colors, use of blink bit)
    Public sChars As String '0072 varies Character or glyph data
    ''' <summary>
    ''' Cached bitmap decoded from _PreviewBytes; Nothing means either no preview or not decoded
    ''' yet.
    ''' </summary>
    Private _Preview As Drawing.Bitmap = Nothing
    Private _PreviewBytes As Byte()

    Public Property Preview() As Drawing.Bitmap
        Get
            If _Preview Is Nothing Then
                If Not _PreviewBytes Is Nothing Then
                    ' If the bytes cannot be decoded, both fields are cleared, so later reads
                    ' return Nothing at once instead of retrying the same data.
                    Try
                        _Preview = Bin.BinFunctions.ByteArrayToBitmap(_PreviewBytes)
                    Catch ex As Exception
                        _Preview = Nothing : _PreviewBytes = Nothing
                    End Try
                    Return _Preview
                Else : Return Nothing
                End If
            Else
                Return _Preview
            End If
        End Get
        Set(value As Drawing.Bitmap)
            ' Only the cached bitmap changes here; _PreviewBytes keeps its old value, so the two
            ' no longer have to match.
            _Preview = value
        End Set
    End Property

    Public Property PreviewBytes() As Byte()
        Get
            Return _PreviewBytes
        End Get
        Set(value As Byte())
            _PreviewBytes = value
            ' The old bitmap is disposed and dropped so the getter rebuilds it from the new bytes;
            ' a bitmap handed out earlier by Preview is the same object and is disposed with it.
            If Not _Preview Is Nothing Then
                _Preview.Dispose() : _Preview = Nothing
            End If
        End Set
    End Property
End Class

<Serializable>
Public Class ATEFLSorter
    Implements System.Collections.Generic.IComparer(Of ATEFL)

    ''' <summary>
    ''' Although marked as flags, Compare matches each value exactly, so a combination such as Name
    ''' Or CreatedBy (3) selects no branch.
    ''' </summary>
    <Flags()> Enum eSortBy As Integer
        Name = 1
        CreatedBy = 2
        DateCreated = 4
        DateChanged = 8
        FontTyp = 16
    End Enum
    <Flags()> Enum eSortDir As Integer
        ASC = 1
        DESC = 2
    End Enum
    Private _SortBy As eSortBy = eSortBy.Name
    Private _SortDir As eSortDir = eSortDir.ASC

    Public Sub New()
        _SortBy = eSortBy.Name
        _SortDir = eSortDir.ASC
    End Sub

    Public Sub New(sortfield As eSortBy, direction As eSortDir)
        _SortBy = sortfield
        _SortDir = direction
    End Sub

    ''' <summary>
    ''' Returns the field comparison for ASC, and the same comparison with the operands swapped for
    ''' DESC. Any sort field or direction that is not a single listed value leaves iVal at 0, so
    ''' every pair counts as equal. For example, DESC by name compares "B" with "A" for the pair
    ''' ("A", "B"), giving a positive result, so "B" sorts first.
    ''' </summary>
    Public Function Compare(p1 As ATEFL, p2 As ATEFL) As Integer Implements System.Collections.Generic.IComparer(Of ATEFL).Compare
        Dim iVal As Integer = 0
        Select Case _SortBy
            Case eSortBy.Name
                Select Case _SortDir
                    Case eSortDir.ASC
                        iVal = p1.sName.CompareTo(p2.sName)
                    Case eSortDir.DESC
                        iVal = p2.sName.CompareTo(p1.sName)
                End Select
            Case eSortBy.CreatedBy
                Select Case _SortDir
                    Case eSortDir.ASC
                        iVal = p1.sCreatedBy.CompareTo(p2.sCreatedBy)
                    Case eSortDir.DESC
                        iVal = p2.sCreatedBy.CompareTo(p1.sCreatedBy)
                End Select
            Case eSortBy.DateCreated
                Select Case _SortDir
                    Case eSortDir.ASC
                        iVal = p1.dCreated.CompareTo(p2.dCreated)
                    Case eSortDir.DESC
                        iVal = p2.dCreated.CompareTo(p1.dCreated)
                End Select
            Case eSortBy.DateChanged
                Select Case _SortDir
                    Case eSortDir.ASC
                        iVal = p1.dUpdated.CompareTo(p2.dUpdated)
                    Case eSortDir.DESC
                        iVal = p2.dUpdated.CompareTo(p1.dUpdated)
                End Select
            Case eSortBy.FontTyp
                Select Case _SortDir
                    Case eSortDir.ASC
                        iVal = p1.eTyp.CompareTo(p2.eTyp)
                    Case eSortDir.DESC
                        iVal = p2.eTyp.CompareTo(p1.eTyp)
                End Select
        End Select
        Return iVal
    End Function
End Class
