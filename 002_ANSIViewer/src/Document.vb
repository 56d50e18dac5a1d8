' Holds a text screen as a list of TextRow rows plus a tracked column width, with CharW and CharH
' as per-cell pixel sizes. Resize trims or pads every row to the new width, then drops or appends
' rows, and raises Resized with the old and new sizes. LinesUsed and ColumnsUsed scan each row's
' LastUsed to find how far content actually reaches.
Imports ANSI_Viewer.Fonts
Imports System.Drawing

Public Class Document
    Inherits List(Of TextRow)


    Public Event Resized(ByVal sender As Object, ByVal oldsize As Size, ByVal newsize As Size)
    Private _Width As Integer = 80
    ''' <summary>
    ''' Passing -1 for either dimension keeps its current value; when both match the current size
    ''' nothing changes and no event is raised.
    ''' </summary>
    Public Sub Resize(ByVal w As Integer, ByVal h As Integer)
        If w = -1 Then w = _Width
        If h = -1 Then h = Me.Height
        If Not w = _Width Or Not (h = Me.Height) Then
            Dim oldsz As New Size(_Width, Me.Height)
            Dim newsz As New Size(w, h)

            If w < _Width Then ' Reducing the document width
                For r = 0 To Me.Height - 1
                    ' Example: shrinking from 80 to 60 columns removes 20 cells starting at index
                    ' 60 from every row.
                    Me(r).RemoveRange(w, _Width - w)
                Next
            ElseIf (w > _Width) Then ' Increasing the document width
                For r = 0 To Me.Height - 1
                    Me(r).AddChars(w - _Width)
                Next
            End If
            If h < Me.Height Then ' Reducing the document Height
                Me.RemoveRange(h, Me.Height - h)
            ElseIf (h > Me.Height) Then ' Increasing the document Height
                For r = Me.Height To h - 1
                    ' New rows take the new width w, because _Width still holds the old width
                    ' until the assignment below.
                    Me.Add(New TextRow(w))
                Next
            End If
            _Width = w
            RaiseEvent Resized(Me, oldsz, newsz)
        End If

    End Sub
    Public Sub Reset()
        If Me.Count > 0 Then
            For r = 0 To Me.Count - 1
                Me(r).Reset()
            Next
        End If
    End Sub
    Public Sub DeleteRow(ByVal idx As Integer)
        RemoveAt(idx)
    End Sub
    Public Function InsertRow(ByVal pos As Integer) As TextRow
        Dim newrow As TextRow = New TextRow(_Width)
        Insert(pos, newrow)
        Return newrow
    End Function
    Public Sub AddRows(ByVal Num As Integer)
        For i = 1 To Num
            Add(New TextRow(_Width))
        Next
    End Sub
    Public Property CharW As Byte = 8
    Public Property CharH As Byte = 16
    Public ReadOnly Property Height As Integer
        Get
            Return Me.Count
        End Get
    End Property
    Public ReadOnly Property Width As Integer
        Get
            Return _Width
        End Get
    End Property

    ''' <summary>
    ''' Scans upward from the bottom and returns the index of the lowest row with content, or -1
    ''' when the document has no rows or every row reports LastUsed -1.
    ''' </summary>
    Public Function LinesUsed() As Integer
        Dim ret As Integer = -1
        For l = Count - 1 To 0 Step -1
            If Not (Me.Item(l).LastUsed = -1) Then
                ret = l
                Exit For ' Return the last line that has characters on it.
            End If
        Next
        Return ret
    End Function
    Public Function ColumnsUsed() As Integer
        Dim Furthest As Integer = -1
        Dim Lus As Integer = LinesUsed()
        ' When LinesUsed returns -1 this loop does not run and the result stays -1.
        For r = 0 To Lus
            Dim lup As Integer = Me.Item(r).LastUsed
            If lup > Furthest Then Furthest = lup
        Next
        Return Furthest
    End Function
    Private Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal w As Integer, ByVal h As Integer, Optional ByVal cw As Byte = 8, Optional ByVal ch As Byte = 16)
        Me.New()
        If w > 0 And h > 0 Then
            For i = 0 To h - 1
                Add(New TextRow(w))
            Next
        End If
        _CharW = cw
        _CharH = ch
    End Sub
    Public Function Clone() As Document
        Dim ret As New Document(_Width, Me.Height)
        For r = 0 To Me.Height - 1
            ' Each blank row created by the constructor above is replaced by a clone of the
            ' matching source row.
            ret(r) = Me(r).Clone
        Next
        Return ret
    End Function
End Class
