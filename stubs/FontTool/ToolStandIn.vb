' Plain stand-in for FontTool.exe (the system fonts tool started by the editor's Xtras > FontTool):
' the real program is not part of this repository. It opens a window that says so.
Public Module ToolStandIn
    Public Sub Main()
        Dim frm As New Form With {.Text = "FontTool", .Width = 420, .Height = 120}
        frm.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = Drawing.ContentAlignment.MiddleCenter,
                                         .Text = "FontTool stand-in: the system fonts tool is not part of this suite." & vbCrLf & Environment.CurrentDirectory})
        Application.Run(frm)
    End Sub
End Module
