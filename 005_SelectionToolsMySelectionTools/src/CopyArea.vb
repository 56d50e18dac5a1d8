' Copy tool that empties the system clipboard and the editor's own clipboard slot. It then stores
' a ScreenCharPage, built from the selected area of the screen, in that slot.
Imports ANSI_Editor
Imports ANSI_Editor.GlobalSupport

Public Class CopyArea
    Inherits SelectionToolTemplate

    Public Sub New()
        ContextMenuIcon = My.Resources.icoCopy
        ContextMenuLabel = "&Copy"
        Priority = 20
    End Sub

    Public Overrides Function PerformAction(ByVal a As IArea, ByVal p As ICanvas, ByVal s As IPaintSettings) As Boolean
        MyBase.PerformAction(a, p, s)
        Dim result As Boolean = False
        ' Only a missing canvas gives False. The settings argument is never read.
        If (p Is Nothing) Then Return result
        'clear the current clipboard
        System.Windows.Forms.Clipboard.Clear()
        GlobalSupport_Variables.ClipBoardDataObject = Nothing
        ' A missing area still counts as success: both clipboards stay empty and True is returned.
        If (a Is Nothing) Then result = True : Return result

        'copy the screen area to the clipboard
        GlobalSupport_Variables.ClipBoardDataObject = New ScreenCharPage(p.Scr, a)

        result = True
        Return result
    End Function
End Class
