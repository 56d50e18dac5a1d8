Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' The editor's start: loads the settings, sets the globals and runs the main window. A restart
''' requested by the system font manager (bRestartInvoked) runs the window again.
''' </summary>
Public Module MainModule

    Public oMain As AnsiEditor
    Public oFntMgr As Fonts.FntMgr
    Public bRestartInvoked As Boolean = False
    Public AppFolder As String = GlobalSupport.GlobalSupport_General.App_Path

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Do
            bRestartInvoked = False
            oSettings = New Settings
            oSettings.Load()
            oPaintSettings = New PaintSettings
            oPaintSettings.UpdatePaintSettingsFromProgramSettings(oSettings)
            oMain = New AnsiEditor
            Application.Run(oMain)
            oMain.Dispose()
        Loop While bRestartInvoked
    End Sub

    ''' <summary>
    ''' Tick of the main window's FadeTimer: one fade step of the status message.
    ''' </summary>
    Public Sub FadeTimerTick(sender As Object, e As EventArgs)
        oMain.oFade.Fade()
    End Sub

    ''' <summary>
    ''' Shows the Recent Files menu once it holds entries.
    ''' </summary>
    Public Sub checkMRUItems()
        oMain.toolmnuRecent.Visible = oMain.toolmnuRecent.DropDownItems.Count > 0
    End Sub

    ''' <summary>
    ''' Shows the Recent fonts menu once it holds entries.
    ''' </summary>
    Public Sub checkFntMRUItems()
        oMain.toolmnuRecentFnts.Visible = oMain.toolmnuRecentFnts.DropDownItems.Count > 0
    End Sub

End Module
