''' <summary>
''' Shows a text of the editor (the keyboard shortcuts, or the list of changes that the caller
''' puts into rt) under a header.
''' </summary>
Public Class frmKeyboardShortCuts
    Inherits Form

    Friend WithEvents lblHeader As Label
    Friend WithEvents rt As RichTextBox
    Friend WithEvents btnClose As Button

    Public Sub New()
        lblHeader = New Label With {.Dock = DockStyle.Top, .Height = 32, .Text = "Keyboard Shortcuts",
                                    .Font = New Font("Arial", 14, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleLeft}
        rt = New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .Font = New Font(FontFamily.GenericMonospace, 10),
                                   .Text = My.Resources.Keyboardshortcuts}
        btnClose = New Button With {.Dock = DockStyle.Bottom, .Text = "&Close", .DialogResult = DialogResult.OK}
        Controls.Add(rt)
        Controls.Add(lblHeader)
        Controls.Add(btnClose)
        AcceptButton = btnClose
        CancelButton = btnClose
        Text = "ANSI-Editor"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(640, 560)
        ShowInTaskbar = False
    End Sub

End Class
