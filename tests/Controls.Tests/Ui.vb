Imports System.Reflection

''' <summary>
''' What the tests do as a user would: show a control on a form, send it the protected mouse
''' calls WinForms makes on a click, and paint it into a bitmap.
''' </summary>
Friend Module Ui

    Friend Function Host(ParamArray ctrls() As Control) As Form
        Dim f As New Form With {.Size = New Size(700, 450), .ShowInTaskbar = False}
        f.Controls.AddRange(ctrls)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Calls a protected OnXxx method of a control, as WinForms does for a window message.</summary>
    Friend Sub Raise(ctrl As Object, method As String, arg As EventArgs)
        Dim m As MethodInfo = ctrl.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {arg.GetType()}, Nothing)
        Try
            m.Invoke(ctrl, New Object() {arg})
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>A left-button click at (x, y): down, click, mouse click, up, in the order WinForms sends them.</summary>
    Friend Sub Click(ctrl As Control, x As Integer, y As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        Raise(ctrl, "OnMouseDown", e)
        Raise(ctrl, "OnClick", e)
        Raise(ctrl, "OnMouseClick", e)
        Raise(ctrl, "OnMouseUp", e)
    End Sub

    ''' <summary>
    ''' Shows a form modally and runs answer once it is up; a form still open after five seconds
    ''' is closed, so a broken answer fails the test instead of hanging it.
    ''' </summary>
    Friend Function ShowDialog(f As Form, answer As Action) As DialogResult
        Dim guard As New Timer With {.Interval = 5000}
        AddHandler guard.Tick, Sub()
                                   guard.Stop()
                                   f.Close()
                               End Sub
        AddHandler f.Shown, Sub()
                                guard.Start()
                                answer()
                            End Sub
        Dim r = f.ShowDialog()
        guard.Stop()
        Return r
    End Function

    Friend Function Paint(ctrl As Control) As Bitmap
        Dim bmp As New Bitmap(ctrl.Width, ctrl.Height)
        ctrl.DrawToBitmap(bmp, New Rectangle(0, 0, ctrl.Width, ctrl.Height))
        Return bmp
    End Function

    Friend Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function
End Module
