Imports System.Runtime.InteropServices
Imports System.Windows.Forms
''' <summary>
''' Every setting here is module-wide, so only one alias is driven at a time. Failures are never
''' thrown. They are stored in mediaErrorCode and mediaErrorInfo until ReturnError reads them or the
''' next successful call clears them.
''' </summary>
Public Module mMediaControl 'Encapsulated Media Control Library
    Public sAlias As String = ""
    Public mediaErrorCode As Long
    Public mediaErrorInfo As String
    ''' <summary>
    ''' Holds the last command actually sent. A command equal to it is skipped unless ignoredupe is
    ''' set. A failure clears it so the same command can be retried.
    ''' </summary>
    Public mediaLastSend As String = ""
    Public mediaSpeedFactor As Long = 1
    Public MediaIsInitialized As Boolean = False

#Region "Windows API declarations"
    Declare Function ShowCursor Lib "user32" (ByVal bShow As Long) As Long

    ' mciSendString, mciGetErrorString and GetShortPathName come from the winmm stand-in
    ' (stubs/Winmm): the Windows multimedia DLL is not to be had here.

#End Region

    Public WithEvents mediaForm As System.Windows.Forms.Form = Nothing

    ''' <summary>
    ''' Delegate instances of mediaSendMCIString. The status getters pass oMCISendStringNoDupe,
    ''' which sets ignoredupe, to mediaForm.Invoke when called off the UI thread.
    ''' </summary>
    Public oMCISendString As New dlgMCISendString(AddressOf mediaSendMCIString)
    Private oMCISendStringNoDupe As New dlgMCISendString(AddressOf mediaSendMCIStringNoDupe)
    Private Function mediaSendMCIStringNoDupe(ByVal cmd As String, ByVal ret As String, _
                                              ByVal retlen As Integer, ByVal hwndCB As Integer) As Object
        Return mediaSendMCIString(cmd, ret, retlen, hwndCB, True)
    End Function
    Public Function mediaSendMCIString(ByVal cmd As String, _
                                         ByVal ret As String, _
                                         ByVal retlen As Integer, _
                                         ByVal hwndCB As Integer, _
                                         Optional ByVal ignoredupe As Boolean = False) As Object
        Dim lRetVal As Integer

        ' A repeated command, such as a second "pause", is not resent until a different command
        ' has gone through.
        If mediaLastSend <> cmd Or ignoredupe Then
            mediaLastSend = cmd
            mediaErrorCode = 0
            mediaErrorInfo = Nothing

            lRetVal = mciSendString(cmd, ret, retlen, hwndCB)

            If lRetVal <> 0 Then
                ' GetError must run before mediaLastSend is cleared, because it appends
                ' mediaLastSend to the message.
                GetError(lRetVal)
                mediaLastSend = ""
                Return Nothing
            Else
                ' A nonzero Length counts as True here.
                If ret.Length Then
                    Return ret
                Else
                    Return Nothing
                End If
            End If
        Else
            ' A skipped duplicate hands back ret as passed and leaves the error fields untouched.
            Return ret
        End If

    End Function


    Public Delegate Function dlgMCISendString(ByVal cmd As String, _
                                         ByVal ret As String, ByVal retlen As Integer, ByVal hwndCB As Integer) As Object

    ''' <summary>
    ''' Returns the current alias when called with nothing, or with only spaces. When setting an
    ''' alias, returns "" whether or not it was accepted, so check mediaErrorCode.
    ''' </summary>
    Public Function mediaAlias(Optional ByVal SetAlias As String = "") As String
        'sets or returns media alias
        'error 1002 = invalid character(s) in alias

        SetAlias = Replace(SetAlias, " ", "")

        If SetAlias = "" Then
            Return sAlias
        End If

        Dim i, NewLen As Integer

        For NewLen = 1 To Len(SetAlias)
            i = Asc(Mid(SetAlias, NewLen, 1))
            ' And binds tighter than Or, so only 0-9, A-Z and a-z pass. On failure sAlias keeps
            ' its old value.
            If i < &H30 Or i > &H39 And i < &H41 Or _
               i > &H5A And i < &H61 Or _
               i > &H7A Then
                mediaErrorCode = 1002
                mediaErrorInfo = "Invalid character(s) in alias."
                Return ""
            End If
        Next

        sAlias = SetAlias
        mediaErrorCode = 0
        mediaErrorInfo = Nothing
        Return ""

    End Function

    Public Sub mediaOpen(ByVal Filename As String, Optional ByVal ObjectHandle As String = Nothing)
        'opens mediafile
        'aliases file as set
        'error 1003 = file does not exist
        If NoAlias() Then Exit Sub

        Dim Temp As String

        ' 8.3 short paths contain no spaces, so the path cannot split the space-delimited MCI
        ' command.
        Temp = Space(255)
        GetShortPathName(Filename, Temp, 255)
        Temp = Trim(Replace(Temp, vbNullChar, ""))

        ' GetShortPathName fails for a missing file, leaving only padding, which trims to "".
        If Temp = "" Then
            mediaErrorCode = 1003
            mediaErrorInfo = "File does not exist."
            Exit Sub
        End If

        ' Cleared first so a failed open leaves every alias-based command disabled.
        MediaIsInitialized = False
        If ObjectHandle = Nothing Then
            oMCISendString("open " & Temp & " type mpegvideo alias " & sAlias, "", 0, 0)
        Else
            ' ObjectHandle is a window handle as decimal text. It is used both as the parent
            ' window and as the callback window, and CInt throws if it is not numeric.
            oMCISendString("open " & Temp & " type mpegvideo alias " & sAlias & " parent " & ObjectHandle & " style child", "", 0, CInt(ObjectHandle))
        End If

        If mediaErrorCode Then Exit Sub

        ' After this, every position, length and play/seek value in this module is in
        ' milliseconds.
        oMCISendString("set " & sAlias & " time format milliseconds", "", 0, 0)

        If mediaErrorCode Then Exit Sub

        MediaIsInitialized = True
        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaPlay(Optional ByVal FromTime As Integer = -1, Optional ByVal ToTime As Integer = -1)

        'plays current opening mediafile
        'can specify starting position in milliseconds
        'can specify stopping position in milliseconds

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        ' -1 means "not given" for either bound.
        If FromTime = -1 And ToTime = -1 Then
            'plays without seeking
            oMCISendString("play " & sAlias, "", 0, 0)
        ElseIf FromTime = -1 And ToTime <> -1 Then
            'plays to time specified
            oMCISendString("play " & sAlias & " to " & CStr(ToTime), "", 0, 0)
        ElseIf FromTime <> -1 And ToTime = -1 Then
            'plays from time to end of file
            oMCISendString("play " & sAlias & " from " & CStr(FromTime), "", 0, 0)
        Else
            'plays from time to time
            oMCISendString("play " & sAlias & " from " & CStr(FromTime) & " to " & CStr(ToTime), "", 0, 0)
        End If

        ' Same pattern throughout: after a failure the error set by GetError is kept, and after
        ' success any stale error is cleared.
        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaPause()
        'pauses current playing mediafile

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        oMCISendString("pause " & sAlias, "", 0, 0)

        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaResume()
        'resumes current paused mediafile

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        oMCISendString("resume " & sAlias, "", 0, 0)

        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaStop()
        'stops current playing mediafile

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        oMCISendString("stop " & sAlias, "", 0, 0)
        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaClose()
        'closes current mediafile

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        oMCISendString("close " & sAlias, "", 0, 0)
        ' Cleared even if the close command failed.
        MediaIsInitialized = False
        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    ''' <summary>
    ''' Needs no alias, and closes every MCI device opened by this process.
    ''' </summary>
    Public Sub mediaCloseAll()
        'closes all open media

        oMCISendString("close all", "", 0, 0)
        MediaIsInitialized = False
        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaRewind()
        'rewinds current open mediafile

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaFastForward()
        'fast-forwards current open mediafile

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaResetSpeedFactor()
        'resets speed factor to default (no change)
        mediaSetSpeedFactor(1)
    End Sub

    Public Sub mediaIncrementSpeedFactor()
        'increments speed factor by one
        'wraps around to zero after a factor of 10
        mediaSetSpeedFactor(IIf(mediaSpeedFactor = 10, 0, mediaSpeedFactor + 1))
    End Sub

    Public Sub mediaSetSpeedFactor(ByVal fact As Integer)
        'change playback speed with speed factor

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        ' Stored before sending, so after a failed send the stored factor no longer matches the
        ' device.
        mediaSpeedFactor = fact
        ' MCI speed is in thousandths of normal rate, e.g. factor 2 sends "speed 2000".
        oMCISendString("Set " & sAlias & " speed " & (mediaSpeedFactor * 1000).ToString, "", 0, 0)
        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaSetPosition(ByVal lPosition As Long)
        'seek to position on current open mediafile

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        oMCISendString("seek " & sAlias & " to " & CStr(lPosition), "", 0, 0)
        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Sub mediaSetVolume(ByVal lVolume As Long)
        'sets the volume of playback for current open mediafile (0 - 1000)

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        ' Not clamped; values outside 0-1000 go to MCI as given.
        oMCISendString("setaudio " & sAlias & " volume to " & CStr(lVolume), "", 0, 0)
        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    ''' <summary>
    ''' Only meaningful when mediaOpen received a parent window handle.
    ''' </summary>
    Public Sub mediaSetDimentions(ByVal lX As Long, ByVal lY As Long, ByVal lWidth As Long, ByVal lHeight As Long)
        'sets the dimentions of playback
        'for use with an inbound object (must pass the object handle to mediaOpen)

        If NoAlias() Or Not MediaIsInitialized Then Exit Sub

        oMCISendString("put " & sAlias & " window at " & CStr(lX) & " " & CStr(lY) & " " & _
                       CStr(lWidth) & " " & CStr(lHeight), "", 0, 0)
        If mediaErrorCode Then Exit Sub

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Sub

    Public Function mediaGetLength() As Long
        'returns the length of current open mediafile in milliseconds

        If NoAlias() Or Not MediaIsInitialized Then Exit Function

        Dim sRet As String

        sRet = Space(128)
        ' mediaForm must be assigned before any getter is called.
        If mediaForm.InvokeRequired Then
            sRet = mediaForm.Invoke(oMCISendStringNoDupe, "status " & sAlias & " length", sRet, 128, 0)
        Else
            ' ignoredupe is True so repeated polling always queries MCI.
            sRet = mediaSendMCIString("status " & sAlias & " length", sRet, 128, 0, True) 'ignore dupe cmds
        End If
        If mediaErrorCode Then Exit Function

        ' Val reads only the leading number, e.g. "93500" gives 93500 and non-numeric text gives
        ' 0. With no media or after an error the function returns 0.
        Return CLng(Val(Trim(Replace(sRet, vbNullChar, ""))))

    End Function

    Public Function mediaGetPosition() As Long
        'returns the position of currently playing media in milliseconds

        If NoAlias() Or Not MediaIsInitialized Then Exit Function

        Dim sRet As String

        sRet = Space(128)
        If mediaForm.InvokeRequired Then
            sRet = mediaForm.Invoke(oMCISendStringNoDupe, "status " & sAlias & " position", sRet, 128, 0)
        Else
            sRet = mediaSendMCIString("status " & sAlias & " position", sRet, 128, 0, True) 'ignore dupe cmds
        End If
        If mediaErrorCode Then Exit Function

        Return CLng(Val(Trim(Replace(sRet, vbNullChar, ""))))

    End Function

    Public Function mediaGetVolume() As Long
        'returns the volume of currently playing media (0 - 1000)

        If NoAlias() Or Not MediaIsInitialized Then Exit Function

        Dim sRet As String

        sRet = Space(128)
        If mediaForm.InvokeRequired Then
            sRet = mediaForm.Invoke(oMCISendStringNoDupe, "status " & sAlias & " volume", sRet, 128, 0)
        Else
            sRet = mediaSendMCIString("status " & sAlias & " volume", sRet, 128, 0, True) 'ignore dupe cmds
        End If
        If mediaErrorCode Then Exit Function

        Return CLng(Val(Trim(Replace(sRet, vbNullChar, ""))))

    End Function

    Public Function mediaGetStatus() As String
        'returns the status of current mediafile

        If NoAlias() Or Not MediaIsInitialized Then Return ""

        Dim sRet As String

        sRet = Space(128)
        If mediaForm.InvokeRequired Then
            sRet = mediaForm.Invoke(oMCISendStringNoDupe, "status " & sAlias & " mode", sRet, 128, 0)
        Else
            sRet = mediaSendMCIString("status " & sAlias & " mode", sRet, 128, 0, True) 'ignore dupe cmds
        End If
        If mediaErrorCode Then Exit Function

        Return Trim(Replace(sRet, vbNullChar, "")) 'strip nulls and spaces

    End Function

    Public Function mediaGetFrameRate() As Double
        'returns the framerate of currently playing media
        If NoAlias() Or Not MediaIsInitialized Then Exit Function

        Dim sRet As String

        sRet = Space(128)
        If mediaForm.InvokeRequired Then
            sRet = mediaForm.Invoke(oMCISendStringNoDupe, "status " & sAlias & " frame rate", sRet, 128, 0)
        Else
            sRet = mediaSendMCIString("status " & sAlias & " frame rate", sRet, 128, 0, True) 'ignore dupe cmds
        End If
        If mediaErrorCode Then Exit Function

        Return CDbl(Val(Trim(Replace(sRet, vbNullChar, ""))))

    End Function

    Public Function mediaGetFramesDropped() As Long
        'returns the number of frames dropped of currently playing media

        If NoAlias() Or Not MediaIsInitialized Then Exit Function

        Dim sRet As String

        sRet = Space(128)
        If mediaForm.InvokeRequired Then
            sRet = mediaForm.Invoke(oMCISendStringNoDupe, "status " & sAlias & " frames skipped", sRet, 128, 0)
        Else
            sRet = mediaSendMCIString("status " & sAlias & " frames skipped", sRet, 128, 0, True) 'ignore dupe cmds
        End If
        If mediaErrorCode Then Exit Function

        Return CLng(Val(Trim(Replace(sRet, vbNullChar, ""))))

    End Function

    Public Function mediaGetDimentions() As Rectangle
        'returns the dimentions of currently playing media

        If NoAlias() Or Not MediaIsInitialized Then Exit Function

        Dim sRet As String, sDim() As String

        sRet = Space(128)
        If mediaForm.InvokeRequired Then
            sRet = mediaForm.Invoke(oMCISendStringNoDupe, "where " & sAlias & " window", sRet, 128, 0)
        Else
            sRet = mediaSendMCIString("where " & sAlias & " window", sRet, 128, 0, True) 'ignore dupe cmds
        End If
        If mediaErrorCode Then Exit Function

        ' The reply has the form "x y width height", e.g. "0 0 320 240". Only the first four
        ' fields are used.
        sDim = Split(sRet)
        mediaGetDimentions.X = CInt(sDim(0))
        mediaGetDimentions.Y = CInt(sDim(1))
        mediaGetDimentions.Width = CInt(sDim(2))
        mediaGetDimentions.Height = CInt(sDim(3))

        mediaErrorCode = 0
        mediaErrorInfo = Nothing

    End Function

    Private Function NoAlias() As Boolean
        If sAlias = "" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Read-once: reading the error clears it.
    ''' </summary>
    Public Function ReturnError() As String
        'returns string containing error info, if any

        ReturnError = Nothing
        If mediaErrorCode Then
            ReturnError = "Error " & mediaErrorCode & " - " & mediaErrorInfo
            mediaErrorCode = 0 'reset
            mediaErrorInfo = Nothing
        End If

    End Function

    Private Sub GetError(ByVal ErrorCode As Long)
        'sets media error variables with returned info

        mediaErrorCode = ErrorCode
        mediaErrorInfo = Space(128)
        mciGetErrorString(mediaErrorCode, mediaErrorInfo, Len(mediaErrorInfo))
        mediaErrorInfo = Trim(Replace(mediaErrorInfo, vbNullChar, ""))
        If mediaErrorInfo = "" Then
            mediaErrorInfo = "No error information is available."
        End If
        ' mediaLastSend still holds the failing command at this point.
        mediaErrorInfo = mediaErrorInfo & ", last cmd: " & mediaLastSend

    End Sub

End Module
