' Counts calls to CalculateFrameRate in one-second windows whose state is shared by the whole
' process, and reports the count from the last completed window, so it should be called exactly
' once per rendered frame.
Imports System.Windows.Forms
Imports Microsoft.DirectX

''' -----------------------------------------------------------------------------
''' Project	 : ANSI_Editor
''' Class	 : FrameRate
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Returns the Current FPS
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class FrameRate
    Private Shared lastTick As Integer
    Private Shared lastFrameRate As Integer
    Private Shared frameCount As Integer

    Public Shared Function CalculateFrameRate() As Integer
        ' The call that closes a window counts as the first of the next, so 60 calls in a window
        ' are reported by the next call after it ends; lastTick starts at 0, so the first call
        ' usually returns 0.
        If System.Environment.TickCount - lastTick >= 1000 Then
            lastFrameRate = frameCount
            frameCount = 0
            lastTick = Environment.TickCount
        End If

        frameCount += 1
        Return lastFrameRate
    End Function 'CalculateFrameRate
End Class
