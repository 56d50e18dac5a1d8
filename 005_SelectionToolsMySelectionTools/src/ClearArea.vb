' Selection tool that resets every cell inside the selected rectangle of the canvas screen, then
' redraws only the cells it touched.
Imports ANSI_Editor

Public Class ClearArea
    Inherits SelectionToolTemplate

    Public Sub New()
        ContextMenuIcon = My.Resources.icoClear
        ContextMenuLabel = "C&lear"
        Priority = 40
    End Sub

    Public Overrides Function PerformAction(ByVal a As IArea, ByVal p As ICanvas, ByVal s As IPaintSettings) As Boolean
        MyBase.PerformAction(a, p, s)
        Dim result As Boolean = False
        ' Or evaluates all three tests. If any argument is missing, the method returns False and
        ' changes nothing.
        If (p Is Nothing Or s Is Nothing Or a Is Nothing) Then Return result
        'make a copy of the area (preserving the original)
        Dim MyArea As IArea = a.Clone
        'make a collection of screen locations
        Dim points As New List(Of Drawing.Point)
        'clear all of the points
        For row As Integer = MyArea.Y1 To MyArea.Y2
            ' Both bounds are inclusive: X1=2, X2=4 over rows 1 to 2 resets six cells.
            For col As Integer = MyArea.X1 To MyArea.X2
                p.Scr.ScreenChar(col, row).Reset()
                points.Add(New Drawing.Point(col, row))
            Next
        Next
        ' When X2 is below X1 or Y2 is below Y1, no loop runs, points stays empty and False is
        ' returned.
        If points.Count > 0 Then
            p.Scr.RedrawCollection(points, p.CursorLocation)
            result = True
        End If
        Return result
    End Function
End Class
