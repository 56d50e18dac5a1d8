' Plain stand-in for TDF-Tool.exe (the TheDraw fonts tool started by the editor's Xtras > TDF-Tool):
' the real program is not part of this repository. It opens a window that says so.
Public Module ToolStandIn
    Public Sub Main()
        Dim frm As New Form With {.Text = "TDF-Tool", .Width = 420, .Height = 120}
        frm.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = Drawing.ContentAlignment.MiddleCenter,
                                         .Text = "TDF-Tool stand-in: the TheDraw fonts tool is not part of this suite." & vbCrLf & Environment.CurrentDirectory})
        Application.Run(frm)
    End Sub
End Module
