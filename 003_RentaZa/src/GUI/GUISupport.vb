' Collects independent WinForms helpers: saving and reloading a DataGridView through a line-based
' text file, loading a web image into a PictureBox, formatting milliseconds, painting a gradient
' bitmap for a control, checking the OS version, and bringing another process's window to the
' front. Both AppActivate overloads walk the desktop's top-level windows with GetWindow to find a
' handle. They then pass that handle to AppActivateHelper, which may move to an enabled, visible
' owned window before setting foreground and focus. No state is kept between calls.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Namespace GUI
Public Module GUISupport
    ''' <summary>
    ''' Writes the layout ReadFileToDataGridView parses: a [column] line, one header text per line,
    ''' a [row] line, then one line per grid row with every cell value followed by a comma, so cells
    ''' a and b give "a,b,".
    ''' </summary>
    Public Sub SaveDataGridViewDataInFile(ByVal fName As String, ByVal DataGridView1 As DataGridView)
        Using w As New System.IO.StreamWriter(fName)
        Dim i, j As Int16

        w.WriteLine("[column]")
        For i = 0 To DataGridView1.Columns.Count - 1
            w.WriteLine(DataGridView1.Columns(i).HeaderText)
        Next
        w.WriteLine("[row]")
        ' Stops at Count - 2, leaving out the last grid row, which in a grid that allows adding
        ' rows is the empty new-row placeholder.
        For i = 0 To DataGridView1.Rows.Count - 2
            For j = 0 To DataGridView1.Columns.Count - 1
                w.Write(DataGridView1.Rows(i).Cells(j).Value & ",")
            Next
            w.WriteLine()
        Next
        w.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Clears the grid and rebuilds it from SaveDataGridViewDataInFile's layout. A marker line
    ''' switches the mode, and the line after it is read at once, so the first header or row is
    ''' handled in the same pass. In row mode each comma ends a cell: "a,b," fills cells 0 and 1 of
    ''' a new row, and text after the last comma is dropped.
    ''' </summary>
    Public Sub ReadFileToDataGridView(ByVal fname As String, ByRef DataGridView1 As DataGridView)
        Using dr As New System.IO.StreamReader(fname)
        Dim s, sResult As String
        Dim bColumn As Boolean
        Dim bRow As Boolean
        Dim iCountColumn, iCountRow As Integer
        Dim y As Integer

        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()

        iCountColumn = 0
        iCountRow = 0

        Do While Not dr.EndOfStream
            s = dr.ReadLine
            If s = "[column]" Then
                bColumn = True
                bRow = False
                s = dr.ReadLine
            ElseIf s = "[row]" Then
                bRow = True
                bColumn = False
                s = dr.ReadLine
            End If
            If bColumn Then
                DataGridView1.Columns.Add(s, s)
                iCountColumn = iCountColumn + 1
            End If

            Dim ch As Char
            sResult = ""
            y = 0
            ' ReadLine gives Nothing when a marker is the file's last line, and this check keeps
            ' that from adding an empty row.
            If bRow AndAlso s IsNot Nothing Then
                DataGridView1.Rows.Add()
                For Each ch In s
                    If ch = "," Then
                        DataGridView1.Rows.Item(iCountRow).Cells(y).Value = sResult
                        y += 1
                        sResult = ""
                    Else
                        sResult = sResult + ch.ToString
                    End If
                Next
                iCountRow = iCountRow + 1
            End If
        Loop
        dr.Close()
        End Using

    End Sub

    Public Function LoadWebImageToPictureBox(ByRef pb As Windows.Forms.PictureBox, ByVal ImageURL As String, Optional ByVal async As Boolean = False) As Boolean
        If async Then
            pb.WaitOnLoad = False
            pb.LoadAsync(ImageURL)
            Return True
        Else
            Dim s As String = Trim(ImageURL)
            Try
                If Not s.ToLower.StartsWith("http://") AndAlso Not s.ToLower.StartsWith("https://") Then
                    s = "http://" & s
                End If

                Dim client As New Net.WebClient
                Dim inImg As New IO.MemoryStream(client.DownloadData(s))
                pb.Image = Image.FromStream(inImg)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Zero-pads each TimeSpan component into hh:mm:ss.fff, so 3723004 gives 01:02:03.004. The hour
    ''' field is TimeSpan.Hours, which holds only the part below a whole day.
    ''' </summary>
    Public Function MSToString(ByVal lTime As Long) As String
        Dim ts As New TimeSpan(lTime * TimeSpan.TicksPerMillisecond)
        Return String.Format("{0}:{1}:{2}.{3}", _
                             Right("0" & ts.Hours, 2), _
                             Right("0" & ts.Minutes, 2), _
                             Right("0" & ts.Seconds, 2), _
                             Right("00" & ts.Milliseconds, 3))
    End Function
    ''' <summary>
    ''' Returns a new bitmap the size of the control, filled with the gradient and outlined, which
    ''' the caller then owns. BorderColor is an OLE color value, so the default 0 gives black. A
    ''' null control returns Nothing.
    ''' </summary>
    Public Function CreateBGImageForControl(ByVal cntrl As Control, ByVal fromcolor As Color, ByVal tocolor As Color, Optional ByVal mode As Drawing2D.LinearGradientMode = Drawing2D.LinearGradientMode.Vertical, Optional ByVal BorderColor As Long = 0, Optional ByVal BorderWidth As Integer = 1) As Bitmap
        If cntrl Is Nothing Then
            Return Nothing
        End If

        Dim bmp As New Bitmap(cntrl.Width, cntrl.Height)
        Dim grpcntrl As Graphics = Graphics.FromImage(bmp)
        Using gb As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, cntrl.Width, cntrl.Height), fromcolor, tocolor, mode)
            grpcntrl.FillRectangle(gb, New Rectangle(0, 0, cntrl.Width, cntrl.Height))
        End Using
        Using bp As New Pen(ColorTranslator.FromOle(CInt(BorderColor)), BorderWidth)
            ' The rectangle is shrunk by the pen width so the right and bottom edges stay inside
            ' the bitmap; for a 100x30 control and width 1 it spans 0,0 to 99,29.
            grpcntrl.DrawRectangle(bp, New Rectangle(0, 0, cntrl.Width - BorderWidth, cntrl.Height - BorderWidth))
        End Using
        grpcntrl.Dispose()
        Return bmp
    End Function

    ''' <summary>
    ''' True on the NT platform for version 5.1 or any major version of 6 and up; 5.0, 5.2 and every
    ''' non-NT platform give False.
    ''' </summary>
    Public Function IsWinXP() As Boolean
        Dim os = Environment.OSVersion
        If os.Platform <> PlatformID.Win32NT OrElse _
            (os.Version.Major <= 5 AndAlso (os.Version.Major <> 5 OrElse os.Version.Minor <> 1)) Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function IsWinVista() As Boolean
        Dim os = Environment.OSVersion
        If os.Platform <> PlatformID.Win32NT OrElse (os.Version.Major < 6) Then
            Return False
        Else
            Return True
        End If
    End Function

#Region "AppActivate"
    ''' <summary>
    ''' Looks for a top-level window of the process in two z-order walks over the desktop's
    ''' children: the first accepts only an enabled, visible window, and the second falls back to
    ''' any window of the process. Throws ArgumentException when neither finds one.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    <SecurityPermission(SecurityAction.Demand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Public Sub AppActivate(ByVal ProcessId As Integer)
        Dim hwndCurr As IntPtr
        Dim currentProcessId As Integer
        hwndCurr = Win32Imports.GetWindow(Win32Imports.GetDesktopWindow(), Win32Imports.GW_CHILD)
        While hwndCurr <> IntPtr.Zero
            Win32Imports.GetWindowThreadProcessId(hwndCurr, currentProcessId)
            If currentProcessId = ProcessId Then
                If Win32Imports.IsWindowEnabled(hwndCurr) AndAlso Win32Imports.IsWindowVisible(hwndCurr) Then
                    Exit While
                End If
            End If
            hwndCurr = Win32Imports.GetWindow(hwndCurr, Win32Imports.GW_HWNDNEXT)
        End While
        If hwndCurr = IntPtr.Zero Then
            hwndCurr = Win32Imports.GetWindow(Win32Imports.GetDesktopWindow(), Win32Imports.GW_CHILD)
            While hwndCurr <> IntPtr.Zero
                Win32Imports.GetWindowThreadProcessId(hwndCurr, currentProcessId)
                If currentProcessId = ProcessId Then
                    Exit While
                End If
                hwndCurr = Win32Imports.GetWindow(hwndCurr, Win32Imports.GW_HWNDNEXT)
            End While
        End If
        If hwndCurr = IntPtr.Zero Then
            Throw New System.ArgumentException("ProcessNotFound " & ProcessId)
        Else
            AppActivateHelper(hwndCurr)
        End If

    End Sub

    ''' <summary>
    ''' Tries an exact caption match with FindWindow, then a case-insensitive ordinal prefix match,
    ''' then a suffix match on the caption's last Len(Title) characters, taking the first hit of
    ''' each walk. Captions shorter than Title are never compared. Throws ArgumentException when all
    ''' three fail.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    <SecurityPermission(SecurityAction.Demand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Public Sub AppActivate(ByVal Title As String)
        Dim hwndApp As IntPtr
        Dim sTitle As String
        Dim lenTitle As Integer
        Dim sbTitle As Text.StringBuilder
        Dim trim_length As Integer

        hwndApp = Win32Imports.FindWindow(Nothing, Title)
        If hwndApp = IntPtr.Zero Then
            ' Loop thru all top-level windows until one is found whose caption starts with Title.
            sTitle = String.Empty
            sbTitle = New Text.StringBuilder(511)
            trim_length = Len(Title)
            hwndApp = Win32Imports.GetWindow(Win32Imports.GetDesktopWindow(), Win32Imports.GW_CHILD)
            While hwndApp <> IntPtr.Zero
                lenTitle = Win32Imports.GetWindowText(hwndApp, sbTitle, sbTitle.Capacity)
                ' Not all windows have captions.
                sTitle = sbTitle.ToString()
                If lenTitle >= trim_length Then
                    If String.Compare(sTitle, 0, Title, 0, trim_length, StringComparison.OrdinalIgnoreCase) = 0 Then
                        Exit While
                    End If
                End If
                hwndApp = Win32Imports.GetWindow(hwndApp, Win32Imports.GW_HWNDNEXT)
            End While
            If hwndApp = IntPtr.Zero Then
                hwndApp = Win32Imports.GetWindow(Win32Imports.GetDesktopWindow(), Win32Imports.GW_CHILD)
                While hwndApp <> IntPtr.Zero
                    lenTitle = Win32Imports.GetWindowText(hwndApp, sbTitle, sbTitle.Capacity)
                    sTitle = sbTitle.ToString()
                    If lenTitle >= trim_length Then
                        If String.Compare(Microsoft.VisualBasic.Right(sTitle, trim_length), 0, Title, 0, trim_length, StringComparison.OrdinalIgnoreCase) = 0 Then
                            Exit While
                        End If
                    End If
                    hwndApp = Win32Imports.GetWindow(hwndApp, Win32Imports.GW_HWNDNEXT)
                End While
            End If
        End If
        If hwndApp = IntPtr.Zero Then
            Throw New System.ArgumentException("ProcessNotFound " & Title)
        Else
            AppActivateHelper(hwndApp)
        End If
    End Sub

    <System.Security.SecuritySafeCritical()> _
    Private Sub AppActivateHelper(ByVal hwndApp As IntPtr)
        Dim hwndCurr As IntPtr
        Dim processId As Integer
        Try
            Dim uiPerm As New UIPermission(UIPermissionWindow.AllWindows)
            uiPerm.Demand()
        Catch ex As Exception
            Throw ex
        End Try
        ' look for owned windows, we want the last active of those.
        If Not Win32Imports.IsWindowEnabled(hwndApp) OrElse Not Win32Imports.IsWindowVisible(hwndApp) Then
            ' The target is disabled or hidden here, so its siblings are walked for a window it
            ' owns. An owned window that is itself disabled or hidden becomes the new owner, and
            ' the walk restarts, following nested owned windows down to an enabled, visible one.
            hwndCurr = Win32Imports.GetWindow(hwndApp, Win32Imports.GW_HWNDFIRST)
            While hwndCurr <> IntPtr.Zero
                If Win32Imports.GetWindow(hwndCurr, Win32Imports.GW_OWNER) = hwndApp Then
                    If Win32Imports.IsWindowEnabled(hwndCurr) AndAlso Win32Imports.IsWindowVisible(hwndCurr) Then
                        ' this window is visible and enabled then this is the window we want.
                        Exit While
                    Else
                        hwndApp = hwndCurr
                        hwndCurr = Win32Imports.GetWindow(hwndApp, Win32Imports.GW_HWNDFIRST)
                    End If
                End If
                hwndCurr = Win32Imports.GetWindow(hwndCurr, Win32Imports.GW_HWNDNEXT)
            End While
            If hwndCurr = IntPtr.Zero Then
                'ok-- FAILS by spec
                Throw New System.ArgumentException("ProcessNotFound")
            Else
                hwndApp = hwndCurr
            End If
        End If
        ' The AttachThreadInput calls bracket SetForegroundWindow and SetFocus, using the thread
        ' id GetWindowThreadProcessId returns for the target, first with flag 1 and then with 0,
        ' so the attachment lasts only for these two calls.
        Win32Imports.AttachThreadInput(0, Win32Imports.GetWindowThreadProcessId(hwndApp, processId), 1)
        Win32Imports.SetForegroundWindow(hwndApp)
        Win32Imports.SetFocus(hwndApp)
        Win32Imports.AttachThreadInput(0, Win32Imports.GetWindowThreadProcessId(hwndApp, processId), 0)
    End Sub
#End Region

End Module
End Namespace
