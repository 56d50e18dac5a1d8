Imports ANSI_Editor

''' <summary>
''' Keys as the message loop hands them on: the application's message filters first (the
''' keyboard layer into KeyProcessing), then, unless a filter took the message, the focused
''' control's command keys (the menu shortcuts). The modifier rides in the key as in keyData.
''' </summary>
Public Class KeyboardTests

    Private Shared Sub Send(msg As Integer, k As Keys)
        Dim target As Control = CType(EditorHome.Window.ActiveCanvas, Control)
        Dim m As Message = Message.Create(target.Handle, msg, New IntPtr(CInt(k)), IntPtr.Zero)
        If Not Application.FilterMessage(m) Then target.PreProcessControlMessage(m)
    End Sub

    Private Shared Sub Key(k As Keys)
        Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, k)
        Send(MsgKbdMouseConstStructW32.WM_KEYUP, k And Keys.KeyCode)
    End Sub

    <Fact>
    Public Sub MenuShortcut_ActsOnceThoughTheKeyboardAndTheMenuBothHoldIt()
        EditorHome.NewWindow()
        Key(Keys.A)
        Key(Keys.B)
        Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, Keys.ControlKey)
        Key(Keys.Z Or Keys.Control)
        Send(MsgKbdMouseConstStructW32.WM_KEYUP, Keys.ControlKey)
        Assert.Equal(CByte(AscW("a"c)), EditorHome.Window.ActiveCanvas.Scr(0, 0).DosChar)
        Assert.Equal(CByte(AscW(" "c)), EditorHome.Window.ActiveCanvas.Scr(1, 0).DosChar)
    End Sub

    <Fact>
    Public Sub ShiftArrows_SelectWithTheSelectTool()
        EditorHome.NewWindow()
        Dim t = CType(GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool), MyEditTools.SelectTool)
        ' Leftwards and upwards from (5,3), the cell the selection started on stays in it.
        For Each k As Keys In {Keys.Right, Keys.Right, Keys.Right, Keys.Right, Keys.Right, Keys.Down, Keys.Down, Keys.Down}
            Key(k)
        Next
        Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, Keys.ShiftKey)
        For Each k As Keys In {Keys.Left, Keys.Left, Keys.Left}
            Key(k Or Keys.Shift)
        Next
        Assert.Equal(New Rectangle(2, 3, 3, 0), CType(t.SelectedArea, Area).toDrawingRectangle)
        Key(Keys.Up Or Keys.Shift)
        Key(Keys.Up Or Keys.Shift)
        Assert.Equal(New Rectangle(2, 1, 3, 2), CType(t.SelectedArea, Area).toDrawingRectangle)
        ' Back right and down, the left and top edges follow the cursor.
        Key(Keys.Right Or Keys.Shift)
        Key(Keys.Down Or Keys.Shift)
        Assert.Equal(New Rectangle(3, 2, 2, 1), CType(t.SelectedArea, Area).toDrawingRectangle)

        EditorHome.NewWindow()
        t = GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool)
        Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, Keys.ShiftKey)
        Key(Keys.Right Or Keys.Shift)
        Key(Keys.Down Or Keys.Shift)
        Assert.Equal(New Rectangle(0, 0, 1, 1), CType(t.SelectedArea, Area).toDrawingRectangle)
    End Sub

    <Fact>
    Public Sub ShiftedLetterAfterAClick_OpensNoSelectionMenu()
        EditorHome.NewWindow()
        Dim t = CType(GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool), MyEditTools.SelectTool)
        For Each sEvent As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Page).GetMethod(sEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(EditorHome.Window.ActiveCanvas, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
        Next
        Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, Keys.ShiftKey)
        Key(Keys.A Or Keys.Shift)
        Send(MsgKbdMouseConstStructW32.WM_KEYUP, Keys.ShiftKey)
        Assert.False(CType(GetType(MyEditTools.SelectTool).GetField("_SelectionMenu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(t), ContextMenuStrip).Visible)
    End Sub

    <Fact>
    Public Sub Typing_WorksAgainOnceTheWindowIsLeftAndActivatedAgain()
        EditorHome.NewWindow()
        ' As the window system does when the user switches to another window and back.
        For Each sEvent As String In {"OnDeactivate", "OnActivated"}
            GetType(Form).GetMethod(sEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(EditorHome.Window, {EventArgs.Empty})
        Next
        Key(Keys.A)
        Assert.Equal(CByte(AscW("a"c)), EditorHome.Window.ActiveCanvas.Scr(0, 0).DosChar)

        ' Ctrl+O opens File > Open; the Ctrl key-up goes to the dialog, which is cancelled.
        Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, Keys.ControlKey)
        EditorHome.AnswerDialogs(Sub(f) If f.Text = "Open" Then f.Controls.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick(),
                                 Sub() Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, Keys.O Or Keys.Control))
        Key(Keys.B)
        Assert.Equal(CByte(AscW("b"c)), EditorHome.Window.ActiveCanvas.Scr(1, 0).DosChar)
    End Sub

End Class
