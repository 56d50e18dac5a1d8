''' <summary>
''' List of saved window positions looked up by the ID of each entry's AnsiFile; renaming updates
''' the file, its canvas, any stored entry and the window menu.
''' </summary>
Public Class WindowPositions
    Inherits Generic.List(Of WindowPosition)

    Public Function findIndexByCLSID(ByVal clsid As String) As Integer

        ' FindIndex gives -1 and Find gives Nothing when no entry's ID matches.
        Return Me.FindIndex(Function(t As WindowPosition) t.AnsiFile.ID.Equals(clsid))
    End Function

    Public Function findByCLSID(ByVal clsid As String) As WindowPosition

        Return Me.Find(Function(t As WindowPosition) t.AnsiFile.ID.Equals(clsid))
    End Function

    Public Sub UpdateWindowName(ByVal af As AnsiFile, ByVal newName As String)
        Dim p As Integer = Me.findIndexByCLSID(af.ID)
        Dim OldText As String = af.Text
        af.Text = newName
        af.Canvas.FileName = newName
        ' The file and canvas are renamed even without a stored entry; the entry and the menu item
        ' change only when found.
        If p <> -1 Then
            Me(p).WindowName = af.Canvas.FileName
        End If

        'Update window menu
        p = oMain.FindWindowMenuItemID(af.ID)
        If p <> -1 Then
            oMain.toolmnu_h_Window.DropDownItems(p).Text = newName
        End If
    End Sub
End Class

Public Class WindowPosition
    Property AnsiFile As AnsiFile
    Property WindowName As String = ""

    Property Location As System.Drawing.Point

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Fills the backing fields directly with the file, window name and screen location.
    ''' </summary>
    Public Sub New(ByVal a As AnsiFile, ByVal w As String, ByVal pos As System.Drawing.Point)
        _WindowName = w
        _AnsiFile = a
        _Location = pos
    End Sub
End Class
