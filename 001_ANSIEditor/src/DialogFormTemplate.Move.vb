Partial Class DialogFormTemplate

    ''' <summary>
    ''' A left button press on the borderless dialog or one of its controls starts dragging it.
    ''' </summary>
    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            formStartLoc = Me.Location
            Dim p As Point = PointToClient(sender.PointToScreen(sender.MousePosition))
            mouseStartPos = New Point(-p.X, -p.Y)
            bMoving = True
        End If
    End Sub

End Class
