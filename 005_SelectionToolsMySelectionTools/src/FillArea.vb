' Fill tool that updates every cell in the selected rectangle with the paint settings' foreground
' and background colours, then redraws those cells.
Imports ANSI_Editor

Public Class FillArea
    Inherits SelectionToolTemplate

    Public Sub New()
        ContextMenuIcon = My.Resources.icoFill
        ContextMenuLabel = "&Fill"
        Priority = 10
    End Sub

    Public Overrides Function PerformAction(ByVal a As IArea, ByVal p As ICanvas, ByVal s As IPaintSettings) As Boolean
        MyBase.PerformAction(a, p, s)
        Dim result As Boolean = False
        ' Only a missing canvas stops early. When no area is given, the loop is skipped.
        If (p Is Nothing) Then Return result
        Dim points As New List(Of Drawing.Point)
        If Not (a Is Nothing) Then
            'make a copy of the area (preserving the original)
            Dim MyArea As IArea = a.Clone
            For row As Integer = MyArea.Y1 To MyArea.Y2
                For col As Integer = MyArea.X1 To MyArea.X2
                    p.Scr.ScreenChar(col, row).Update(s.ForeColor, s.BackColor)
                    points.Add(New Drawing.Point(col, row))
                Next
            Next
        End If
        ' Points stays empty when the area is missing or its bounds are reversed. In that case
        ' there is no redraw and False comes back.
        If points.Count > 0 Then
            p.Scr.RedrawCollection(points, p.CursorLocation)
            result = True
        End If
        Return result
    End Function

End Class
