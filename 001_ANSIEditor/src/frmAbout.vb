' Builds the About box in code. The constructor reads the running assembly's title attribute and
' version, then lays out a title label, a version label and an OK button as docked controls.
Imports System.Reflection

''' <summary>
''' The About box: the program's title and version.
''' </summary>
Public Class frmAbout
    Inherits Form

    Friend WithEvents lblTitle As Label
    Friend WithEvents lblVersion As Label
    Friend WithEvents btnOK As Button

    Public Sub New()
        Dim asm As Assembly = Assembly.GetExecutingAssembly
        ' Takes the first AssemblyTitleAttribute on the assembly. It supplies both the large label
        ' and the window caption.
        Dim title As AssemblyTitleAttribute = CType(asm.GetCustomAttributes(GetType(AssemblyTitleAttribute), False)(0), AssemblyTitleAttribute)
        lblTitle = New Label With {.Dock = DockStyle.Top, .Height = 40, .Text = title.Title,
                                   .Font = New Font("Arial", 16, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleCenter}
        lblVersion = New Label With {.Dock = DockStyle.Fill, .Text = "Version " & asm.GetName.Version.ToString,
                                     .TextAlign = ContentAlignment.MiddleCenter}
        btnOK = New Button With {.Dock = DockStyle.Bottom, .Text = "OK", .DialogResult = DialogResult.OK}
        ' The filling label is added first because docking is laid out from the last added control
        ' backwards: the button takes the bottom, the title takes the top, and the version label
        ' gets the rest.
        Controls.Add(lblVersion)
        Controls.Add(lblTitle)
        Controls.Add(btnOK)
        ' Enter and Esc both press OK, whose DialogResult closes the modal box.
        AcceptButton = btnOK
        CancelButton = btnOK
        Text = "About " & title.Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(320, 180)
        ShowInTaskbar = False
    End Sub

End Class
