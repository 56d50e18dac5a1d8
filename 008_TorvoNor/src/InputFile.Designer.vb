Partial Class InputFile

    '**********************************************************************************
    '*                      Controls Disposing
    '**********************************************************************************
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not _button Is Nothing Then _button.Dispose()
        If Not _OpenFileDialog Is Nothing Then _OpenFileDialog.Dispose()
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

    Private components As System.ComponentModel.IContainer = Nothing
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
    End Sub
End Class
