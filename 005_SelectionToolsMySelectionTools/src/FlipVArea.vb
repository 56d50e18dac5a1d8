Imports ANSI_Editor

''' <summary>
''' Mirrors the selection top to bottom in place on the canvas.
''' </summary>
Public Class FlipVArea
    Inherits SelectionToolTemplate

    Public Sub New()
        ContextMenuIcon = My.Resources.icoFlipV
        ContextMenuLabel = "Flip &Vertical"
        Priority = 80
    End Sub

    Public Overrides Function PerformAction(ByVal a As IArea, ByVal p As ICanvas, ByVal s As IPaintSettings) As Boolean
        MyBase.PerformAction(a, p, s)
        Dim result As Boolean = False
        If (p Is Nothing Or s Is Nothing Or a Is Nothing) Then Return result

        'collection of screen locations
        Dim points As New List(Of Drawing.Point)
        'instance of objects
        Dim MyArea As IArea = a.Clone 'copy of the space, preserving the original
        Dim VerticalFlipChars As New VerticalFlips 'table of vertically mirrored characters

        ' Snapshot taken before any write, since the loop overwrites rows it still needs to
        ' read.
        Dim V_flipSCP As New ScreenCharPage(p.Scr, MyArea) ' copy of the selection space from the canvas
        Dim pageCol As Integer = 0 'start at position 0 so we can copy to the right side of the selection area
        Dim pageRow As Integer = 0 'start at the top of the charpage sample
        For line As Integer = MyArea.Y2 To MyArea.Y1 Step -1 'reads from the bottom up
            pageCol = 0 'set to the beginning of the selection area
            ' Columns keep their order: pageCol is always x - X1.
            For x As Integer = MyArea.X1 To MyArea.X2 'copies the charpage by reading from the cursor location and moving right
                V_flipSCP.ScreenChar(pageCol, pageRow).Update(VerticalFlipChars.Flip(V_flipSCP.ScreenChar(pageCol, pageRow).DosChar)) 'mirror the character itself in the copy, so the screen cell keeps its undo backup
                p.Scr.ScreenChar(x, line).Clone(V_flipSCP.ScreenChar(pageCol, pageRow)) 'clones the charpage into that screenchar
                points.Add(New Drawing.Point(x, line)) 'adds the locations to collection for redraw
                pageCol += 1 'move the the right
            Next
            pageRow += 1 'go to the next row
        Next
        If points.Count > 0 Then
            p.Scr.RedrawCollection(points, Nothing)
            result = True
        End If
        Return result
    End Function
End Class
