Imports System.Reflection
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' Starts the editor as its Sub Main does and works on the page of its blank document with the
''' mouse calls WinForms makes, so each tool is selected by the main window and gets its events
''' from Page as in the running editor.
''' </summary>
Friend Module Editor

    Private started As Boolean = False

    Friend Sub Start()
        If started Then Exit Sub
        started = True
        MainModule.StartEditor().Show()
        Application.DoEvents()
    End Sub

    ''' <summary>The editor's page, every cell reset to a space in 7 on 0.</summary>
    Friend Function NewPage() As Page
        Start()
        Dim p As Page = CType(MainModule.oMain.ActiveCanvas, Page)
        For y As Integer = 0 To p.PageSize.Height - 1
            For x As Integer = 0 To p.PageSize.Width - 1
                p.Scr.ScreenChar(x, y).Reset()
            Next
        Next
        Return p
    End Function

    ''' <summary>
    ''' Selects the tool as its button in the tool panel does (the main window reselects it); settings given as name, value pairs
    ''' are stored first, so the tool restores them as at a start.
    ''' </summary>
    Friend Function Use(Of T)(p As Page, ParamArray settings() As String) As T
        Dim tool As IEditTool = oEditTools.First(Function(x) TypeOf x Is T)
        For i As Integer = 0 To settings.Length - 2 Step 2
            oSettings.SaveVariousSet(tool.ID & "_" & settings(i), settings(i + 1))
        Next
        If oPaintSettings.EditTool = tool.ID Then
            MainModule.oMain.EditToolRefresh()
        Else
            oPaintSettings.EditTool = tool.ID
        End If
        Return CType(tool, Object)
    End Function

    ''' <summary>The pixel in the middle of cell (x, y).</summary>
    Friend Function At(p As Page, x As Integer, y As Integer) As Point
        Return New Point(x * p.FontSize.Width + p.FontSize.Width \ 2 + p.AutoScrollPos.X, y * p.FontSize.Height + p.FontSize.Height \ 2 + p.AutoScrollPos.Y)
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
