Imports ANSI_Editor.FileTypeANS
Imports DratanexModules

Partial Public Class AnsiEditor
    Inherits KeyboardAndMouseV3

    ''' <summary>
    ''' Exports the active canvas to a file. ANSI animations are exported as video or animated GIF.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ExecExport(ByVal sExportFile As String, Optional ByVal typ As eExportTypes = eExportTypes.Picture)

        ' Pictures, HTML and text export synchronously on the UI thread; only animated GIF and
        ' video go to a worker thread, with progress and cancel in the status bar.
        If typ <> eExportTypes.AnimatedGif AndAlso typ <> eExportTypes.Video Then
            Dim sResult(2) As String

            Application.UseWaitCursor = True
            ' DoEvents runs only when GetInputState reports pending mouse or keyboard input,
            ' before the blocking export starts.
            If GetInputState() Then
                Application.DoEvents()
            End If

            sResult = FileProcessing.ExportFile(ActiveCanvas, sExportFile, 0, True, typ)
            Application.UseWaitCursor = False

            ' On result code "-4" nothing is stored or reported; otherwise sResult(1) is the
            ' exported path, whose folder becomes the default export folder.
            If sResult(0) <> "-4" Then
                'save the Default Export Directory into the Settings and Save Settings
                GlobalSupport.GlobalSupport_Variables.oSettings.DefaultExportDirectory = System.IO.Path.GetDirectoryName(sResult(1))
                GlobalSupport.GlobalSupport_Variables.oSettings.Save()
                SendFadeMessage("Exported to " & sResult(1))
            End If
        Else
            'Try to export the ANSI as Video. AVI or WMV to Export File Path
            Dim bExportPerformed As Boolean = False

            ' The animation is re-read from ActiveCanvas.FileName, not taken from the canvas in
            ' memory, so the canvas needs a file name that exists on disk; changes not yet saved
            ' are not part of the export.
            If ActiveCanvas.FileName <> "" Then
                If IO.File.Exists(ActiveCanvas.FileName) Then

                    If IsAnsiAni(ActiveCanvas.FileName) Then

                        MainMenuProgressBar.ToolTipText = "Creating Video Export of ANSI Animation at: " & sExportFile
                        MainMenuProgressCancel.ToolTipText = "Click to Cancel Video Creation Process."

                        If IO.File.Exists(sExportFile) Then
                            IO.File.Delete(sExportFile)
                        End If

                        ' Stopped and written to the console in VideoPage_LoadFinished.
                        TimeMeassure.Start()

                        Dim tJob As New Threading.Thread(AddressOf VideoExport)
                        ' A background thread does not keep the process alive, so closing the
                        ' editor ends an export in progress.
                        tJob.IsBackground = True
                        tJob.Priority = Threading.ThreadPriority.AboveNormal
                        tJob.Start(New String() {CInt(typ), sExportFile})

                    Else
                        SendFadeMessage("ANSI is No Animation. Video Export Invalid!", True)
                    End If

                Else
                    SendFadeMessage("Video Export Options are not valid for the current Ansi Type!", True)
                End If
            Else
                SendFadeMessage("Video Export Options are not valid for the current Ansi Type!", True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by ExecExport. param is the string array passed there:
    ''' index 0 holds the export type as a number in text, index 1 the target path.
    ''' </summary>
    Private Sub VideoExport(ByVal param As Object)

        oAns = New FileTypeANS
        oAns.BPS = 56400

        Select Case CInt(param(0))
            Case eExportTypes.AnimatedGif
                oAns.CreateANIGif = True

            Case eExportTypes.Video
                oAns.CreateAVI = True
            Case Else

        End Select

        oAns.RunsInBackground = True

        oAns.AVIFileName = CStr(param(1))
        ' The folder name is the random name without its extension, under the user's temp path;
        ' the folder is not created here.
        oAns.TempVideoFolder = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName()))
        ' Frames are rendered on a separate 80 by 25 page, not on the active canvas; font and
        ' palette are copied so the output matches the editor.
        oVideoPage = New LightCanvas(80, 25)
        oVideoPage.CustomFont = ActiveCanvas.CustomFont
        oVideoPage.CustomPal = ActiveCanvas.CustomPal
        ' Set before Load so the first ProgressChanged only starts the progress bar with a maximum
        ' of 100; later events update it.
        bVideoProcessingStarted = True

        Try
            oAns.Load(oVideoPage, ActiveCanvas.FileName)
        Catch ex As Exception
            ' On a load failure the handler is called directly so the progress bar and timer are
            ' stopped and oVideoPage and oAns disposed.
            bVideoProcessingStarted = False
            EnqueMessage("Video Export failed: " & ex.Message, True)
            VideoPage_LoadFinished(Nothing, EventArgs.Empty)
        End Try

    End Sub

    Private Sub VideoPage_ProgressUpdate(ByVal Sender As Object, ByVal progress As Integer) Handles oAns.ProgressChanged
        If bVideoProcessingStarted Then
            bVideoProcessingStarted = False
            MainProgressBarStart(100)
        Else
            MainProgressBarUpdate(progress)
        End If

        ' Cancellation is only polled here, so a click on the cancel button takes effect at the
        ' next progress report, not at once.
        If bCancelZip AndAlso oAns IsNot Nothing Then
            oAns.CancelAnimation()
        End If
    End Sub

    Private Sub VideoPage_LoadFinished(ByVal sender As Object, ByVal e As System.EventArgs) Handles oAns.LoadFinished
        ' The progress bar is finished before the checks below, so it is reset also when no video
        ' was created.
        Proxy_MainProgressBarFinish()

        ' Only success is reported here; any other outcome ends with just the progress bar
        ' finishing.
        If oAns.AVICreatedSuccessfully Then
            EnqueMessage(oAns.AVIFileName & " generated successfully", False)
        End If

        TimeMeassure.Stop()

        Console.WriteLine(TimeMeassure.Report)

        ' Dispose errors are swallowed so that oAns is still disposed after oVideoPage fails to
        ' dispose.
        If oVideoPage IsNot Nothing Then
            Try
                oVideoPage.Dispose()
                oVideoPage = Nothing
            Catch ex As Exception

            End Try
        End If

        If oAns IsNot Nothing Then
            Try
                oAns.Dispose()
                oAns = Nothing
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' "New", the default, opens an empty tab; any other sFile is also used as the Window menu
    ''' caption.
    ''' </summary>
    Public Sub AddNewAnsiFile(Optional ByVal sFile As String = "New", Optional ByVal bImport As Boolean = False)
        Dim strTabId As String = TPS.AddTab(sFile, My.Resources.ATEIcon)
        Dim tTab As Tab = TS.TabById(strTabId)
        ' The new tab is selected first because ActiveCanvas below, for drag-and-drop and loading,
        ' must be its canvas.
        SelectedTabChanged(TS, tTab, False)
        ActiveCanvas.AllowDrop = True
        AddHandler ActiveCanvas.DragDrop, AddressOf Me_DragDrop
        AddHandler ActiveCanvas.DragEnter, AddressOf Me_DragEnter
        TS.SelectedTab = tTab
        SelectedCanvasInit(tTab.TabStripPage.Canvas, False, False)

        ' The menu item's Tag holds the tab ID; FindWindowMenuItemID and CheckMnuListitem match on
        ' it.
        Dim mnuItm As ToolStripMenuItem = CType(oMain.toolmnu_h_Window.DropDownItems.Add(sFile), ToolStripMenuItem)
        mnuItm.Tag = strTabId
        AddHandler mnuItm.Click, AddressOf ItemClickHandler

        If GetInputState() Then
            Application.DoEvents()
        End If

        If sFile <> "New" And IO.File.Exists(sFile) Then

            ' PNG files are always converted from pixels, even when opened rather than imported;
            ' bImport picks TransformPhotoToAnsi, otherwise ConvertBitmapToAnsi.
            If IO.Path.GetExtension(sFile).ToUpper = ".PNG" Or bImport Then
                Application.UseWaitCursor = True

                Dim tPhoto As System.Drawing.Bitmap = CType(System.Drawing.Image.FromFile(sFile), System.Drawing.Bitmap)
                If GetInputState() Then
                    Application.DoEvents()
                End If

                tTab.TabStripPage.Canvas.SuspendControlLayout()
                ' Undo trapping is off while the converted page is written, and PageSaved runs
                ' before trapping is turned back on, so the conversion is not recorded as an undo
                ' step.
                tTab.TabStripPage.Canvas.Scr.trapUndo = False
                If bImport Then
                    TransformPhotoToAnsi(tTab.TabStripPage.Canvas.Scr, tPhoto, 4)
                Else
                    ConvertBitmapToAnsi(tTab.TabStripPage.Canvas.Scr, tPhoto)
                End If
                tPhoto.Dispose()
                ' Up to 80 columns the name ends in .ANS, wider pages get .BIN; "logo.png"
                ' converted to 160 columns becomes "logo.BIN". The name carries no folder.
                tTab.TabStripPage.Canvas.FileName = IO.Path.GetFileNameWithoutExtension(sFile) & If(tTab.TabStripPage.Canvas.Scr.Width <= 80, ".ANS", ".BIN")
                tTab.TabStripPage.Canvas.Scr.PageSaved()
                tTab.TabStripPage.Canvas.Scr.trapUndo = True
                tTab.TabStripPage.Canvas.ResumeControlLayout()
                tTab.Text = tTab.TabStripPage.Canvas.FileName

                If GetInputState() Then
                    Application.DoEvents()
                End If
                Application.UseWaitCursor = False
            Else
                ActiveCanvas.LoadFromFile(sFile)
            End If
            ' Called again so the canvas is initialised with its loaded content.
            SelectedCanvasInit(tTab.TabStripPage.Canvas, False, False)
        End If

    End Sub

    Public Sub CloseFile(ByVal t As Tab)
        Dim bCanClose As Boolean = False
        If t.TabStripPage.Canvas.UnsavedChanges Then
            Select Case MsgBox(String.Format("You have Unsaved Changes for File: {0}{1}. Do you want to save them first?", t.TabStripPage.Canvas.FileName, vbCrLf), MsgBoxStyle.YesNoCancel, "Unsaved Changes Warning")
                Case MsgBoxResult.Yes
                    If t.TabStripPage.Canvas.NeverSaved Then
                        SaveAs(t.TabStripPage.Canvas, False)
                    Else
                        t.TabStripPage.Canvas.SaveToFile(t.TabStripPage.Canvas.FileName, 0, True)
                    End If

                    bCanClose = True
                Case MsgBoxResult.No
                    bCanClose = True
                Case MsgBoxResult.Cancel
                    ' Cancel leaves the tab and its Window menu entry in place and sets
                    ' bAbortClosing.
                    bAbortClosing = True
                    Exit Sub
            End Select
        Else
            bCanClose = True
        End If

        If bCanClose Then
            Dim nPos As Integer
            TS.SuspendLayout()
            TS.RemoveTab(t)
            nPos = FindWindowMenuItemID(t.ID)
            If nPos <> -1 Then
                toolmnu_h_Window.DropDownItems.RemoveAt(nPos)
            End If
            ' When the closed tab was the selected one and tabs remain, the first tab is selected
            ' and its Window menu item checked.
            If TS.SelectedTab.ID = t.ID AndAlso TS.Items.Count > 0 Then
                TS.SelectedTab = CType(TS.Items(0), Tab)
                If TS.SelectedTab IsNot Nothing Then
                    nPos = FindWindowMenuItemID(TS.SelectedTab.ID)
                    If nPos <> -1 Then
                        CType(toolmnu_h_Window.DropDownItems.Item(nPos), ToolStripMenuItem).Checked = True
                    End If
                End If
            End If
            TS.ResumeLayout()
        End If

    End Sub

    Public Sub RearrangeControls()

        ' Setting Top and Location below raises LocationChanged, which ColorSelectionResized
        ' routes back here; bResizing stops that re-entry, and bLoading skips layout until loading
        ' is done.
        If bResizing OrElse bLoading Then Exit Sub
        bResizing = True
        ColorSelection1.Top = 27
        ' With ice colors the controls below start 28 pixels lower: 156 and 275 against 128 and
        ' 247.
        If ColorSelection1.IceColors Then
            CharSetSelection1.Top = 156
            pToolSelection.Top = 275
        Else
            CharSetSelection1.Top = 128
            pToolSelection.Top = 247
        End If
        ' Each panel follows the one above: with ice colors off and a tool selection 200 high,
        ' pToolPanel.Top is 247 + 200 + 5 = 452, and pTextInfo sits 10 below pToolPanel.
        pToolPanel.Top = pToolSelection.Top + pToolSelection.Height + 5
        pTextInfo.Location = New Point(0, pToolPanel.Top + pToolPanel.Height + 10)
        bResizing = False
    End Sub

    Private Sub ColorSelectionResized(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorSelection1.SizeChanged, CharSetSelection1.SizeChanged, pToolSelection.SizeChanged, ColorSelection1.LocationChanged, CharSetSelection1.LocationChanged, pToolSelection.LocationChanged
        RearrangeControls()
    End Sub

    Private Sub FCColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The setting is written only when the paint settings exist and the value differs, so
        ' repeated events with the same colour change nothing.
        If GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing AndAlso GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor <> CType(sender, ColorSelection).SelectedForeColor Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor = CShort(CType(sender, ColorSelection).SelectedForeColor)
        End If
    End Sub

    Private Sub BCColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing AndAlso GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor <> CType(sender, ColorSelection).SelectedBackColor Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor = CShort(CType(sender, ColorSelection).SelectedBackColor)
        End If
    End Sub

    Private Sub IceColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing AndAlso GlobalSupport.GlobalSupport_Variables.oPaintSettings.UseIceColors <> CType(sender, ColorSelection).IceColors Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.UseIceColors = CType(sender, ColorSelection).IceColors
        End If
    End Sub

    Private Sub ChrSetSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        If GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing AndAlso GlobalSupport.GlobalSupport_Variables.oPaintSettings.CharSet <> CType(sender, CharSetSelection).SelectedCharSet Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.CharSet = CType(sender, CharSetSelection).SelectedCharSet
        End If
    End Sub

    Private Sub BlinkChkStateChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing AndAlso GlobalSupport.GlobalSupport_Variables.oPaintSettings.BlinkOn <> CType(Sender, ColorSelection).BlinkOn Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.BlinkOn = CType(Sender, ColorSelection).BlinkOn
        End If
    End Sub

    Private Sub MainMenuProgressCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuProgressCancel.Click
        If MsgBox("Are you sure that you want to cancel the process?", MsgBoxStyle.YesNo, "Abort") = MsgBoxResult.Yes Then
            ' Only sets the flag; VideoPage_ProgressUpdate acts on it at the next progress report.
            bCancelZip = True
        End If
    End Sub

    ''' <summary>
    ''' Event handling for closing the application
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub me_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' A close by the user is cancelled and sent through mnuQuit_Click, so the title bar close
        ' button takes the same path as the Quit menu; bRestartInvoked lets a restart close the
        ' form directly.
        If e.CloseReason = CloseReason.UserClosing And Not bRestartInvoked Then
            e.Cancel = True
            mnuQuit_Click(toolmnuQuit, EventArgs.Empty)
        End If
    End Sub

    Private Sub AnsiEditor_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        If _ActiveCanvas IsNot Nothing AndAlso Not _ActiveCanvas.Enabled Then
            _ActiveCanvas.Enabled = True
        End If
        RearrangeControls()
        ResumeKeyInput()
        SetFocus()
    End Sub

    Private Sub AnsiEditor_DeActivated(ByVal sender As Object, ByVal e As System.EventArgs)
        If _ActiveCanvas IsNot Nothing Then
            ' While the window is inactive the canvas is disabled and key input stopped;
            ' AnsiEditor_Activated restores both.
            _ActiveCanvas.Enabled = False
        End If
        StopKeyInput()
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)

        If Not bLoading Then
            ' Nothing is stored while minimized; Maximized stores only the mode, so the last
            ' windowed width and height survive for a later restore.
            If Me.WindowState <> FormWindowState.Minimized Then
                If Me.WindowState = FormWindowState.Normal Then
                    GlobalSupport.GlobalSupport_Variables.oSettings.DefaultEditorWindowMode = eWindowMode.Windowed
                    GlobalSupport.GlobalSupport_Variables.oSettings.DefaultEditorWidth = Me.Width
                    GlobalSupport.GlobalSupport_Variables.oSettings.DefaultEditorHeight = Me.Height
                    ' Settings are saved on every size change while windowed.
                    GlobalSupport.GlobalSupport_Variables.oSettings.Save()
                ElseIf Me.WindowState = FormWindowState.Maximized Then
                    GlobalSupport.GlobalSupport_Variables.oSettings.DefaultEditorWindowMode = eWindowMode.Maximized
                    GlobalSupport.GlobalSupport_Variables.oSettings.Save()
                End If
            End If

        End If

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)


        ' The screen is stored as its index in Screen.AllScreens, matched by device name; without
        ' a match the previous value stays.
        For iScr As Integer = 0 To Screen.AllScreens.Length - 1
            If Screen.AllScreens(iScr).DeviceName.ToString() = Screen.FromControl(Me).DeviceName.ToString() Then
                GlobalSupport.GlobalSupport_Variables.oSettings.DefaultEditorScreen = iScr
                Exit For
            End If
        Next

        GlobalSupport.GlobalSupport_Variables.oSettings.DefaultEditorPosX = Me.Location.X
        GlobalSupport.GlobalSupport_Variables.oSettings.DefaultEditorPosY = Me.Location.Y
        GlobalSupport.GlobalSupport_Variables.oSettings.Save()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            ' HiResTimer is stopped before components and the base form are disposed.
            HiResTimer.StopTimer()
            If GlobalSupport.GlobalSupport_Variables.oSelectionTools IsNot Nothing Then GlobalSupport.GlobalSupport_Variables.oSelectionTools.Dispose()
        End If

        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a fading message to the information center
    ''' </summary>
    ''' <param name="m">the message to insert</param>
    ''' <param name="isError">if true, the message will be handled as an error message</param>
    ''' <remarks></remarks>
    Public Sub SendFadeMessage(m As String, Optional ByVal isError As Boolean = False)
        oFade.EnqueMessage(m, isError)
    End Sub

#Region "Mnu_Distributor_Functions"

    Sub mnu_Selection(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor = Cursors.Hand
    End Sub

#End Region

    ''' <summary>
    ''' Returns the index of the first Window menu item whose Tag equals clsid, or -1. Every item
    ''' must carry a Tag, since Tag.ToString is called on each.
    ''' </summary>
    Function FindWindowMenuItemID(ByVal clsid As String) As Integer
        Dim nID As Integer = -1
        For nIDCount As Integer = 0 To toolmnu_h_Window.DropDownItems.Count - 1
            If toolmnu_h_Window.DropDownItems(nIDCount).Tag.ToString() = clsid Then
                nID = nIDCount
                Exit For
            End If
        Next
        Return nID
    End Function

    ''' <summary>
    ''' Items whose Tag equals TabID end up checked, all others unchecked; every drop-down item must
    ''' be a ToolStripMenuItem with a Tag.
    ''' </summary>
    Public Sub CheckMnuListitem(ByVal TabID As String)
        For nIDCount As Integer = 0 To toolmnu_h_Window.DropDownItems.Count - 1
            If CType(toolmnu_h_Window.DropDownItems.Item(nIDCount), ToolStripMenuItem).Tag.ToString() = TabID Then
                CType(toolmnu_h_Window.DropDownItems.Item(nIDCount), ToolStripMenuItem).Checked = True
            Else
                CType(toolmnu_h_Window.DropDownItems.Item(nIDCount), ToolStripMenuItem).Checked = False
            End If
        Next
    End Sub

    'Toolbarfunctions

    ''' <summary>
    ''' Creates a new file and adds a tab for this page
    ''' </summary>
    ''' <param name="sender">the sender of this action</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.UseWaitCursor = True
        If GetInputState() Then
            Application.DoEvents()
        End If
        AddNewAnsiFile()
        Application.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Imports a file (currently only PNG is supported) and creates a new Ansi file from this content
    ''' </summary>
    ''' <param name="sender">the sender of this action</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileDialog1.Filter = "Bitmap Files (*.PNG, *.GIF, *.JPG, *.BMP, *.ICO)|*.PNG;*.GIF;*.JPG;*.BMP;*.ICO|All Files(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 0
        OpenFileDialog1.RestoreDirectory = False
        OpenFileDialog1.FileName = ""

        ' DefaultOpenDirectory is shared by open and import; when it is empty or gone,
        ' "shell:personal" is used only if no initial folder is set yet.
        If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultOpenDirectory <> "" And System.IO.Directory.Exists(GlobalSupport.GlobalSupport_Variables.oSettings.DefaultOpenDirectory) Then
            OpenFileDialog1.InitialDirectory = GlobalSupport.GlobalSupport_Variables.oSettings.DefaultOpenDirectory
        Else
            If OpenFileDialog1.InitialDirectory = "" Then
                OpenFileDialog1.InitialDirectory = "shell:personal"
            End If
        End If
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.Multiselect = False
        ' Key input stays stopped while the dialog is open and is resumed whatever the dialog
        ' result.
        StopKeyInput()

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Focus()
            Application.UseWaitCursor = True
            If GetInputState() Then
                Application.DoEvents()
            End If

            'saving default open directory
            GlobalSupport.GlobalSupport_Variables.oSettings.DefaultOpenDirectory = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
            GlobalSupport.GlobalSupport_Variables.oSettings.Save()
            AddNewAnsiFile(OpenFileDialog1.FileName, True)
            Application.UseWaitCursor = False
            SetFocus()
        End If

        ResumeKeyInput()
        SetFocus()
    End Sub

    ''' <summary>
    ''' Opens an Ansi file. the user will be asked for a file to open and then the according file is opened and displayed
    ''' </summary>
    ''' <param name="sender">sender of the open file action</param>
    ''' <param name="e">some eventargs ;-)</param>
    ''' <remarks></remarks>
    Sub mnuOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileDialog1.Filter = "Supported Files (*.ANS, *.ASC, *.PCB, *.TXT, *.DIZ, *.NFO, *.AVT, *.WC2, *.WC3, *.BIN, *.PNG, *.XB, *.ADF, *.IDF, *.TND)|" &
                                 "*.ANS;*.ASC;*.TXT;*.DIZ;*.NFO;*.PCB;*.AVT;*.WC2;*.WC3;*.BIN;*.PNG;*.XB;*.ADF;*.IDF;*.TND|All Files(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 0
        OpenFileDialog1.RestoreDirectory = False
        OpenFileDialog1.FileName = ""

        If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultOpenDirectory <> "" And System.IO.Directory.Exists(GlobalSupport.GlobalSupport_Variables.oSettings.DefaultOpenDirectory) Then
            OpenFileDialog1.InitialDirectory = GlobalSupport.GlobalSupport_Variables.oSettings.DefaultOpenDirectory
        Else
            If OpenFileDialog1.InitialDirectory = "" Then
                OpenFileDialog1.InitialDirectory = "shell:personal"
            End If
        End If
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.Multiselect = False
        StopKeyInput()

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Keys come back before the file loads, so Esc reaches a running animation.
            ResumeKeyInput()
            OpenFile(OpenFileDialog1.FileName)
        End If

        ResumeKeyInput()
        SetFocus()
    End Sub

    ''' <summary>
    ''' Saves the current file into the file where it was loaded from
    ''' </summary>
    ''' <param name="sender">the action's sender</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub mnuSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Saving in place needs a file on disk under FileName; otherwise the click does nothing.
        ' On success the tab text becomes sResult(1).
        If IO.File.Exists(ActiveCanvas.FileName) Then
            Dim sResult(2) As String
            Application.UseWaitCursor = True

            If GetInputState() Then
                Application.DoEvents()
            End If

            sResult = ActiveCanvas.SaveToFile(ActiveCanvas.FileName, 0, True)
            Application.UseWaitCursor = False
            If sResult(0) <> "-4" Then
                If ActiveTab IsNot Nothing Then
                    ActiveTab.Text = sResult(1)
                End If
                SendFadeMessage(sResult(1) & " saved!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the current file under a new name
    ''' </summary>
    ''' <param name="sender">the action's sender</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub mnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveAs(ActiveCanvas, True)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export PNG Action, request the Export for PNG format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportPNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportFile("PNG", eExportTypes.Picture)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export GIF Action, request the Export for GIF format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportGIF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportFile("GIF", eExportTypes.Picture)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export BMP Action, request the Export for BMP format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportBMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportFile("BMP", eExportTypes.Picture)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export JPG Action, request the Export for JPG format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportJPG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportFile("JPG", eExportTypes.Picture)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export ICO Action, request the Export for ICO format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportICO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportFile("ICO", eExportTypes.Picture)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export HTML Action, request the Export for HTML format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportFile("HTML", eExportTypes.HTMLDoc)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export Unicode Action, request the Export for unicode/pcboard format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportUnicode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportFile("TXT", eExportTypes.TextDoc)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export AVI Action, request the Export for AVI Video format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportAVIVideo_Click(ByVal sender As Object, ByVal e As EventArgs)
        ExportFile("AVI", eExportTypes.Video)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export Animated Gif Action, request the Export for Animated Gif format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportAnimatedGif_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' GIF is also used by the still picture export; the export type, not the extension,
        ' selects the animation.
        ExportFile("GIF", eExportTypes.AnimatedGif)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemClick for the Export WMV Action, request the Export for WMV Video format
    ''' </summary>
    ''' <param name="sender">the sender of this click handler</param>
    ''' <param name="e">the eventargs for this click handler [optional]</param>
    ''' <remarks></remarks>
    Public Sub mnuExportWMVVideo_Click(ByVal sender As Object, ByVal e As EventArgs)
        ExportFile("WMV", eExportTypes.Video)
    End Sub

End Class
