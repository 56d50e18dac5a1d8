Partial Class SplashForm

    ''' <summary>
    ''' Started after the last animation frame: the splash stays a moment, then closes.
    ''' </summary>
    Private WithEvents SplashTimer As New Timer With {.Interval = 1500}

    Private Sub SplashTimer_Tick(sender As Object, e As EventArgs) Handles SplashTimer.Tick
        SplashTimer.Stop()
        Close()
    End Sub

End Class
