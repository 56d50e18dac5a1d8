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
            Application.Run(StartEditor())
            oMain.Dispose()
        Loop While bRestartInvoked
    End Sub

    ''' <summary>
    ''' Loads the settings, sets the globals and creates the main window, which opens with a
    ''' blank document.
    ''' </summary>
    Public Function StartEditor() As AnsiEditor
        oSettings = New Settings
        oSettings.Load()
        ' The code-page fonts and their index ship in the program's CodePageFonts folder, used
        ' unless the setting names another folder that holds an index. The fonts collection keeps
        ' its own index (ATE-FontIndex.sdf); where none exists yet, the collection is the
        ' program's ANSIFonts folder with the empty index shipped there.
        If Not IO.File.Exists(IO.Path.Combine(oSettings.CodePageFontsLocation, "CodePageFontsIndex.sdf")) Then oSettings.CodePageFontsLocation = IO.Path.Combine(AppFolder, "CodePageFonts")
        If Not IO.File.Exists(IO.Path.Combine(oSettings.FontsCollectionPath, "ATE-FontIndex.sdf")) Then oSettings.FontsCollectionPath = IO.Path.Combine(AppFolder, "ANSIFonts")
        My.MySettings.Default("ATE_CodePageFontsIndexConnectionString") = "Data Source=" & IO.Path.Combine(oSettings.CodePageFontsLocation, "CodePageFontsIndex.sdf")
        My.MySettings.Default("ATE_FontIndexConnectionString") = "Data Source=" & IO.Path.Combine(oSettings.FontsCollectionPath, "ATE-FontIndex.sdf")
        oPaintSettings = New PaintSettings
        oPaintSettings.UpdatePaintSettingsFromProgramSettings(oSettings)
        oMain = New AnsiEditor
        ' The window opens with a blank document, its recent lists shown when they hold entries.
        AddHandler oMain.Load, Sub(sender, e)
                                   oMain.AddNewAnsiFile()
                                   checkMRUItems()
                                   checkFntMRUItems()
                               End Sub
        Return oMain
    End Function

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
