' Reads a Windows icon file from a path, a FileInfo or an open stream into a list of IconImage
' entries, then picks the entry that best fits a requested size and pixel format. Loading checks
' three little-endian Int16 header fields. It then hands the same stream to the IconImage
' constructor once per declared entry, so each entry reads on from where the previous one stopped.
' GetIcon looks for an exact match first. Failing that, it ranks the entries in two parallel lists
' and recurses with the chosen entry's own size and format.
Imports System.IO
Imports System.Drawing.Imaging

Namespace Icons
Public Class IconFile

    ''' <summary>
    ''' Filled by LoadFromStream during construction; Entries hands out this same collection, so
    ''' callers can still add or remove items afterwards.
    ''' </summary>
    Private _entries As IconImageCollection = New IconImageCollection()

    Public Sub New(ByVal fileName As String)
        Me.New(New System.IO.FileInfo(fileName))
    End Sub

    ''' <summary>
    ''' Opens the file itself and closes it in Finally whether loading succeeds or throws; the Catch
    ''' only rethrows.
    ''' </summary>
    Public Sub New(ByVal file As System.IO.FileInfo)
        Dim stream As FileStream = file.OpenRead()
        Try
            Me.LoadFromStream(stream)
        Catch ex As Exception
            Throw
        Finally
            stream.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The caller keeps ownership of this stream: reading starts at its current position and the
    ''' stream is not closed here.
    ''' </summary>
    Public Sub New(ByVal stream As Stream)
        Me.LoadFromStream(stream)
    End Sub

    Public ReadOnly Property Entries() As IconImageCollection
        Get
            Return _entries
        End Get
    End Property

    Private Sub LoadFromStream(ByVal stream As Stream)

        'Can only guarantee Little Endian, so we'll assume it.
        Dim br As BinaryReader = New BinaryReader(stream)

        ' BinaryReader always reads little-endian. The reader is not disposed because that would
        ' also close the stream, which each IconImage below goes on reading.
        If br.ReadInt16 <> 0 Then

            ThrowInvalidFormat(New IOException("The Reserved Int16 was not 0"))

        End If

        If br.ReadInt16 <> 1 Then

            ThrowInvalidFormat(New IOException("The Type Int16 was not 1.  This may be a cursor file"))

        End If

        ' Read as a signed Int16, so a stored value above 32767 comes through negative, passes the
        ' zero check and makes the loop below add nothing.
        Dim count As Int16 = br.ReadInt16

        If count = 0 Then

            ThrowInvalidFormat(New IOException("The Count Int16 was 0.  There are no icons in this file"))

        End If

        For i As Integer = 0 To count - 1
            ' Entries are read back to back from the same stream in file order, which is also the
            ' order the exact-match search in GetIcon scans.
            Me.Entries.Add(New IconImage(stream))
        Next

    End Sub

    ''' <summary>
    ''' Every format error surfaces as an ArgumentException naming the stream parameter, with the
    ''' specific IOException kept as the inner exception; the file constructors report the same
    ''' parameter name.
    ''' </summary>
    Friend Shared Sub ThrowInvalidFormat(ByVal innerException As Exception)
        Throw New ArgumentException("The specified file or stream did not contain a valid icon", "stream", innerException)
    End Sub

    ' will attempt to find the icon with the least amount of color loss possible
    ' then the least amount of size change in order to satisfy the dimensions
    Public Function GetIcon(ByVal size As Size, ByVal pixelformat As PixelFormat) As IconImage

        ' Only these four formats pass, and any other throws before the entries are examined.
        If (pixelformat = Imaging.PixelFormat.Format32bppArgb) Or (pixelformat = Imaging.PixelFormat.Format24bppRgb) Or (pixelformat = Imaging.PixelFormat.Format4bppIndexed) Or _
         (pixelformat = Imaging.PixelFormat.Format8bppIndexed) Then
        Else
            ' well that wasn't bloody well needed at all was it!
            Throw New ArgumentException("Pixel Format can only be 32 bit, 8 bit or 4 bit", "pixelformat")
        End If

        ' is the exact size we want available, if so get out!
        Dim current As IconImage
        For Each current In Me.Entries
            ' The first entry in file order whose whole Size and pixel format both match is
            ' returned.
            If (size.Equals(current.SizePhysical)) And (pixelformat = current.PixelFormat) Then
                Return current
            End If
        Next

        ' Ok, didn't find an exact match so now we need do things the long way

        Dim sizelist As SizeCollection = New SizeCollection
        Dim fmtlist As PixelFormatCollection = New PixelFormatCollection()

        ' first build up our lists of potentials
        Dim bFound As Boolean
        ' Builds sizelist and fmtlist in step, so index n of both describes one entry. Each entry
        ' goes before the first listed item whose width and PixelFormat enum value it equals or
        ' exceeds, otherwise at the end, giving a rough large-to-small order by width; heights
        ' play no part.
        For Each current In Me.Entries
            If sizelist.Count = 0 Then
                sizelist.Add(current.SizePhysical)
                fmtlist.Add(current.PixelFormat)
            Else
                bFound = False
                Dim xx As Int32
                For xx = 0 To sizelist.Count - 1
                    ' add the larger potential
                    If (current.SizePhysical.Width >= sizelist.Item(xx).Width) And (current.PixelFormat >= fmtlist.Item(xx)) Then
                        sizelist.Insert(xx, current.SizePhysical)
                        fmtlist.Insert(xx, current.PixelFormat)
                        bFound = True
                        Exit For
                    End If
                Next

                If (Not bFound) Then
                    sizelist.Add(current.SizePhysical)
                    fmtlist.Add(current.PixelFormat)
                End If
            End If
        Next

        ' so ok now we know what sizes and colours are available order large to small
        ' check for nearest size
        Dim i As Int32 = 0
        ' Stops at the first listed width not larger than the requested one, or at the last item.
        ' With widths 48, 32, 16 and a requested width of 24, i passes 48 and 32 and stops on 16;
        ' a request of 64 stays on 48.
        While i < sizelist.Count - 1 AndAlso size.Width < sizelist.Item(i).Width
            i += 1
        End While

        ' get that sweet size
        Dim sz As Int32 = sizelist.Item(i).Width
        ' look for better colour at this size
        Dim want As Int32 = System.Drawing.Image.GetPixelFormatSize(pixelformat)
        ' Among items of that width, prefers the deepest format not above the wanted bit depth,
        ' else the shallowest one above it. Wanting 8 bits from depths 32, 4, 8 in that order: 4
        ' replaces 32, 8 replaces 4, and 8 is kept.
        Dim best As Int32 = i
        For j As Int32 = 0 To fmtlist.Count - 1
            If sizelist.Item(j).Width = sz Then
                Dim d As Int32 = System.Drawing.Image.GetPixelFormatSize(fmtlist.Item(j))
                Dim bd As Int32 = System.Drawing.Image.GetPixelFormatSize(fmtlist.Item(best))
                If (d <= want AndAlso (bd > want OrElse d > bd)) OrElse (d > want AndAlso bd > want AndAlso d < bd) Then
                    best = j
                End If
            End If
        Next
        ' The chosen pair came from one entry, so the recursive call's exact-match loop finds that
        ' entry once its format passes the check at the top.
        i = best

        ' return the image
        Return Me.GetIcon(sizelist.Item(i), fmtlist.Item(i))
    End Function

End Class

''' <summary>
''' Typed wrapper over CollectionBase.List; the indexer casts each stored object back to IconImage.
''' </summary>
Public Class IconImageCollection
    Inherits CollectionBase

    Default Public ReadOnly Property Item(ByVal index As Integer) As IconImage
        Get
            Return CType(List.Item(index), IconImage)
        End Get
    End Property

    Public Sub Add(ByVal icon As IconImage)
        List.Add(icon)
    End Sub

    Public Function Contains(ByVal icon As IconImage) As Boolean
        Return List.Contains(icon)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal icon As IconImage)
        List.Insert(index, icon)
    End Sub

    Public Sub Remove(ByVal icon As IconImage)
        List.Remove(icon)
    End Sub
End Class

Friend Class SizeCollection
    Inherits CollectionBase

    Default Public ReadOnly Property Item(ByVal index As Integer) As Size
        Get
            Dim size As Object = List.Item(index)
            ' A Nothing slot is returned as an empty Size, since Nothing is the default value of a
            ' structure in Visual Basic.
            If (size Is Nothing) Then
                Return Nothing
            Else
                Return CType(size, Size)

            End If
        End Get
    End Property

    Public Sub Add(ByVal size As Size)
        List.Add(size)
    End Sub

    Public Function Contains(ByVal size As Size) As Boolean
        Return List.Contains(size)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal size As Size)
        List.Insert(index, size)
    End Sub

    Public Sub Remove(ByVal size As Size)
        List.Remove(size)
    End Sub
End Class

''' <summary>
''' Holds boxed PixelFormat values; GetIcon keeps it index-aligned with a SizeCollection by always
''' adding or inserting into both together.
''' </summary>
Friend Class PixelFormatCollection
    Inherits CollectionBase

    Default Public ReadOnly Property Item(ByVal index As Integer) As PixelFormat
        Get
            Return CType(List.Item(index), PixelFormat)
        End Get
    End Property

    Public Sub Add(ByVal format As PixelFormat)
        List.Add(format)
    End Sub

    Public Function Contains(ByVal format As PixelFormat) As Boolean
        Return List.Contains(format)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal format As PixelFormat)
        List.Insert(index, format)
    End Sub

    Public Sub Remove(ByVal format As PixelFormat)
        List.Remove(format)
    End Sub
End Class
End Namespace
