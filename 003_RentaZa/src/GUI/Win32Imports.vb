Namespace GUI
''' <summary>
''' The window calls that AppActivate makes. user32.dll is not to be had here, so each member does
''' the same work through WinForms over the windows it can see: the open forms of this process,
''' in Application.OpenForms order (the desktop's child list). A window of another process is not
''' seen, so AppActivate finds only this program's own windows.
''' </summary>
Friend Module Win32Imports
    Public Const GW_HWNDFIRST As Integer = 0
    Public Const GW_HWNDNEXT As Integer = 2
    Public Const GW_OWNER As Integer = 4
    Public Const GW_CHILD As Integer = 5

    Private ReadOnly DesktopWindow As New IntPtr(-1)

    Private Function TopWindows() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form)().ToList()
    End Function

    Private Function FormOf(hWnd As IntPtr) As Form
        Return TopWindows().Find(Function(f) f.Handle = hWnd)
    End Function

    Public Function GetDesktopWindow() As IntPtr
        Return DesktopWindow
    End Function

    Public Function GetWindow(hWnd As IntPtr, uCmd As Integer) As IntPtr
        Dim forms As List(Of Form) = TopWindows()
        Select Case uCmd
            Case GW_CHILD
                If hWnd = DesktopWindow AndAlso forms.Count > 0 Then Return forms(0).Handle
            Case GW_HWNDFIRST
                If forms.Count > 0 Then Return forms(0).Handle
            Case GW_HWNDNEXT
                Dim i As Integer = forms.FindIndex(Function(f) f.Handle = hWnd)
                If i >= 0 AndAlso i + 1 < forms.Count Then Return forms(i + 1).Handle
            Case GW_OWNER
                Dim f As Form = FormOf(hWnd)
                If f IsNot Nothing AndAlso f.Owner IsNot Nothing Then Return f.Owner.Handle
        End Select
        Return IntPtr.Zero
    End Function

    ''' <summary>
    ''' Returns the id of the thread that runs the window and sets lpdwProcessId to its process.
    ''' </summary>
    Public Function GetWindowThreadProcessId(hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
        If FormOf(hWnd) Is Nothing Then
            lpdwProcessId = 0
            Return 0
        End If
        lpdwProcessId = Process.GetCurrentProcess().Id
        Return Threading.Thread.CurrentThread.ManagedThreadId
    End Function

    Public Function IsWindowEnabled(hWnd As IntPtr) As Boolean
        Dim f As Form = FormOf(hWnd)
        Return f IsNot Nothing AndAlso f.Enabled
    End Function

    Public Function IsWindowVisible(hWnd As IntPtr) As Boolean
        Dim f As Form = FormOf(hWnd)
        Return f IsNot Nothing AndAlso f.Visible
    End Function

    Public Function FindWindow(lpClassName As String, lpWindowName As String) As IntPtr
        Dim f As Form = TopWindows().Find(Function(w) w.Text = lpWindowName)
        If f Is Nothing Then Return IntPtr.Zero
        Return f.Handle
    End Function

    Public Function GetWindowText(hWnd As IntPtr, lpString As Text.StringBuilder, nMaxCount As Integer) As Integer
        Dim f As Form = FormOf(hWnd)
        Dim s As String = If(f Is Nothing, String.Empty, f.Text)
        If s.Length > nMaxCount - 1 Then s = s.Substring(0, nMaxCount - 1)
        lpString.Length = 0
        lpString.Append(s)
        Return s.Length
    End Function

    ''' <summary>
    ''' All windows seen here share this thread's input already.
    ''' </summary>
    Public Function AttachThreadInput(idAttach As Integer, idAttachTo As Integer, fAttach As Integer) As Boolean
        Return True
    End Function

    Public Function SetForegroundWindow(hWnd As IntPtr) As Boolean
        Dim f As Form = FormOf(hWnd)
        If f Is Nothing Then Return False
        f.Activate()
        Return True
    End Function

    Public Function SetFocus(hWnd As IntPtr) As IntPtr
        Dim f As Form = FormOf(hWnd)
        If f IsNot Nothing Then f.Focus()
        Return hWnd
    End Function
End Module
End Namespace
