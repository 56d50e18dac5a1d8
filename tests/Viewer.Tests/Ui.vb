Imports System.Reflection

''' <summary>Sends a control the protected calls WinForms makes for a window message.</summary>
Friend Module Ui
    Friend Sub Raise(ctrl As Object, method As String, arg As EventArgs)
        Dim m As MethodInfo = ctrl.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {arg.GetType()}, Nothing)
        Try
            m.Invoke(ctrl, New Object() {arg})
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
        Viewer.Pump(300)
    End Sub
End Module
