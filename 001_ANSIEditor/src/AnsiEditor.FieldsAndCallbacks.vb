Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' The main window's fields and handlers that its other parts use.
''' </summary>
Partial Public Class AnsiEditor
    Inherits KeyboardAndMouseV3

    Private frmSplash As SplashForm
    Private oCharSetViewer As SystemFontsManager.CharSelector
    Private bCharSetChanged As Boolean = False
    ''' <summary>Set when the user cancels closing a file with unsaved changes.</summary>
    Friend bAbortClosing As Boolean = False
    ''' <summary>Guards the Ctrl shortcuts of KeyProcessing against running twice at once.</summary>
    Private isExecuting As Boolean = False
    Private FontsIndexDBLocation As String = ""
    Private ReadOnly HiResTimer As New HighResTimer
    ''' <summary>
    ''' The help file beside the program.
    ''' </summary>
    Private ReadOnly HelpFile As String = IO.Path.Combine(GlobalSupport.GlobalSupport_General.App_Path, "AnsiTextEditor.chm")

    ''' <summary>
    ''' Columns the Tab key moves the cursor: the tab stop of the page.
    ''' </summary>
    Private ReadOnly Property SelTabStop As Integer
        Get
            Return CType(ActiveCanvas, Page).SelTabStop
        End Get
    End Property

    ''' <summary>
    ''' The tab strip selected another tab.
    ''' </summary>
    Private Sub TS_SelectedTabChanged(sender As Object, t As Tab)
        SelectedTabChanged(sender, t)
    End Sub

    Private Sub mruItem_Clicked(strFullPath As String)
        OpenFile(strFullPath)
    End Sub

    ''' <summary>
    ''' A recent ANSI font (its ID) becomes the font typing draws with.
    ''' </summary>
    Private Sub mruFntsItem_Clicked(sID As String)
        Dim fnt As New Fonts.ATEFont
        If Not fnt.ReadFontFile(IO.Path.Combine(oSettings.FontsCollectionPath, "ATE" & sID & ".ATEF")) Then
            SendFadeMessage("ANSI/ASCII Font " & sID & " not found.", True)
            Exit Sub
        End If
        DrawFont = fnt
        bFontDrawMode = True
        toolsmnuUsedFont.Enabled = True
        toolmnuStandardFont.Checked = False
        toolsmnuUsedFont.Text = DrawFont.Name
        toolsmnuUsedFont.Checked = True
        SendFadeMessage("ANSI/ASCII Font: " & DrawFont.Name & " Selected.", False)
    End Sub

    Private Sub MainProgressBarStart_Exec(total As Integer)
        MainMenuProgressBar.Maximum = total
        MainMenuProgressBar.Value = 0
        MainMenuProgressBar.Overflow = ToolStripItemOverflow.Never
        MainMenuProgressBar.Visible = True
        MainMenuProgressCancel.Overflow = ToolStripItemOverflow.Never
        MainMenuProgressCancel.Visible = True
        toolmnuMain.Refresh()
    End Sub

    Private Sub MainProgressBarUpdate_Exec(curr As Integer)
        MainMenuProgressBar.Value = Math.Min(curr, MainMenuProgressBar.Maximum)
    End Sub

    Private Sub MainProgressBarFinish_Exec()
        ResetMainProgres()
    End Sub

    Private Sub EnqueMessage_Exec(msg As String, isError As Boolean)
        oFade.EnqueMessage(msg, isError)
    End Sub

End Class

''' <summary>
''' A high-resolution stopwatch of the main window.
''' </summary>
Public Class HighResTimer
    Private ReadOnly _Watch As New Stopwatch
    Public Sub StartTimer()
        _Watch.Restart()
    End Sub
    Public Sub StopTimer()
        _Watch.Stop()
    End Sub
End Class
