''' <summary>
''' Keeps undo records in a collection capped at 500 entries, and defines the record for each kind
''' of edit. UndoCollection drops the oldest entry when an insert goes past the cap, and raises
''' CountChanged on every insert, removal and clear. Each UndoObject constructor picks its action
''' from its arguments. A canvas gives a full snapshot for a clear or a color remap, and a bare
''' position gives a line or column insert. Saved cells give a deleted line or column, and points
''' give the cells changed there.
''' </summary>
Public Class UndoCollection
    Inherits System.Collections.ObjectModel.Collection(Of UndoObject)

    Private MaxCount As Integer
    Public Event CountChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' InsertItem checks this cap.
        MaxCount = 500
    End Sub

    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
        RaiseEvent CountChanged(Me, EventArgs.Empty)
    End Sub


    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        MyBase.RemoveItem(index)
        RaiseEvent CountChanged(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UndoObject)
        MyBase.InsertItem(index, item)
        RaiseEvent CountChanged(Me, EventArgs.Empty)

        ' Add goes through InsertItem, so at the cap the new item is kept and index 0, the oldest,
        ' is removed. Listeners then get two CountChanged events, first with 501 items and then
        ' with 500.
        If Me.Count > MaxCount Then
            RemoveItem(0)
        End If
    End Sub
End Class

Public Class UndoObject

    Public Enum eUndoAction
        Undefined = 0
        ScreenCharList
        ClearScreen
        InsertLine
        DeleteLine
        InsertColumn
        DeleteColumn
        RemapColors
    End Enum

    Public Property Action() As eUndoAction

    ''' <summary>
    ''' Stays -1 until a constructor sets a position; for column actions it holds the column index,
    ''' not a row.
    ''' </summary>
    Public Property Row() As Long = -1

    Public Property Liste() As List(Of ScreenCharObject)

    Public Property Screen() As ArrayList

    Public Property w() As Integer = Nothing
    Public Property h() As Integer = Nothing

    Public Property map() As List(Of ColorMapping) = Nothing

    Public Sub New()
    End Sub

    Public Sub New(ByVal canvas As Object, ByVal bIsColRemap As Boolean, Optional ByVal map As List(Of ColorMapping) = Nothing)
        Me.New()
        If bIsColRemap Then
            _Action = eUndoAction.RemapColors
            Me.map = map
        Else
            _Action = eUndoAction.ClearScreen
        End If

        ' canvas is late-bound. Only the used area, ColumnsUsed by LinesUsed cells, is copied,
        ' each row into its own ScreenChar array, while AnsiWidth and AnsiHeight record the full
        ' size.
        Dim c As Long = canvas.ColumnsUsed(True)
        Dim l As Long = canvas.LinesUsed
        _w = canvas.AnsiWidth
        _h = canvas.AnsiHeight
        _Screen = New ArrayList(l)
        For i As Long = 0 To l - 1
            Dim sc(c - 1) As ScreenChar
            For j As Long = 0 To c - 1
                ' New ScreenChar instances are built from the character, colors and blink, so the
                ' snapshot does not share cell objects with the canvas.
                sc(j) = New ScreenChar(CType(canvas.oScreen(i)(j), ScreenChar).DosChar, CType(canvas.oScreen(i)(j), ScreenChar).ForeColor, CType(canvas.oScreen(i)(j), ScreenChar).BackColor, CType(canvas.oScreen(i)(j), ScreenChar).Blink, False)
            Next
            _Screen.Add(sc)
        Next
    End Sub

    Public Sub New(ByVal y As Object)
        Me.New()
        If y Is Nothing Then
            _Action = eUndoAction.InsertColumn
            _Row = 0
        ElseIf TypeOf (y) Is Long Or TypeOf (y) Is Integer Then
            If y < 0 Then
                _Action = eUndoAction.InsertColumn
                _Row = y * -1
            Else
                _Action = eUndoAction.InsertLine
                _Row = y
            End If
        End If
    End Sub

    Public Sub New(ByVal y As Object, ByVal scrs As ScreenChar())
        Me.New()
        If y Is Nothing Then
            _Action = eUndoAction.DeleteColumn
            _Row = 0
        ElseIf TypeOf (y) Is Long Or TypeOf (y) Is Integer Then
            If y < 0 Then
                _Action = eUndoAction.DeleteColumn
                _Row = y * -1
            Else
                _Action = eUndoAction.DeleteLine
                _Row = y
            End If
        End If
        _Liste = New List(Of ScreenCharObject)
        Dim sco As ScreenCharObject
        For i As Integer = 0 To scrs.Length - 1
            sco = Nothing
            ' ScreenCharObject takes x, then y. Cells of a deleted column sit at x=Row with y
            ' running down it, and cells of a deleted line sit at y=Row with x running across it.
            If _Action = eUndoAction.DeleteColumn Then
                sco = New ScreenCharObject(_Row, i, scrs(i))
            ElseIf _Action = eUndoAction.DeleteLine Then
                sco = New ScreenCharObject(i, _Row, scrs(i))
            End If
            _Liste.Add(sco)
            ' The deleted cell's colors, character and blink are copied onto the stored entry.
            _Liste(_Liste.Count - 1).FC = scrs(i).ForeColor
            _Liste(_Liste.Count - 1).BC = scrs(i).BackColor
            _Liste(_Liste.Count - 1).DC = scrs(i).DosChar
            _Liste(_Liste.Count - 1).BL = scrs(i).Blink
        Next
    End Sub

    Public Sub New(ByVal scr As ArrayList, ByVal pnts As List(Of Point))
        Me.New()
        _Liste = New List(Of ScreenCharObject)
        _Action = eUndoAction.ScreenCharList
        Dim p As Point
        For i As Integer = 0 To pnts.Count - 1
            p = pnts(i)
            ' scr is indexed by row, then column. Only cells flagged hasChanged are recorded, so
            ' unchanged points add nothing, and a point listed twice is stored twice.
            If CType(scr(p.Y)(p.X), ScreenChar).hasChanged Then
                _Liste.Add(New ScreenCharObject(p.X, p.Y, CType(scr(p.Y)(p.X), ScreenChar)))
            End If

        Next
    End Sub

End Class
