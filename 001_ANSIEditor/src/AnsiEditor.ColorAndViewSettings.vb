' These handlers react to changes of the drawing colours, character set and view options. Each one
' brings the toolbar labels, menu checks and selector controls in line with the new value. It
' writes any changed default to the shared settings object and saves it. Unless the form is still
' loading, it then refreshes the canvases and gives key input and focus back to the editor. The
' ice-colours and alternate-colours handlers also reset the shared glyph cache and repaint the
' open pages, and the last two methods pass an edit tool's cursor and properties on.
Imports System.Runtime.InteropServices
Imports System.Timers

Imports RentaZa.Validation
Imports RentaZa.Common
Imports RentaZa.Encoding.Hashing
Imports TorvoNor

Imports ANSI_Editor.Utilities
Imports ANSI_Editor.ToolUtils
Imports ANSI_Editor.GlobalSupport
Imports ANSI_Editor.Fonts


Partial Public Class AnsiEditor : Inherits KeyboardAndMouseV3

#Region "Designer"

#End Region

    ''' <summary>
    ''' In ASCII mode only foreground 7 is allowed, so any other value is written back as 7 in the
    ''' paint settings and the handler returns without touching the display.
    ''' </summary>
    Public Sub Handler_ForeColorChanged(oldFC As Byte, newFC As Byte)
        If (ActiveCanvas.ASCIIMode Or ColorSelection1.ASCIIMode) And newFC <> 7 Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor = 7
            Exit Sub
        End If

        ' A value past the end of the palette skips the label and settings update, but the form is
        ' still invalidated.
        If newFC < ColorSelection1.Colors.Length Then
            If ColorSelection1.SelectedForeColor <> newFC Then ColorSelection1.SelectedForeColor = newFC
            lblFC.BackColor = ColorSelection1.Colors(newFC)
            lblFC.ToolTipText = lblFC.BackColor.ToString
            lblFC.AutoToolTip = True
            ' Only palette indexes below 16 become the saved default, so 20 is shown but not
            ' stored; Save runs only when the stored value actually differs.
            If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultForeColor <> newFC And newFC < 16 Then
                GlobalSupport.GlobalSupport_Variables.oSettings.DefaultForeColor = newFC
                GlobalSupport.GlobalSupport_Variables.oSettings.Save()
            End If
        End If

        Me.Invalidate()

        ' While bLoading is set, canvas refresh and focus changes are held back so that startup
        ' does not repaint for each restored setting.
        If Not bLoading Then
            RefreshCanvases(False)
            ResumeKeyInput()
            SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Same as the foreground handler, but ASCII mode pins the background to 0.
    ''' </summary>
    Public Sub Handler_BackColorChanged(oldBC As Byte, newBC As Byte)
        If (ActiveCanvas.ASCIIMode Or ColorSelection1.ASCIIMode) And newBC <> 0 Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor = 0
            Exit Sub
        End If

        If newBC < ColorSelection1.Colors.Length Then
            If ColorSelection1.SelectedBackColor <> newBC Then ColorSelection1.SelectedBackColor = newBC
            lblBC.BackColor = ColorSelection1.Colors(newBC)
            lblBC.ToolTipText = lblBC.BackColor.ToString
            lblBC.AutoToolTip = True
            ' As with the foreground, only indexes below 16 are saved as the default.
            If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultBackColor <> newBC And newBC < 16 Then
                GlobalSupport.GlobalSupport_Variables.oSettings.DefaultBackColor = newBC
                GlobalSupport.GlobalSupport_Variables.oSettings.Save()
            End If
        End If

        Me.Invalidate()
        If Not bLoading Then
            RefreshCanvases(False)
            ResumeKeyInput()
            SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' The preview takes the first 12 codes of the chosen set, each followed by a space (24
    ''' characters), so every set in aCharSets must hold at least 12 entries.
    ''' </summary>
    Public Sub Handler_CharSetChanged(oldCS As Byte, newCS As Byte)
        Dim s As String = ""
        For i As Integer = 0 To 11
            s = s & Chr(GlobalSupport.GlobalSupport_Variables.aCharSets(newCS)(i)) & " "
        Next
        lblChars.BackgroundImage = ActiveCanvas.StringToImage(s, 0, 255, 3)
        If CharSetSelection1.SelectedCharSet <> newCS Then CharSetSelection1.SelectedCharSet = newCS

        If Not bLoading Then
            ResumeKeyInput()
            SetFocus()
        End If

        ' Unlike the refresh above, the default is saved even while loading.
        If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultCharSet <> newCS Then
            GlobalSupport.GlobalSupport_Variables.oSettings.DefaultCharSet = newCS
            GlobalSupport.GlobalSupport_Variables.oSettings.Save()
        End If

    End Sub


    ''' <summary>
    ''' The setting is saved first; the page rewrite below runs only when the menu check differs, so
    ''' a repeated call with the same value changes no cells.
    ''' </summary>
    Public Sub Handler_UseIceColorsChanged(oldVal As Boolean, newVal As Boolean)

        If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultIceColors <> newVal Then
            GlobalSupport.GlobalSupport_Variables.oSettings.DefaultIceColors = newVal
            GlobalSupport.GlobalSupport_Variables.oSettings.Save()
        End If

        If toolmnuIceColors.Checked <> newVal Then
            toolmnuIceColors.Checked = newVal
            ColorSelection1.SetIceColors(newVal)

            ' The text info panel is moved to sit 10 pixels below the tool panel, whose height may
            ' have changed with the colour selector.
            pTextInfo.Top = pToolPanel.Top + pToolPanel.Height + 10

            ' DoEvents runs only when input is pending, which keeps the UI responsive during the
            ' long rewrite without pumping messages needlessly.
            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
            sp.Panel1.Refresh()
            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

            ' The glyph cache is cleared before any cell is recoloured, so no glyph drawn in the
            ' old scheme is reused.
            FntMgr.InitFontCharBuffer()
            Application.UseWaitCursor = True
            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

            Dim oTab, oObj As Object
            Dim x, y As Integer

            For Each oTab In TPS.TabStrip.Items
                If TypeOf oTab Is Tab AndAlso DirectCast(oTab, Tab).TabStripPage IsNot Nothing AndAlso DirectCast(oTab, Tab).TabStripPage.Canvas IsNot Nothing Then
                    ' Pages with their own palette are left as they are.
                    If Not DirectCast(oTab, Tab).TabStripPage.Canvas.bHasCustomPal Then
                        ' The count is reset here and rebuilt only on the blink-enabled path, so
                        ' with ice colours on it stays at zero.
                        DirectCast(oTab, Tab).TabStripPage.Canvas.BlinkCount = 0
                        oObj = DirectCast(oTab, Tab).TabStripPage.Canvas.Scr.SyncMe
                        For y = 0 To oObj.Count - 1
                            For x = 0 To oObj(y).Count - 1
                                If newVal Then
                                    'Draw background color +8, disable blink
                                    If DirectCast(oObj(y)(x), ScreenChar).Blink Then
                                        ' For example, a blinking cell with background 4 is
                                        ' redrawn with background 12.
                                        DirectCast(oObj(y)(x), ScreenChar).Update(DirectCast(oObj(y)(x), ScreenChar).ForeColor(False), DirectCast(oObj(y)(x), ScreenChar).BackColor + 8)
                                    End If
                                Else
                                    'Draw background color -8, enable blink
                                    If DirectCast(oObj(y)(x), ScreenChar).Blink Then
                                        ' The reverse shift, for example 12 back to 4, and each
                                        ' such cell is counted as blinking on its page.
                                        DirectCast(oObj(y)(x), ScreenChar).Update(DirectCast(oObj(y)(x), ScreenChar).ForeColor(False), DirectCast(oObj(y)(x), ScreenChar).BackColor - 8)
                                        DirectCast(oTab, Tab).TabStripPage.Canvas.BlinkCount += 1
                                    End If
                                End If
                            Next
                        Next
                        DirectCast(oTab, Tab).TabStripPage.Canvas.Invalidate()
                    End If
                End If
            Next

            Application.UseWaitCursor = False
            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

            Me.Invalidate()


            If Not bLoading Then
                ' RefreshCanvases is passed True here, whereas the colour and grid handlers pass
                ' False.
                RefreshCanvases(True)
                ResumeKeyInput()
                SetFocus()
            End If


        End If
    End Sub

    Public Sub Handler_ShowGridChanged(oldVal As Boolean, newVal As Boolean)
        ' The canvas and menu change only when the check differs; the settings check and the final
        ' refresh run on every call.
        If toolmnuGrid.Checked <> newVal Then
            toolmnuGrid.Checked = newVal
            ActiveCanvas.ShowGrid = newVal
            ActiveCanvas.Invalidate()
            Me.Invalidate()
            SetFocus()
        End If

        If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultShowGrid <> newVal Then
            GlobalSupport.GlobalSupport_Variables.oSettings.DefaultShowGrid = newVal
            GlobalSupport.GlobalSupport_Variables.oSettings.Save()
        End If

        RefreshCanvases(False)
    End Sub

    Public Sub Handler_InsertModeOnChanged(oldVal As Boolean, newVal As Boolean)
        If toolmnuInsert.Checked <> newVal Then
            toolmnuInsert.Checked = newVal
            ' A WM_KEYDOWN with the Insert key code is sent to the main window so its keyboard
            ' handling toggles insert mode as if the key were pressed.
            Win32Imports.SendMessage(MainModule.oMain.Handle, MsgKbdMouseConstStructW32.WM_KEYDOWN, CInt(MsgKbdMouseConstStructW32.VK_INSERT), 0)
        End If

        ' Label text and icon follow the menu's checked state, not newVal directly.
        If toolmnuInsert.Checked Then
            toolmnuInsert.Text = "&Insert Mode ON"
            toolmnuInsert.Image = My.Resources.Resources.icoInsertOn
            lblINS.Text = "INS"
        Else
            toolmnuInsert.Text = "&Insert Mode OFF"
            toolmnuInsert.Image = My.Resources.Resources.icoInsertOff
            lblINS.Text = "OVR"
        End If

        If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultInsertMode <> newVal Then
            GlobalSupport.GlobalSupport_Variables.oSettings.DefaultInsertMode = newVal
            GlobalSupport.GlobalSupport_Variables.oSettings.Save()
        End If
    End Sub

    Public Sub Handler_UseAltColorsChanged(oldVal As Boolean, newVal As Boolean)
        Console.WriteLine("Handler_UseAltColorsChanged: " & newVal)

        Application.UseWaitCursor = True

        If FntMgr.UseAltColors <> newVal Then
            FntMgr.UseAltColors = newVal
        End If

        FntMgr.selmnuAltCol.Checked = newVal

        ' The current font is rebuilt with the new alternate-colour flag.
        Dim currSet As FntMgr_FontCharSet = FntMgr.CurrFont.Font
        ' A new font is built from the current character set with the new flag, replacing the
        ' current one.
        FntMgr.CurrFont = New FntMgr.SystemFont(currSet, newVal, Nothing)
        ActiveCanvas.Invalidate()
        Me.Invalidate()

        SetFocus()

        ' Pending input is handled before the settings save and cache reset below.
        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

        Application.UseWaitCursor = False

        If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultAlternateColors <> newVal Then
            GlobalSupport.GlobalSupport_Variables.oSettings.DefaultAlternateColors = newVal
            GlobalSupport.GlobalSupport_Variables.oSettings.Save()
        End If



        ' Cells painted during DoEvents were cached in the pages' old colours: start the shared
        ' cache afresh before the pages take the new font.
        FntMgr.InitFontCharBuffer()
        RefreshCanvases(True)
        ' The colour panel takes the palette the pages have now.
        ColorSelection1.UpdateActiveCanvas(ActiveCanvas)
        EditToolRefresh()

    End Sub

    ''' <summary>
    ''' This handler does nothing with the pause change.
    ''' </summary>
    Public Sub Handler_PauseTimerChanged(oldVal As Boolean, newVal As Boolean)

    End Sub

    ''' <summary>
    ''' The default is saved before the colour selector is updated, and key input and focus return
    ''' only once loading is over.
    ''' </summary>
    Public Sub Handler_BlinkOnChanged(oldVal As Boolean, newVal As Boolean)
        If GlobalSupport.GlobalSupport_Variables.oSettings.DefaultBlinkOn <> newVal Then
            GlobalSupport.GlobalSupport_Variables.oSettings.DefaultBlinkOn = newVal
            GlobalSupport.GlobalSupport_Variables.oSettings.Save()
        End If
        If ColorSelection1.BlinkOn <> newVal Then
            ColorSelection1.BlinkOn = newVal
        End If

        If Not bLoading Then
            ResumeKeyInput()
            SetFocus()
        End If

    End Sub

    ''' <summary>
    ''' The tool's cursor is always stored as the global cursor, but the canvas cursor changes only
    ''' when the tool supplies one.
    ''' </summary>
    Public Sub ToolCursorUpdate(ByVal Sender As Object, ByVal e As System.EventArgs)
        GlobalSupport.GlobalSupport_Variables.oPaintSettings.GlobalCursor = DirectCast(Sender, IEditTool).DefaultToolCursor
        If DirectCast(Sender, IEditTool).DefaultToolCursor Is Nothing = False Then
            ActiveCanvas.Cursor = DirectCast(Sender, IEditTool).DefaultToolCursor
        End If
    End Sub

    ''' <summary>
    ''' The sender must implement IEditTool, since the cast fails otherwise; its current properties
    ''' are stored through the shared tool collection.
    ''' </summary>
    Public Sub ToolPropertiesUpdate(ByVal Sender As Object, ByVal e As System.EventArgs)
        GlobalSupport.GlobalSupport_Variables.oEditTools.SavePropertiesForTool(DirectCast(Sender, IEditTool))
    End Sub

End Class
