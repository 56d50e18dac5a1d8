Imports ANSI_Editor

''' <summary>
''' Mirrors the selection left to right in place on the canvas.
''' </summary>
Public Class FlipHArea
    Inherits SelectionToolTemplate

    Public Sub New()
        ContextMenuIcon = My.Resources.icoFlipH
        ContextMenuLabel = "Flip &Horizontal"
        Priority = 70
    End Sub

    Public Overrides Function PerformAction(ByVal a As IArea, ByVal p As ICanvas, ByVal s As IPaintSettings) As Boolean
        MyBase.PerformAction(a, p, s)
        Dim result As Boolean = False
        If (p Is Nothing Or s Is Nothing Or a Is Nothing) Then Return result

        'collection of screen locations
        Dim points As New List(Of Drawing.Point)
        'instance of objects
        Dim MyArea As IArea = a.Clone 'copy of the area, preserving the original
        Dim HorizontalFlipChars As New HorizontalFlips 'table of horizontally mirrored characters

        ' The snapshot is required: writing in place would overwrite cells before they are
        ' read for the opposite side.
        Dim H_flipSCP As New ScreenCharPage(p.Scr, MyArea) ' copy of the selection from the current canvas
        Dim pageCol As Integer = 0 'start at 0 position so we can fill from leftmost position to the right
        Dim pageRow As Integer = 0 'start at the top of the charpage sample
        ' pageRow is always row - Y1, so rows keep their order.
        For row As Integer = MyArea.Y1 To MyArea.Y2 ' read each line in the screen selection
            pageCol = 0 'set to the first position in the character page
            ' pageCol lands on screen column X2 - pageCol. With X1=3, X2=6, page column 0
            ' goes to 6 and column 3 to 3.
            For x As Integer = MyArea.X2 To MyArea.X1 Step -1 'copies the charpage by reading from the cursor position and moving left on the screen
                H_flipSCP.ScreenChar(pageCol, pageRow).Update(HorizontalFlipChars.Flip(H_flipSCP.ScreenChar(pageCol, pageRow).DosChar)) 'mirror the character itself in the copy, so the screen cell keeps its undo backup
                p.Scr.ScreenChar(x, row).Clone(H_flipSCP.ScreenChar(pageCol, pageRow)) 'clone the char page position to the mirrored screen position
                points.Add(New Drawing.Point(x, row)) 'add the position to the points collection
                pageCol += 1 'move to the right, left on the screen
            Next
            pageRow += 1
        Next
        If points.Count > 0 Then
            p.Scr.RedrawCollection(points, p.CursorLocation)
            result = True
        End If
        Return result
    End Function

End Class
