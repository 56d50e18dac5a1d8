<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutputFile
    Inherits LabeledTextBox

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not _button Is Nothing Then
            _button.Dispose()
        End If

        If Not _SaveFileDialog Is Nothing Then
            _SaveFileDialog.Dispose()
        End If

        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer = Nothing

    'Designer requires the following method.
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub


End Class
