''' <summary>
''' Downloads a URL asynchronously while the calling thread waits, then passes the collected bytes
''' to a caller-supplied delegate on a given synchronizing target. Main starts BeginGetResponse with
''' a WebRequestState that carries the file type and extension, registers a timeout that aborts the
''' request, and blocks on the shared allDone event. RespCallback takes the response and starts a
''' chain of 1024-byte reads. Each ReadCallBack appends its chunk to Bytes and requestData and
''' starts the next read; at end of stream it BeginInvokes CallBack on Target with the state and
''' then sets allDone. allDone, reqState and reqResult are shared by every call.
''' </summary>
Public Class HttpWebRequest_BeginGetResponse
    ''' <summary>
    ''' Main resets this event before each request, and a callback sets it at end of stream or on a
    ''' caught error, which releases Main's wait.
    ''' </summary>
    Public Shared allDone As New Threading.ManualResetEvent(False)
    ''' <summary>
    ''' When this is set, Main aborts that earlier request through reqResult before starting a new
    ''' one.
    ''' </summary>
    Public Shared reqState As WebRequestState = Nothing
    Public Shared reqResult As IAsyncResult = Nothing
    Private BUFFER_SIZE As Integer = 1024
    Private DefaultTimeout As Integer = 2 * 60 * 1000 ' 2 minutes timeout

    ' Abort the request if the timer fires.
    Private Shared Sub TimeoutCallback(ByVal state As Object, ByVal timedOut As Boolean)
        ' Runs on a pool thread once the 2-minute wait on the response handle expires; the abort
        ' makes the pending EndGetResponse throw, and RespCallback's WebException handler then
        ' sets allDone.
        If timedOut Then
            Dim request As Net.HttpWebRequest = state
            If request IsNot Nothing Then
                request.Abort()
            End If
        End If
    End Sub 'TimeoutCallback
    Public Shared Sub Main(ByVal URL As String, ByVal nType As eFileTypes, ByVal sExt As String,
                           ByVal CallBack As [Delegate], ByVal target As System.ComponentModel.ISynchronizeInvoke,
                            frmupddel As [Delegate])

        ' Errors from aborting an earlier request are ignored so that a new download can still
        ' start.
        Try
            If reqState IsNot Nothing Then
                reqState.Abort(reqResult)
            End If
        Catch ex As Exception

        End Try

        Try

            Dim request As Net.HttpWebRequest = Net.WebRequest.Create(URL)

            ' The file type and extension travel with the state as an object array.
            Dim state As WebRequestState = New WebRequestState(request, New Object() {nType, sExt})
            state.delUpdate = frmupddel
            state.CallBack = CallBack
            state.Target = target
            state.URL = URL
            state.Request = request
            ' This instance exists only to read the instance field DefaultTimeout.
            Dim h As New HttpWebRequest_BeginGetResponse

            ' Mono's HttpWebRequest goes on with the request on the caller's SynchronizationContext,
            ' and the window's thread waits below: the request starts without that context.
            Dim uiContext As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
            Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
            ' The event is reset before BeginGetResponse so that a Set from a fast callback cannot
            ' be cleared afterwards.
            allDone.Reset()
            reqResult = request.BeginGetResponse(New AsyncCallback(AddressOf RespCallback), state)
            Threading.SynchronizationContext.SetSynchronizationContext(uiContext)

            ' The work processing will happen in the callback function.
            Threading.ThreadPool.RegisterWaitForSingleObject(reqResult.AsyncWaitHandle,
                New Threading.WaitOrTimerCallback(AddressOf TimeoutCallback), request, h.DefaultTimeout, True)

            ' Blocks the caller until ReadCallBack reaches the end of the stream or a
            ' WebException or IOException is caught in a callback.
            allDone.WaitOne()

            ' Release the HttpWebResponse resource.
            state.response.Close()
        Catch e As Net.WebException
            ' Failures here are only logged, and the caller's delegate is not invoked.
            Console.WriteLine(vbLf & "Main Exception raised!")
            Console.WriteLine(vbLf & "Message:{0}", e.Message)
            Console.WriteLine(vbLf & "Status:{0}", e.Status)
        Catch e As Exception
            Console.WriteLine(vbLf & "Main Exception raised!")
            Console.WriteLine("Source :{0} ", e.Source)
            Console.WriteLine("Message :{0} ", e.Message)
        End Try

    End Sub

    Private Shared Sub RespCallback(ByVal asynchronousResult As IAsyncResult)
        Try
            ' State of request is asynchronous.
            Dim mystate As WebRequestState = CType(asynchronousResult.AsyncState, WebRequestState)
            Dim myHttpWebRequest As Net.HttpWebRequest = mystate.Request
            mystate.response = myHttpWebRequest.EndGetResponse(asynchronousResult)

            ' Read the response into a Stream object.
            Dim responseStream As IO.Stream = mystate.response.GetResponseStream

            mystate.streamResponse = responseStream

            If Not mystate.response Is Nothing Then
                ' On a gateway-timeout status, the body is fetched again with a synchronous
                ' request and read straight into Bytes.
                If mystate.response.StatusCode = Net.HttpStatusCode.GatewayTimeout Then
                    Console.WriteLine("Timed out. manual request again")

                    Dim tm As Integer = 0

                    ' Request the same URI again synchronously.
                    Dim myRequestStream As Net.WebRequest = Net.WebRequest.Create(mystate.Request.RequestUri)
                    Dim myResponseStream As Net.WebResponse = myRequestStream.GetResponse()
                    Dim myContentStream As IO.Stream = myResponseStream.GetResponseStream()

                    tm = myContentStream.Length

                    If tm > 0 Then
                        myContentStream.Position = 0
                        ReDim CType(asynchronousResult.AsyncState, WebRequestState).Bytes(tm)
                        myContentStream.Read(CType(asynchronousResult.AsyncState, WebRequestState).Bytes, 0, tm)

                        ReadCallBack(asynchronousResult)

                    End If
                End If
            End If

            ' Starts the read chain, and from here ReadCallBack drives the rest of the download.
            Dim asyncRead As IAsyncResult = responseStream.BeginRead(mystate.BufferRead, 0, 1024,
                New AsyncCallback(AddressOf ReadCallBack), mystate)

        Catch e As Net.WebException
            Console.WriteLine(vbLf & "RespCallback Exception raised!")
            Console.WriteLine(vbLf & "Message:{0}", e.Message)
            Console.WriteLine(vbLf & "Status:{0}", e.Status)
            ' Setting allDone here stops Main from waiting forever after a failed response.
            allDone.Set()
        Catch e As IO.IOException
            Console.WriteLine(vbLf & "RespCallback Exception raised!")
            Console.WriteLine(vbLf & "Message:{0}", e.Message)
            allDone.Set()
        End Try

    End Sub

    Private Shared Sub ReadCallBack(ByVal asyncResult As IAsyncResult)
        Try
            Dim myrp As WebRequestState = CType(asyncResult.AsyncState, WebRequestState)
            Dim responseStream As IO.Stream = myrp.streamResponse
            ' EndRead returns 0 only at end of stream, which ends the chain.
            Dim read As Integer = responseStream.EndRead(asyncResult)

            If read > 0 Then

                Dim tm As Integer = read
                Dim arrStart As Integer = 0

                If myrp.Bytes Is Nothing Then
                    ReDim myrp.Bytes(tm - 1)
                    arrStart = 0
                Else
                    arrStart = myrp.Bytes.Length
                    ' Grows Bytes by exactly the chunk size: after a 1024-byte chunk Bytes has
                    ' length 1024, and a following 300-byte chunk gives arrStart 1024 and a length
                    ' of 1324.
                    ReDim Preserve myrp.Bytes(Math.Max(0, arrStart + tm - 1))
                End If

                Array.ConstrainedCopy(myrp.BufferRead, 0, myrp.Bytes, arrStart, tm)

                ' ASCII decoding turns bytes above 127 into '?', so requestData is only a text
                ' view while Bytes keeps the exact data.
                myrp.requestData.Append(System.Text.Encoding.ASCII.GetString(myrp.BufferRead, 0, read))
                Dim asyncRead As IAsyncResult = responseStream.BeginRead(myrp.BufferRead, 0, 1024,
                    New AsyncCallback(AddressOf ReadCallBack), myrp)
                ' Returning here skips the allDone.Set below, so Main keeps waiting while reads
                ' remain.
                Return
            Else
                ' we have read all we need... do something 
                If Not myrp.Target Is Nothing AndAlso Not myrp.CallBack Is Nothing Then
                    Dim args1() As Object = {myrp}
                    ' BeginInvoke queues the callback on the target's thread without waiting for
                    ' it, and the state is its only argument.
                    myrp.Target.BeginInvoke(myrp.CallBack, args1)
                End If
            End If

        Catch e As Net.WebException
            Console.WriteLine(vbLf & "ReadCallBack Exception raised!")
            Console.WriteLine(vbLf & "Message:{0}", e.Message)
            Console.WriteLine(vbLf & "Status:{0}", e.Status)
        Catch e As IO.IOException
            Console.WriteLine(vbLf & "ReadCallBack Exception raised!")
            Console.WriteLine(vbLf & "Message:{0}", e.Message)
        End Try
        ' Reached at end of stream or after a caught error, which releases Main.
        allDone.Set()
    End Sub 'ReadCallBack
End Class
