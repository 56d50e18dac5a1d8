' Partial class of the editor form that handles menu commands: video export, closing a tab or the
' application, reacting to a new selected font, the settings dialog, toggles for grid, ice colors
' and insert mode, canvas width and height, clearing the screen, and Sauce metadata. The handlers
' share oSettings (persisted options), oPaintSettings (live editing state), _ActiveTab and
' ActiveCanvas. Longer operations set the wait cursor and call DoEvents only when GetInputState
' reports pending input. Settings are saved before they are acted on.
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Drawing
Imports Ionic.Zip
Imports RentaZa
Imports System.Net.Mail
Imports AnimatedGif
Imports ANSI_Editor.Settings
Imports ANSI_Editor.GlobalSupport
Partial Public Class AnsiEditor
  Inherits KeyboardAndMouseV3

#Region "File/Application Menu"
#Region "Export"
  ''' <summary>
  ''' All five export handlers call ExportFile with eExportTypes.Video and differ only in the format
  ''' string passed.
  ''' </summary>
  Public Sub mnuExportFLVVideo_Click(sender As Object, e As System.EventArgs)
    ExportFile("FLV", eExportTypes.Video)
  End Sub
  Public Sub mnuExportMKVVideo_Click(sender As Object, e As System.EventArgs)
    ExportFile("MKV", eExportTypes.Video)
  End Sub
  Public Sub mnuExportVOBVideo_Click(sender As Object, e As System.EventArgs)
    ExportFile("VOB", eExportTypes.Video)
  End Sub
  Public Sub mnuExportMPGVideo_Click(sender As Object, e As System.EventArgs)
    ExportFile("MPG", eExportTypes.Video)
  End Sub
  Public Sub mnuExportMP4Video_Click(sender As Object, e As System.EventArgs)
    ExportFile("MP4", eExportTypes.Video)
  End Sub

  ''' <summary>
  ''' A tab is closed only when one is active, but focus is restored in both cases.
  ''' </summary>
  Public Sub mnuClose_Click(sender As Object, e As EventArgs)
    If _ActiveTab IsNot Nothing Then
      CloseFile(_ActiveTab)
    End If
    SetFocus()
  End Sub
  Public Sub mnuQuit_Click(sender As Object, e As EventArgs)
    ' bAbortClosing works as a one-shot flag: when set, it is cleared and this call does nothing.
    If bAbortClosing Then
      bAbortClosing = False
      Exit Sub
    End If
    If bAcknClosing = True Then Exit Sub
    If MsgBox("Are you sure that you want to quit?", MsgBoxStyle.YesNo, "Quit Ansi Editor") = MsgBoxResult.Yes Then
      Try
        ' The flag is set before Dispose, so any later call during disposal exits at the
        ' bAcknClosing check instead of asking again. Exceptions from Dispose are swallowed.
        bAcknClosing = True
        Me.Dispose()
      Catch ex As Exception

      End Try
    End If
  End Sub
#End Region
#End Region

#Region "Set/Get Toolbox Settings"
  Public Sub SelectedFontChanged(ByVal Sender As Object, ByVal e As EventArgs)
    ' The new font ID is persisted at once and oCharSetViewer is cleared before the open pages are
    ' refreshed.
    oSettings.SelFont = Fonts.FntMgr.CurrFont.Font.FontID
    oSettings.Save()
    bCharSetChanged = True
    oCharSetViewer = Nothing
    Application.UseWaitCursor = True
    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
    ' Cells painted during DoEvents were cached at the pages' old cell size: start the shared
    ' cache afresh before the pages take the new font.
    Fonts.FntMgr.InitFontCharBuffer()
    Dim oItem As Object
    ' Only Tab items that have both a page and a canvas are refreshed. With UseICanvas4FntPreview
    ' the canvas is fully re-initialised; otherwise its image is only redrawn.
    For Each oItem In TPS.TabStrip.Items
      If TypeOf (oItem) Is Tab Then

        If DirectCast(oItem, Tab).TabStripPage IsNot Nothing AndAlso DirectCast(oItem, Tab).TabStripPage.Canvas IsNot Nothing Then
          With DirectCast(oItem, Tab).TabStripPage
            If UseICanvas4FntPreview Then
              .Canvas.Init()
            Else
              .Canvas.RedrawImage()
            End If
            .Canvas.Invalidate()
            ' Font manager pages also refresh their preview. In the non-ICanvas mode this happens
            ' only when RealtimeFontsPreview is on.
            If .TabPageType = TabStripPage.eTabPageType.FontManager Then
              If UseICanvas4FntPreview Then
                With .pFontEditor
                  .pagePreview.Init()
                  .pagePreview.Invalidate()
                End With
              Else
                If oSettings.RealtimeFontsPreview Then
                  .RefreshPreview(-1, True)
                End If
              End If
            End If
          End With
        End If
      End If
    Next
    ' The current tool is deselected and selected again against the active canvas, with its saved
    ' properties, so it starts over under the new font.
    If oEditTools IsNot Nothing AndAlso oPaintSettings IsNot Nothing Then
      Dim oTool As IEditTool = oEditTools.ToolByID(oPaintSettings.EditTool)
      If oTool IsNot Nothing Then
        oTool.ToolDeSelected(ActiveCanvas, oPaintSettings)
        oTool.ToolSelected(ActiveCanvas, oPaintSettings, oEditTools.GetSavedPropertiesForTool(oTool))
      End If
    End If
    ' The character set is announced with 0 and the current CharSet, and the selection panel is
    ' pointed at the active canvas before the wait cursor is cleared.
    Handler_CharSetChanged(0, oPaintSettings.CharSet)
    CharSetSelection1.UpdateActiveCanvas(ActiveCanvas)
    Application.UseWaitCursor = False
  End Sub
#End Region


  Public Sub toolmnuUsedColors_Click(Sender As Object, e As EventArgs)
    Dim ofrm As ColorsUsed = Nothing
    ' With the font manager active, the dialog is built from the selected font, and no dialog
    ' appears if none is selected. Otherwise it is built from the active canvas.
    If oPaintSettings.FontManagerActive Then
      If ActiveTab.TabStripPage.FontList.SelectedFont IsNot Nothing Then
        ofrm = New ColorsUsed(ActiveTab.TabStripPage.FontList.SelectedFont)
      End If
    Else
      ofrm = New ColorsUsed(ActiveCanvas)
    End If
    If ofrm IsNot Nothing Then
      ofrm.ShowDialog()
      ofrm.Dispose()
    End If
  End Sub

  Public Sub mnuGrid_Click(sender As Object, e As EventArgs)
    oPaintSettings.ShowGrid = Not oPaintSettings.ShowGrid
    ' Gives for example "Grid Overlay Set to : On".
    Me.SendFadeMessage("Grid Overlay Set to :" & If(oPaintSettings.ShowGrid, " On", " Off"), False)
  End Sub

  Public Sub toolMnuSettings_Click(sender As Object, e As EventArgs)
    Dim ofrm As New SettingsForm()
    ofrm.chkSauceAutoToday.Checked = oSettings.SauceAutoToday
    ofrm.chkShowSplash.Checked = oSettings.ShowSplash
    ofrm.chkIconMode.Checked = oSettings.FontEditorIconMode
    ofrm.txtFontsCollectionPath.Text = oSettings.FontsCollectionPath
    ofrm.txtSauceDefaultArtist.Text = oSettings.SauceDefaultArtist
    ofrm.txtSauceDefaultGroup.Text = oSettings.SauceDefaultGroup
    ' The stored MRU size is capped at 36 for display, so a stored 50 shows as 36 and is saved
    ' back as 36 on OK.
    ofrm.txtMruSize.Value = System.Math.Min(36, oSettings.MruSize)
    ofrm.txtFontsBackupLocation.Text = oSettings.FontsBackupLocation
    ' The outline button whose Tag text matches DefaultOutlineStyle is checked and its Tag is kept
    ' in locSelectedOutline. This is later converted with CByte, so the tags must hold byte-sized
    ' numbers.
    For Each ctrl As TorvoNor.SpecialButton In ofrm.pOL.Controls
      If ctrl.Tag.ToString = oSettings.DefaultOutlineStyle.ToString Then
        ctrl.Checked = True
        ofrm.locSelectedOutline = ctrl.Tag
      Else
        ctrl.Checked = False
      End If
    Next
    ofrm.AskConfirmation.Checked = oSettings.DefaultAskConfirmation
    ' Only radio buttons are considered. The one matching DefaultExists is highlighted and its Tag
    ' is stored in locExists, and the others are greyed.
    For Each ctrl As Control In ofrm.pExists.Controls
      If TypeOf ctrl Is RadioButton Then
        If ctrl.Tag.ToString = oSettings.DefaultExists.ToString Then

          CType(ctrl, RadioButton).Checked = True
          CType(ctrl, RadioButton).ForeColor = Color.Black
          CType(ctrl, RadioButton).BackColor = Color.SkyBlue
          CType(ctrl, RadioButton).Font = ofrm.CheckedFontStyle

          ofrm.locExists = ctrl.Tag
        Else
          CType(ctrl, RadioButton).ForeColor = Color.Silver
          CType(ctrl, RadioButton).BackColor = Color.Transparent
          CType(ctrl, RadioButton).Font = ofrm.UnCheckedFontStyle
        End If
      End If
    Next
    ' Values are copied back only on OK; cancelling leaves oSettings untouched.
    If ofrm.ShowDialog() = DialogResult.OK Then
      Application.UseWaitCursor = True
      If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

      oSettings.SauceAutoToday = ofrm.chkSauceAutoToday.Checked
      oSettings.ShowSplash = ofrm.chkShowSplash.Checked
      oSettings.FontEditorIconMode = ofrm.chkIconMode.Checked
      oSettings.DefaultOutlineStyle = CByte(ofrm.locSelectedOutline)
      oSettings.SauceDefaultArtist = ofrm.txtSauceDefaultArtist.Text
      oSettings.SauceDefaultGroup = ofrm.txtSauceDefaultGroup.Text
      oSettings.MruSize = ofrm.txtMruSize.Value
      oSettings.DefaultAskConfirmation = ofrm.AskConfirmation.Checked
      oSettings.DefaultExists = ofrm.locExists
      oSettings.FontsBackupLocation = ofrm.txtFontsBackupLocation.Text
      Dim sOldFontLoc As String = oSettings.FontsCollectionPath
      Dim sNewFontLoc As String = ofrm.txtFontsCollectionPath.Text
      ' The new path is saved before the move is tried. An error in the move is reported and the
      ' setting still holds the new path.
      oSettings.FontsCollectionPath = ofrm.txtFontsCollectionPath.Text
      oSettings.Save()
      ' The move runs only when the path changed and the old folder exists. The new folder is
      ' created first, and any outer error, such as a failed CreateDirectory, is silently ignored.
      If sOldFontLoc <> sNewFontLoc Then
        Try
          If Directory.Exists(sOldFontLoc) Then
            If Directory.Exists(sNewFontLoc) = False Then
              Directory.CreateDirectory(sNewFontLoc)
            End If
            If MsgBox("Do you want to move the content from the current location at " & vbCrLf & sOldFontLoc & vbCrLf & " to: " & sNewFontLoc, MsgBoxStyle.YesNo, "ANSI Fonts Location Move") = MsgBoxResult.Yes Then
              Try
                Dim oDir As New DirectoryInfo(sOldFontLoc)
                ' Only top-level files are moved. A file of the same name in the target is deleted
                ' first, so the moved file replaces it.
                For Each oFile As FileInfo In oDir.GetFiles
                  If File.Exists(Path.Combine(sNewFontLoc, oFile.Name)) Then
                    File.Delete(Path.Combine(sNewFontLoc, oFile.Name))
                  End If
                  oFile.MoveTo(Path.Combine(sNewFontLoc, oFile.Name))
                  ' After the move the file's write time is set to a fixed value, and failures are
                  ' ignored.
                  Try
                    oFile.LastWriteTime = CDate("01/01/2010")
                  Catch ex As Exception

                  End Try
                Next
                ' Deleting the old folder is attempted without recursion, and any error is
                ' ignored.
                Try
                  oDir.Delete()
                Catch ex As Exception

                End Try
              Catch ex As Exception
                MsgBox("The fonts could not be fully moved from " & sOldFontLoc & " to " & sNewFontLoc & "." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "ANSI Fonts Location Move")
              End Try
            End If
            ' The font index connection string is repointed to the new folder whenever the old
            ' folder existed, even if the user declined the move.
            FontsIndexDBLocation = "Data Source=" & Path.Combine(sNewFontLoc, "ATE-FontIndex.sdf")
            My.MySettings.Default("ATE_FontIndexConnectionString") = FontsIndexDBLocation
          End If

        Catch ex As Exception

        End Try
      End If

      ' The MRU limit is applied in memory. A font manager tab reloads its list only when the path
      ' changed, but always refreshes its mode.
      oMRU.MaxEntries = oSettings.MruSize
      If _ActiveTab IsNot Nothing AndAlso _ActiveTab.TabStripPage.TabPageType = TabStripPage.eTabPageType.FontManager Then
        If sOldFontLoc <> sNewFontLoc Then
          _ActiveTab.TabStripPage.FontList.InitializeList("", "Name", "ASC")
        End If
        _ActiveTab.TabStripPage.pFontEditor.ReFreshMode()
      End If
      Application.UseWaitCursor = False
    End If
    ofrm.Dispose()
    ofrm = Nothing
  End Sub

#Region "Icecolors Be able to display more colors"
  Public Sub toolmnuIceColors_Click(sender As Object, e As EventArgs)
    oPaintSettings.UseIceColors = Not oPaintSettings.UseIceColors
  End Sub

#End Region

#Region "Input modes"
  Public Sub mnuInsert_Click(sender As Object, e As EventArgs)
    oPaintSettings.InsertModeOn = Not oPaintSettings.InsertModeOn
  End Sub

#End Region

  Public Sub toolmnuSetWidth_Click(sender As Object, e As EventArgs)

    ' The SetWidth dialog serves both width and height; here the height is kept. For example, on
    ' an 80x25 canvas entering 160 calls ResizeAnsi(160, 25, False, False).
    Dim ofrm As New SetWidth
    ofrm.InitValue(SetWidth.eSetMode.SetWidth, ActiveCanvas.AnsiWidth)
    If ofrm.ShowDialog() = DialogResult.OK Then
      Dim width As Integer = Convert.ToInt32(ofrm.txtWidth.Value)
      Dim height As Integer = ActiveCanvas.AnsiHeight
      Application.UseWaitCursor = True
      If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
      ActiveCanvas.ResizeAnsi(width, height, False, False)
      ActiveCanvas.Invalidate()
      ActiveCanvas.RedrawImage()
      Application.UseWaitCursor = False
      SendFadeMessage("Canvas Width Changed to: " & width, False)
    End If
    ofrm.Dispose()
    ofrm = Nothing
  End Sub

  Public Sub toolMnuSetHeight_Click(sender As Object, e As EventArgs)
    ' Mirrors the width handler: the width is kept and only the height is replaced by the dialog
    ' value.
    Dim ofrm As New SetWidth
    ofrm.InitValue(SetWidth.eSetMode.SetHeight, ActiveCanvas.AnsiHeight)
    If ofrm.ShowDialog() = DialogResult.OK Then
      Dim width As Integer = ActiveCanvas.AnsiWidth
      Dim height As Integer = Convert.ToInt32(ofrm.txtWidth.Value)
      Application.UseWaitCursor = True
      If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

      ActiveCanvas.ResizeAnsi(width, height, False, False)
      ActiveCanvas.Invalidate()
      ActiveCanvas.RedrawImage()
      Application.UseWaitCursor = False
      SendFadeMessage("Canvas Height Changed to: " & height, False)
    End If
    ofrm.Dispose()
    ofrm = Nothing
  End Sub
  Public Sub toolmnuClearScr_Click(sender As Object, e As EventArgs)
    ActiveCanvas.ClearScreen()
  End Sub
#Region "Sauce Meta Support"
  Public Sub mnuSauce_Click(sender As Object, e As EventArgs)
    ' The columns and lines in use are measured once and used both for a new record and for the
    ' editor dialog.
    Dim iMaxColumn As Integer = Me.ActiveCanvas.ColumnsUsed(True)


    Dim iMaxLine As Integer = CInt(Me.ActiveCanvas.LinesUsed(False))
    ' A record is created only when the canvas has none, typed as character/ANSI, with width and
    ' line count in TInfo1 and TInfo2. Empty default artist or group values are skipped.
    If ActiveCanvas.oSauce Is Nothing Then
      ActiveCanvas.oSauce = New SauceMeta
      ActiveCanvas.oSauce.DataType = SauceMetaTags.DataTypes.Character
      ActiveCanvas.oSauce.FileType = SauceMetaTags.CharacterFileTypes.ANSI
      ActiveCanvas.oSauce.TInfo1 = iMaxColumn
      ActiveCanvas.oSauce.TInfo2 = iMaxLine
      If oSettings.SauceDefaultArtist <> "" Then
        ActiveCanvas.oSauce.Author = oSettings.SauceDefaultArtist
      End If
      If oSettings.SauceDefaultGroup <> "" Then
        ActiveCanvas.oSauce.Group = oSettings.SauceDefaultGroup
      End If
      If oSettings.SauceAutoToday Then
        ' The created date is built as two-digit month, two-digit day, then the year; month 3 and
        ' day 5 give "03/05/" followed by the year.
        ActiveCanvas.oSauce.CreatedDate = Strings.Right("0" & Month(Now), 2) & "/" & Strings.Right("0" & DateAndTime.Day(Now), 2) & "/" & Year(Now)
      End If
    End If
    Dim oEdit As New SauceMetaEditor(ActiveCanvas.oSauce, ActiveCanvas.FileName, iMaxColumn, iMaxLine)
    Dim ofrm As SauceMetaEditor = oEdit
    ' Key input is suspended while the dialog is open and resumed whatever the result. The menu
    ' text switches to "Edit" only on OK.
    StopKeyInput()
    If ofrm.ShowDialog() = DialogResult.OK Then

      toolmnuSauce.Text = "Edit &Sauce Meta"
      toolmnuRemoveSauce.Enabled = True
      Me.SendFadeMessage("Sauce Meta Tags Added/Updated.", False)
    End If
    ResumeKeyInput()
    SetFocus()
  End Sub
  Public Sub toolmnuRemoveSauce_Click(sender As Object, e As EventArgs)
    ' Removal needs an existing record and a Yes answer. It marks the canvas as having unsaved
    ' changes and resets the menu items.
    If ActiveCanvas.oSauce IsNot Nothing Then
      If MsgBox("Are you sure that you want to remove the Sauce Meta Tags", MsgBoxStyle.YesNo, "Remove Sauce Meta") = MsgBoxResult.Yes Then
        ActiveCanvas.oSauce = Nothing
        ActiveCanvas.UnsavedChanges = True
        toolmnuRemoveSauce.Enabled = False
        toolmnuSauce.Text = "Add &Sauce Meta"
        Me.SendFadeMessage("Sauce Meta Tags Removed.", False)
      End If
    End If
  End Sub
#End Region


#Region " Properties"

#End Region
End Class
