' Carries the state of one asynchronous HTTP request: the request, response and stream, a read
' buffer, and the data gathered as raw bytes or ASCII text. Callers read into BufferRead and call
' UpdateBytes or UpdateString to accumulate it. They raise FrameUpdate to hand a bitmap to
' listeners, and call Abort to cancel the request and unregister its wait handle.
Imports System.Text
Imports System.Net

Public Class WebRequestState
    Private BUFFER_SIZE As Integer = 1024
    Public requestData As StringBuilder
    ' Buffer to read bytes from HttpWebResponse
    Public BufferRead() As Byte
    Public Bytes() As Byte = Nothing
    ' Request object
    Public Request As HttpWebRequest
    Public response As HttpWebResponse
    Public streamResponse As IO.Stream
    Public Obj() As Object = Nothing
    Public Event FrameUpdate(ByVal sender As Object, ByVal frame As Bitmap, ByVal TriggerAudioOn As Boolean)
    Public waithw As System.Threading.RegisteredWaitHandle = Nothing
    Public Sub New(ByVal newRequest As HttpWebRequest, ByVal obj() As Object)

        MyBase.New()
        BufferRead = New Byte(BUFFER_SIZE) {}
        requestData = New StringBuilder("")
        streamResponse = Nothing
        Request = newRequest
        Me.Obj = obj

    End Sub
    ''' <summary>
    ''' Appends the whole of BufferRead to Bytes, growing it with ReDim Preserve and copying at the
    ''' old end; the first call sizes Bytes exactly to the buffer.
    ''' </summary>
    Public Sub UpdateBytes()
        If BufferRead.Length > 0 Then
            Dim nBytesRead, nPosition As Integer
            nBytesRead = BufferRead.Length
            nPosition = 0
            If Not Bytes Is Nothing Then
                nPosition = Bytes.Length
                ReDim Preserve Bytes(Math.Max(0, Bytes.Length + nBytesRead - 1))
            Else
                ReDim Bytes(nBytesRead - 1)
                nPosition = 0
            End If
            Array.ConstrainedCopy(BufferRead, 0, Bytes, nPosition, nBytesRead)
        End If
    End Sub
    ''' <summary>
    ''' Decodes the entire buffer as ASCII and appends it to requestData.
    ''' </summary>
    Public Sub UpdateString()
        Dim nBytesRead As Integer = BufferRead.Length
        Me.requestData.Append(Encoding.ASCII.GetString(BufferRead, 0, nBytesRead))
    End Sub
    Public Sub TriggerFrameUpdateEvent(ByVal frame As Bitmap, Optional ByVal TriggerAudioOn As Boolean = False)
        RaiseEvent FrameUpdate(Me, frame, TriggerAudioOn)
    End Sub
    ''' <summary>
    ''' Exceptions from aborting or unregistering are swallowed, so neither step propagates a
    ''' failure.
    ''' </summary>
    Public Sub Abort(ByVal result As IAsyncResult)
        Try
            If Me.Request IsNot Nothing Then Me.Request.Abort()
        Catch ex As Exception
        End Try
        'unregister waithandle
        If Me.waithw IsNot Nothing AndAlso result IsNot Nothing Then
            Try
                Me.waithw.Unregister(result)
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
