Imports System.Reflection
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' Starts the editor's globals as MainModule.Main and the main window do, and drives a page with
''' the mouse calls WinForms makes, so each tool gets its events from Page as in the editor.
''' </summary>
Friend Module Editor

    Private started As Boolean = False

    Friend Sub Start()
        If started Then Exit Sub
        started = True
        oSettings = New Settings
        oSettings.Load()
        oPaintSettings = New PaintSettings
        oPaintSettings.UpdatePaintSettingsFromProgramSettings(oSettings)
        MainModule.oFntMgr = New Fonts.FntMgr(New ToolStripDropDownButton, oSettings.SelFont)
        oEditTools = New EditToolCollection
        oSelectionTools = New SelectionToolCollection
    End Sub

    ''' <summary>An 80x25 page on a shown form, every cell a space in 7 on 0.</summary>
    Friend Function NewPage() As Page
        Start()
        Dim p As New Page(80, 25)
        Dim f As New Form With {.ShowInTaskbar = False, .Size = New Size(900, 600)}
        f.Controls.Add(p)
        p.Location = New Point(0, 0)
        p.Size = New Size(80 * p.FontSize.Width, 25 * p.FontSize.Height)
        f.Show()
        Application.DoEvents()
        Return p
    End Function

    ''' <summary>Selects the tool as the main window does when its button is clicked.</summary>
    Friend Function Use(Of T)(p As Page) As T
        Dim tool As IEditTool = oEditTools.First(Function(x) TypeOf x Is T)
        oPaintSettings.EditTool = tool.ID
        tool.ToolSelected(p, oPaintSettings, oEditTools.GetSavedPropertiesForTool(tool))
        tool.ToolActive = True
        Return CType(tool, Object)
    End Function

    ''' <summary>The pixel in the middle of cell (x, y).</summary>
    Friend Function At(p As Page, x As Integer, y As Integer) As Point
        Return New Point(x * p.FontSize.Width + p.FontSize.Width \ 2, y * p.FontSize.Height + p.FontSize.Height \ 2)
    End Function

    Friend Sub Mouse(p As Page, method As String, x As Integer, y As Integer, Optional btn As MouseButtons = MouseButtons.Left)
        Dim pt As Point = At(p, x, y)
        Dim m As MethodInfo = GetType(Page).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(MouseEventArgs)}, Nothing)
        Try
            m.Invoke(p, {New MouseEventArgs(btn, 1, pt.X, pt.Y, 0)})
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>Press on (x1, y1), drag to (x2, y2) and release, as WinForms reports it.</summary>
    Friend Sub Drag(p As Page, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, Optional btn As MouseButtons = MouseButtons.Left)
        Mouse(p, "OnMouseDown", x1, y1, btn)
        Mouse(p, "OnMouseMove", x2, y2, btn)
        Mouse(p, "OnMouseUp", x2, y2, btn)
    End Sub

    Friend Sub SetCells(p As Page, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, c As Byte, fc As Integer, bc As Integer)
        For y As Integer = y1 To y2
            For x As Integer = x1 To x2
                p.Scr.ScreenChar(x, y).Update(c, fc, bc)
            Next
        Next
    End Sub

    Friend Function Cell(p As Page, x As Integer, y As Integer) As IScreenChar
        Return p.Scr.ScreenChar(x, y)
    End Function
End Module
