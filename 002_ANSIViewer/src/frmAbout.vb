''' <summary>The About box: the program's name, version and description.</summary>
Public Class frmAbout
    Inherits Form

    Public Sub New()
        ' The name, version and description come from My.Application.Info, which reads the
        ' assembly's attributes.
        Text = "About " & My.Application.Info.ProductName
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 120)
        Dim lbl As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Text = My.Application.Info.ProductName & vbCrLf & "Version " & My.Application.Info.Version.ToString & vbCrLf & My.Application.Info.Description}
        Dim btn As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Controls.Add(lbl)
        ' The button is added last, so it is docked first along the bottom, and the label fills
        ' only the space above it.
        Controls.Add(btn)
        ' Enter presses OK, whose DialogResult closes the dialog.
        AcceptButton = btn
    End Sub
End Class
