' Adds up wall-clock milliseconds per named method in shared state. Start clears everything and
' starts the shared stopwatch. RecordStart and RecordEnd then charge the time since the last
' switch to the method that was running, and a stack lets an interrupted method resume. Time with
' no method running goes to "Idle Time", and Report lists the totals.
Imports System.Collections.Concurrent
Public Class TimeMeassure
    Public Shared sw As New Stopwatch
    Public Shared dic As New ConcurrentDictionary(Of String, Long)
    Public Shared sta As New Stack(Of String)
    Private Shared CurrMethod As String = ""
    Private Shared isRunning As Boolean = False
    Private Shared IdleTime As Long = 0
    Public Shared Sub RecordStart(ByVal method As String)
        ' While not running, RecordStart and RecordEnd are ignored; Stop only clears this flag and
        ' leaves the stopwatch running.
        If isRunning Then
            sta.Push(CurrMethod)
            ' Re-entering the same method keeps the stopwatch running, so the nested call's time
            ' is charged together at the next RecordEnd.
            If Not CurrMethod = "" And Not CurrMethod = method Then
                sw.Stop()
                UpdateDict(CurrMethod, sw.ElapsedMilliseconds)
                sw.Reset()
                CurrMethod = ""
            ElseIf CurrMethod = "" Then
                UpdateDict("Idle Time", sw.ElapsedMilliseconds)
                sw.Reset()
            End If
            CurrMethod = method
            sw.Start()
        End If

    End Sub
    Private Shared Sub UpdateDict(ByVal M As String, ByVal s As Long)
        ' Adds s to the existing total, or creates the key with s on first use.
        dic.AddOrUpdate(M, s, Function(key, oldvalue) oldvalue + s)
    End Sub
    Public Shared Sub RecordEnd(ByVal methods As String)
        If isRunning Then
            sw.Stop()
            ' The name passed here receives the time, whether or not it matches the current
            ' method.
            UpdateDict(methods, sw.ElapsedMilliseconds)
            sw.Reset()
            CurrMethod = ""
            If sta.Count > 0 Then
                CurrMethod = sta.Pop
            End If
            sw.Start()

        End If


    End Sub
    Public Shared Sub Reset()
        isRunning = False
        CurrMethod = ""
        sw.Stop()
        sw.Reset()
        sta.Clear()
        dic.Clear()
        IdleTime = 0

    End Sub

    Public Shared Sub [Stop]()
        isRunning = False
    End Sub

    Public Shared Sub Start()
        Reset()
        isRunning = True
        sw.Start()
    End Sub
    Public Shared Function Report() As String
        Dim times As String = ""
        If dic.Count > 0 Then
            Dim anArray As String() = dic.Keys.ToArray
            Dim longs As Long() = dic.Values.ToArray


            ' Sorting two arrays moves each total with its key. The reversal gives descending name
            ' order, such as Load, Idle Time, Draw, not an order by time.
            Array.Sort(anArray, longs)
            Array.Reverse(anArray)
            Array.Reverse(longs)

            For i As Integer = 0 To anArray.Length - 1
                times &= anArray(i) & vbTab & longs(i) & vbTab & MSToString(longs(i)) & vbNewLine
            Next
        End If


        Return times


    End Function
    Public Shared Function MSToString(ByVal lTime As Long) As String
        ' One millisecond is 10,000 ticks, so 3723004 ms prints as 01:02:03.004; Hours drops whole
        ' days, so 25 hours print as 01.
        Dim ts As New TimeSpan(lTime * 10000)
        Return String.Format("{0}:{1}:{2}.{3}", _
                             Right("0" & ts.Hours, 2), _
                             Right("0" & ts.Minutes, 2), _
                             Right("0" & ts.Seconds, 2), _
                             Right("00" & ts.Milliseconds, 3))
    End Function


End Class
