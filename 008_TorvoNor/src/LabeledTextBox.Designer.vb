Partial Class LabeledTextBox
    Inherits System.Windows.Forms.TextBox

    Private components As System.ComponentModel.IContainer = Nothing 'Richiesto dalla Progettazione componenti

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If _label IsNot Nothing Then
            Try
            Catch Eccez As Exception
            End Try

        End If


        MyBase.Dispose(disposing)
    End Sub

End Class
