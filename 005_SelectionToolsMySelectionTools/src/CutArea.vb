' Cut tool that first captures the selection into a ScreenCharPage. It then closes the gap by
' shifting cells left by the selection width and resetting cells that have no source left. The
' captured page goes to the editor clipboard only after cells changed and were redrawn.
Imports ANSI_Editor
Imports ANSI_Editor.GlobalSupport

Public Class CutArea
    Inherits SelectionToolTemplate

    Public Sub New()
        ContextMenuIcon = My.Resources.icoCut
        ContextMenuLabel = "Cu&t"
        Priority = 50
    End Sub

    Public Overrides Function PerformAction(ByVal a As IArea, ByVal p As ICanvas, ByVal s As IPaintSettings) As Boolean
        MyBase.PerformAction(a, p, s)
        Dim result As Boolean = False
        If (p Is Nothing Or s Is Nothing Or a Is Nothing) Then Return result

        'make a collection of screen locations
        Dim points As New List(Of Drawing.Point)
        'make a copy of the area (preserving the original)
        Dim MyArea As IArea = a.Clone
        'update the points to the clipboard
        Dim CutSCP As IScreenCharPage = New ScreenCharPage(p.Scr, MyArea)
        ' This is the selection width in cells: X1=2, X2=4 gives 3.
        Dim shift_by As Integer = MyArea.X2 - MyArea.X1 + 1
        For row As Integer = MyArea.Y1 To MyArea.Y2
            ' The loop runs to the screen's right edge, so text right of the selection moves too.
            ' With Width 10, X1=2 and a shift of 3, columns 2 to 6 take 5 to 9, and columns 7 to 9
            ' are reset.
            For col As Integer = a.X1 To p.Scr.Width - 1
                If (col + shift_by > p.Scr.Width - 1) Then
                    p.Scr.ScreenChar(col, row).Reset()
                Else
                    p.Scr.ScreenChar(col, row).Clone(p.Scr.ScreenChar(col + shift_by, row))
                End If
                points.Add(New Drawing.Point(col, row))
            Next
        Next
        If points.Count > 0 Then
            p.Scr.RedrawCollection(points, p.CursorLocation)
            System.Windows.Forms.Clipboard.Clear()
            GlobalSupport_Variables.ClipBoardDataObject = CutSCP
            result = True
        End If
        Return result
    End Function

End Class
