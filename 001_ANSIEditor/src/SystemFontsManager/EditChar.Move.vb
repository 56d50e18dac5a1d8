Namespace SystemFontsManager
  Partial Class EditChar

    ''' <summary>
    ''' A left button press on the form or its control panel starts dragging the window.
    ''' </summary>
    Private Sub Me_MouseDown(sender As Object, e As MouseEventArgs)
      If e.Button = Windows.Forms.MouseButtons.Left Then
        bMoving = True
        Me.Cursor = Cursors.SizeAll
        AddHandler DirectCast(sender, Control).MouseMove, AddressOf Me_MouseMove
        AddHandler DirectCast(sender, Control).MouseUp, AddressOf Me_MouseUp
        AddHandler DirectCast(sender, Control).MouseLeave, AddressOf Me_MouseUp
      End If
    End Sub

  End Class
End Namespace
