' Carries the state of one asynchronous HTTP request: the request and response, a read buffer, the
' bytes and ASCII text built up from it, and a registered wait handle. UpdateBytes and
' UpdateString append the current contents of BufferRead. TriggerFrameUpdateEvent hands a frame to
' the optional delegate and to FrameUpdate handlers, and Abort cancels the request.
Imports System.Collections.Concurrent
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.ComponentModel

Public Class WebRequestState

    Dim BUFFER_SIZE As Integer = 1024
    Public requestData As StringBuilder
    Public BufferRead() As Byte
    Public Bytes() As Byte = Nothing
    Public Request As HttpWebRequest
    Public response As HttpWebResponse
    Public streamResponse As IO.Stream = Nothing
    Public Obj() As [Object] = Nothing
    Public waithw As RegisteredWaitHandle = Nothing
    Public Delegate Sub delFrameUpdate(ByVal sender As Object, ByVal frame As Object, ByVal TriggerAudioOn As Boolean)
    Public delUpdate As delFrameUpdate = Nothing
    Public Event FrameUpdate(ByVal sender As Object, ByVal frame As Object, ByVal TriggerAudioOn As Boolean)
    ' Save A Type Of Worker To Copy Context For Event CallBack
    Public CallBack As [Delegate]
    Public Target As ISynchronizeInvoke
    Public URL As String = ""

    Public Sub New(ByVal newRequest As HttpWebRequest, ByVal obj() As [Object])
        ' VB array bounds are inclusive, so the buffer holds BUFFER_SIZE + 1 = 1025 bytes.
        Me.BufferRead = New Byte(BUFFER_SIZE) {}
        requestData = New StringBuilder("")
        Request = newRequest
        Me.Obj = obj

    End Sub
    Public Sub UpdateBytes()
        If BufferRead.Length > 0 Then
            Dim newinfo As Integer = BufferRead.Length
            Dim StartByte As Integer = 0
            If Not IsNothing(Bytes) Then
                StartByte = Bytes.Length
                ' Appends the whole buffer: with 1025 bytes already stored, Bytes grows to 2050
                ' and the copy starts at index 1025.
                ReDim Preserve Bytes(Math.Max(0, Bytes.Length + newinfo - 1))
            Else
                ReDim Bytes(newinfo - 1)
                StartByte = 0
            End If

            Array.ConstrainedCopy(BufferRead, 0, Bytes, StartByte, newinfo)
        End If
    End Sub
    Public Sub UpdateString()
        Dim newinfo As Integer = BufferRead.Length
        ' ASCII decoding turns any byte above 127 into '?'.
        requestData.Append(Encoding.ASCII.GetString(BufferRead, 0, newinfo))
    End Sub

    Public Sub TriggerFrameUpdateEvent(ByVal frame As Object, Optional ByVal TriggerAudioOn As Boolean = False)
        If Not delUpdate Is Nothing Then
            ' The delegate and the event handlers both run synchronously on the calling thread,
            ' the delegate first.
            delUpdate.Invoke(Me, frame, TriggerAudioOn)
        End If
        RaiseEvent FrameUpdate(Me, frame, TriggerAudioOn)
    End Sub
    Public Sub Abort(ByVal result As IAsyncResult)
        Try
            If Not Request Is Nothing Then
                Request.Abort()
            End If
        Catch ex As Exception

        End Try
        If Not waithw Is Nothing Then
            ' The wait handle is unregistered only when a result is passed; Unregister(Nothing)
            ' signals no wait handle on completion.
            If Not result Is Nothing Then
                Try
                    waithw.Unregister(Nothing)
                Catch ex As Exception

                End Try
            End If
        End If

    End Sub

End Class
