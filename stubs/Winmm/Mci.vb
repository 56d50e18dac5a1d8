' Plain stand-in for winmm.dll's MCI string interface (mciSendString, mciGetErrorString) and the
' kernel32 GetShortPathName that an MCI "open" uses: Windows' multimedia devices are not to be had
' here. Each alias keeps the state its commands set (open file, mode, position, volume); nothing
' is decoded or played, and lengths are 0. The string buffers the Windows calls fill are ByRef.
Public Module Mci
    Private Class Device
        Public File As String = ""
        Public Mode As String = "stopped"
        Public Position As Long
        Public Volume As Integer = 1000
    End Class

    Private ReadOnly Devices As New Dictionary(Of String, Device)(StringComparer.OrdinalIgnoreCase)

    Public Const MCIERR_INVALID_DEVICE_NAME As Integer = 263
    Public Const MCIERR_FILE_NOT_FOUND As Integer = 275
    Public Const MCIERR_UNRECOGNIZED_COMMAND As Integer = 261

    ''' <summary>Runs one MCI command string; 0 on success, an MCI error number otherwise.</summary>
    Public Function mciSendString(ByVal lpstrCommand As String, ByRef lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
        ' uReturnLength and hwndCallback are ignored: return strings are not cut to the buffer
        ' length and no notify message is posted, unlike Windows.
        Dim sCmd As String = lpstrCommand.Trim()
        Dim sVerb As String = sCmd.Split(" "c)(0).ToLowerInvariant()
        Dim sRest As String = sCmd.Substring(sVerb.Length).Trim()
        SyncLock Devices
            If sVerb = "open" Then
                Dim iType As Integer = sRest.IndexOf(" type ", StringComparison.OrdinalIgnoreCase)
                Dim iAlias As Integer = sRest.IndexOf(" alias ", StringComparison.OrdinalIgnoreCase)
                Dim sFile As String = sRest.Substring(0, If(iType > 0, iType, If(iAlias > 0, iAlias, sRest.Length))).Trim(""""c, " "c)
                ' A file must exist, so opening a device with no file, such as "open cdaudio",
                ' fails here, though Windows opens it.
                If Not IO.File.Exists(sFile) Then Return MCIERR_FILE_NOT_FOUND
                Dim sAlias As String = If(iAlias > 0, sRest.Substring(iAlias + 7).Trim().Split(" "c)(0), sFile)
                Devices(sAlias) = New Device With {.File = sFile}
                Return 0
            End If
            Dim aWords As String() = sRest.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If aWords.Length = 0 Then Return MCIERR_UNRECOGNIZED_COMMAND
            If sVerb = "close" AndAlso aWords(0).ToLowerInvariant() = "all" Then
                Devices.Clear()
                Return 0
            End If
            Dim dev As Device = Nothing
            If Not Devices.TryGetValue(aWords(0), dev) Then Return MCIERR_INVALID_DEVICE_NAME
            Dim sArg As String = String.Join(" ", aWords.Skip(1)).ToLowerInvariant()
            Select Case sVerb
                Case "close" : Devices.Remove(aWords(0))
                ' Arguments such as "from", "to", "wait" and "notify" are ignored, and the mode
                ' stays playing because nothing ever reaches its end.
                Case "play", "resume" : dev.Mode = "playing"
                Case "pause" : dev.Mode = "paused"
                Case "stop" : dev.Mode = "stopped"
                Case "seek"
                    If sArg.StartsWith("to ") Then Long.TryParse(sArg.Substring(3), dev.Position)
                    If sArg = "to start" Then dev.Position = 0
                Case "setaudio"
                    If sArg.StartsWith("volume to ") Then Integer.TryParse(sArg.Substring(10), dev.Volume)
                Case "status"
                    Select Case sArg
                        Case "mode" : lpstrReturnString = dev.Mode
                        Case "position" : lpstrReturnString = dev.Position.ToString()
                        Case "volume" : lpstrReturnString = dev.Volume.ToString()
                        ' Unknown status items answer "0" with success, where Windows returns an
                        ' error.
                        Case Else : lpstrReturnString = "0"
                    End Select
                Case "where" : lpstrReturnString = "0 0 0 0"
                Case "set", "put", "window", "setvideo", "speed"
                Case Else : Return MCIERR_UNRECOGNIZED_COMMAND
            End Select
        End SyncLock
        Return 0
    End Function

    Public Function mciGetErrorString(ByVal dwError As Integer, ByRef lpstrBuffer As String, ByVal uLength As Integer) As Integer
        Select Case dwError
            Case MCIERR_FILE_NOT_FOUND : lpstrBuffer = "The specified file cannot be found."
            Case MCIERR_INVALID_DEVICE_NAME : lpstrBuffer = "The specified device is not open or is not recognized by MCI."
            Case Else : lpstrBuffer = "The driver cannot recognize the specified command."
        End Select
        Return 1
    End Function

    ''' <summary>Paths here have no short form: the long path is returned; "" for a missing file.</summary>
    Public Function GetShortPathName(ByVal lpszLongPath As String, ByRef lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
        If Not IO.File.Exists(lpszLongPath) Then Return 0
        lpszShortPath = lpszLongPath
        Return lpszLongPath.Length
    End Function
End Module
