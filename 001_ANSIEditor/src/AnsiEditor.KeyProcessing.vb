' Turns one keystroke into an editor action on the active canvas, the paint settings or the main
' window. KeyProcessing is the single entry point for a keystroke: a printable character arrives
' in c, and a non-character key arrives only as the virtual key code k. Character keys are sorted
' by which of Ctrl, Shift and Alt are held. Other keys are sorted by key code: numpad digits,
' navigation and editing keys, and F1 to F12. Most actions go to ActiveCanvas, oPaintSettings or
' oMain, and oMain gets the focus back after every keystroke.
Imports System.Runtime.Serialization.Formatters.Binary
Imports Ionic.Zip
Imports System.Runtime.InteropServices
Imports ANSI_Editor.GlobalSupport
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Imports TorvoNor
Imports ANSI_Editor.ANSIEditorSDK


Partial Public Class AnsiEditor
    Inherits KeyboardAndMouseV3

    ''' <summary>
    ''' Dispatches one keystroke. When c is not empty it is treated as a typed character and k is
    ''' ignored; when c is empty only k, the Windows virtual key code, is examined. The shift, alt
    ''' and ctrl flags are compared as an exact combination, so a shortcut defined for Ctrl alone
    ''' does not fire while Shift or Alt is also held. NumLock is accepted but no branch reads it,
    ''' so numpad digits that arrive as virtual keys are handled the same whichever way NumLock is
    ''' set.
    ''' </summary>
    Private Sub KeyProcessing(ByVal k As Integer, ByVal c As String, ByVal shift As Boolean, ByVal alt As Boolean, ByVal ctrl As Boolean,
                              ByVal NumLock As Boolean)
        Dim oCursorLocation As Point

        oCursorLocation = ActiveCanvas.CursorLocation
        ' Every keystroke switches the canvas control type to DataEntry before any branch runs.
        ' This happens even when the key combination ends up doing nothing.
        ActiveCanvas.CtrlType = eControlType.DataEntry
        ' A non-empty c means the keyboard layer resolved the key to a character. Ctrl and Alt
        ' combinations are matched against that character here, not against the key code.
        If c <> "" Then
            ' Ctrl alone. Only the exact combination Ctrl without Shift or Alt reaches these
            ' cases; Ctrl+Shift is handled further down and Ctrl+Alt does nothing.
            If ctrl = True And shift = False And alt = False Then
                '*************************************************************************************************************************************
                'CTRL ONLY "KEYS"
                '*************************************************************************************************************************************
                Select Case c
                    ' Ctrl+Space writes character 0 at the cursor, and only while ShowHardSpaces
                    ' is on; with hard spaces hidden the key is ignored. The second argument is
                    ' False here, while ordinary typing passes True.
                    Case " "
                        If ActiveCanvas.ShowHardSpaces = True Then
                            ActiveCanvas.CharAtCursorPosition(0, False)
                        End If
                    Case "c"
                        ' Clearing is destructive, so it runs only after the user answers Yes in a
                        ' modal confirmation box; any other answer leaves the canvas unchanged.
                        If MsgBox("Are you sure that you want to clear the current screen/character?", MsgBoxStyle.YesNo, "Clear screen/character") = MsgBoxResult.Yes Then
                            ActiveCanvas.ClearScreen()
                        End If
                    Case "i"    'Insert line
                        ActiveCanvas.InsertLine()
                    ' Paste prefers plain text from the system clipboard. Only when no text format
                    ' is on the clipboard does it fall back to the in-process ClipBoardDataObject
                    ' holding a copied character area.
                    Case "v"
                        If Clipboard.ContainsData(DataFormats.Text) = True Then
                            Dim sText As String
                            sText = My.Computer.Clipboard.GetData(DataFormats.Text)
                            ' An empty text string is ignored, so pasting an empty text clipboard
                            ' neither inserts anything nor falls through to the area paste.
                            If sText <> "" Then
                                ActiveCanvas.InsertText(sText)
                            End If
                        Else
                            If ClipBoardDataObject IsNot Nothing Then
                                ' The area paste only accepts objects implementing
                                ' IScreenCharPage; any other type held in ClipBoardDataObject is
                                ' ignored.
                                If TypeOf ClipBoardDataObject Is IScreenCharPage Then
                                    Try
                                        ' PasteArea reads oPaintSettings.SavedAreaData, so the
                                        ' cast object must be stored there first. If the cast or
                                        ' the paste throws, SavedAreaData is reset to Nothing so
                                        ' no partly set paste buffer stays behind.
                                        oPaintSettings.SavedAreaData = DirectCast(ClipBoardDataObject, IScreenCharPage)
                                        ActiveCanvas.PasteArea()
                                    Catch ex As Exception
                                        oPaintSettings.SavedAreaData = Nothing
                                    End Try

                                End If
                            End If
                        End If
                    Case "y" 'Delete line
                        ActiveCanvas.DeleteLine()
                    ' Both letter cases are accepted so the shortcut works however the character
                    ' reached c.
                    Case "z", "Z"
                        ActiveCanvas.Undo()
                    Case Else
                        ' isExecuting stops a second Ctrl shortcut from starting while one of the
                        ' handlers below is still running, for instance while a dialog it opened
                        ' lets more keys arrive. It is set before the handler runs and cleared
                        ' only after both Select blocks finish.
                        If isExecuting = False Then
                            isExecuting = True
                            ' The menu shortcuts in this block, from settings to save, are all
                            ' withheld while the font manager is in edit mode. Each one invokes
                            ' the same click handler as the matching oMain menu item and passes
                            ' that item as the sender.
                            If oPaintSettings.FontManagerEditMode = False Then
                                Select Case c
                                    Case "0"
                                        oMain.toolMnuSettings_Click(oMain.toolMnuSettings, EventArgs.Empty)
                                    Case "5"
                                        oMain.LaunchATEViewerToolStripMenuItem_Click(oMain.LaunchATEViewerToolStripMenuItem, EventArgs.Empty)
                                    Case "3"
                                        oMain.TDFFontsToolToolStripMenuItem_Click(oMain.TDFFontsToolToolStripMenuItem, EventArgs.Empty)
                                    Case "4"
                                        oMain.SystemFontsToolToolStripMenuItem_Click(oMain.SystemFontsToolToolStripMenuItem, EventArgs.Empty)
                                    Case "9"
                                        oMain.toolmnuRemapColors_Click(oMain.toolmnuRemapColors, EventArgs.Empty)
                                    Case "8"
                                        oMain.SixteenColorsnetBrowserToolStripMenuItem_Click(oMain.SixteenColorsnetBrowserToolStripMenuItem, EventArgs.Empty)
                                    Case "7"
                                        oMain.mnuAbout_Click(oMain.toolmnuAbout, EventArgs.Empty)
                                    Case "6"
                                        oMain.toolmnuListOfChanges_Click(oMain.toolmnuListOfChanges, EventArgs.Empty)
                                    Case "a"
                                        oMain.mnuSaveAs_Click(oMain.toolmnuSaveAs, EventArgs.Empty)
                                    Case "e"
                                        oMain.toolmnuSelectFont_Click(oMain.toolmnuSelectFont, EventArgs.Empty)
                                    Case "f"
                                        oMain.toolmnuFontManager_Click(oMain.toolmnuFontManager, EventArgs.Empty)
                                    Case "h"
                                    Case "k"
                                        oMain.mnuShortcuts_Click(oMain.toolmnuShortCuts, EventArgs.Empty)
                                    Case "l", "o"
                                        oMain.mnuOpenFile_Click(oMain.toolmnuOpenFile, EventArgs.Empty)
                                    Case "m"
                                        oMain.mnuSauce_Click(oMain.toolmnuSauce, EventArgs.Empty)
                                    Case "n"
                                        oMain.mnuNew_Click(oMain.toolmnuNewFile, EventArgs.Empty)
                                    Case "r"
                                        oMain.toolmnuRemoveSauce_Click(oMain.toolmnuRemoveSauce, EventArgs.Empty)
                                    Case "s"
                                        oMain.mnuSaveFile_Click(oMain.toolmnuSave, EventArgs.Empty)
                                    Case "t"
                                        oMain.toolmnuStandardFont_Click(oMain.toolmnuStandardFont, EventArgs.Empty)
                                    Case "w"
                                        oMain.toolmnuSetWidth_Click(oMain.toolMnuSetHeight, EventArgs.Empty)
                                End Select
                            End If
                            ' This second block runs whether or not the font manager is in edit
                            ' mode. That is why Ctrl+1, Ctrl+2 and Ctrl+G still work there while
                            ' the menu shortcuts above are blocked.
                            Select Case c
                                Case "1"
                                    ' Ctrl+1 flips the font manager's UseAltColors flag each time
                                    ' it is pressed, so pressing it twice restores the original
                                    ' setting.
                                    Fonts.FntMgr.UseAltColors = Not Fonts.FntMgr.UseAltColors
                                Case "2"
                                    ' The ice colors handler is called with Nothing as the sender,
                                    ' unlike the menu shortcuts above, which pass their menu item.
                                    oMain.toolmnuIceColors_Click(Nothing, EventArgs.Empty)
                                Case "g"
                                    ' Ctrl+G calls this class's own grid handler rather than one
                                    ' on oMain.
                                    mnuGrid_Click(toolmnuGrid, EventArgs.Empty)
                            End Select
                            isExecuting = False
                        End If
                End Select
            ElseIf ctrl = True And shift = True And alt = False Then
                '********************************************************
                '      CTRL SHIFT ONLY "KEYS"
                '********************************************************
                Select Case c
                    ' Ctrl+Shift+Z is the only Ctrl+Shift shortcut and runs redo; both letter
                    ' cases are accepted, as with undo.
                    Case "z", "Z"
                        ActiveCanvas.ReDo()
                End Select
            ElseIf ctrl = True And shift = False And alt = True Then
            ElseIf ctrl = False And shift = False And alt = True Then
                '*************************************************************************************************************************************
                'ALT ONLY "KEYS"
                '*************************************************************************************************************************************
                Select Case c
                    ' Alt plus a digit selects the tool whose index equals that digit. For
                    ' example, Alt+4 calls SelectToolByIndex(4), so the ten digits cover tool
                    ' indexes 0 through 9.
                    Case "0"
                        oMain.pToolSelection.SelectToolByIndex(0)
                    Case "1"
                        oMain.pToolSelection.SelectToolByIndex(1)
                    Case "2"
                        oMain.pToolSelection.SelectToolByIndex(2)
                    Case "3"
                        oMain.pToolSelection.SelectToolByIndex(3)
                    Case "4"
                        oMain.pToolSelection.SelectToolByIndex(4)
                    Case "5"
                        oMain.pToolSelection.SelectToolByIndex(5)
                    Case "6"
                        oMain.pToolSelection.SelectToolByIndex(6)
                    Case "7"
                        oMain.pToolSelection.SelectToolByIndex(7)
                    Case "8"
                        oMain.pToolSelection.SelectToolByIndex(8)
                    Case "9"
                        oMain.pToolSelection.SelectToolByIndex(9)
                    Case "c"
                        ' Alt+C closes the current document through the main window's close
                        ' handler, but not while the font manager is in edit mode.
                        If oPaintSettings.FontManagerEditMode = False Then
                            oMain.mnuClose_Click(oMain.toolmnuClose, EventArgs.Empty)
                        End If
                End Select
            ElseIf ctrl = False And shift = True And alt = True Then
            ElseIf ctrl = False And shift = False And alt = False Then
                '*************************************************************************************************************************************
                'NO CTRL OR SHIFT OR ALT "KEYS"
                '*************************************************************************************************************************************
                If c.Length = 1 Then
                    ' While the font manager list is active and not being edited, the keyboard
                    ' drives the list instead of the canvas. Space sends Enter to the list, all
                    ' other characters are dropped, and any exception from the list is swallowed
                    ' so a keystroke cannot stop the editor.
                    If oPaintSettings.FontManagerActive = True And oPaintSettings.FontManagerEditMode = False Then
                        If c = " " Then
                            Try
                                ActiveTab.TabStripPage.FontList.items.ProcessKey(eControlKeys.Enter)
                            Catch ex As Exception

                            End Try

                        End If
                    Else
                        ' Characters go to the canvas only while it has focus, so typing aimed at
                        ' another control never writes onto the drawing.
                        If ActiveCanvas.Focused Then
                            ' In font draw mode the character is treated as a glyph index into
                            ' DrawFont instead of being written as itself.
                            If bFontDrawMode = True And oPaintSettings.FontManagerEditMode = False Then
                                Dim iFntPos As Byte = Asc(c)
                                ' Only codes 32 to 127 are drawn from the font, which leaves out
                                ' control codes and the upper half. For example, "A" gives Asc 65
                                ' and draws glyph 65, while a character with code 200 is ignored
                                ' in this mode.
                                If iFntPos > 31 And iFntPos < 128 Then
                                    ActiveCanvas.DrawCharFromFont(DrawFont, iFntPos)
                                End If
                            Else
                                ' Outside font draw mode the character's code is written at the
                                ' cursor. Passing True separates typed input from the hard-space
                                ' write done by Ctrl+Space.
                                ActiveCanvas.CharAtCursorPosition(Asc(c), True)
                            End If
                        End If
                    End If
                End If
            ElseIf ctrl = False And shift = True And alt = False Then
                '*************************************************************************************************************************************
                'SHIFT ONLY "KEYS"
                '*************************************************************************************************************************************
                If c.Length = 1 Then
                    If ActiveCanvas.Focused Then
                        ' The font glyph path here uses the same 32 to 127 range as plain typing.
                        If bFontDrawMode = True And oPaintSettings.FontManagerEditMode = False Then
                            Dim iFntPos As Byte = Asc(c)
                            If iFntPos > 31 And iFntPos < 128 Then
                                ActiveCanvas.DrawCharFromFont(DrawFont, iFntPos)
                                ' After a glyph is drawn with Shift held, the canvas is also
                                ' flagged as having unsaved changes.
                                ActiveCanvas.UnsavedChanges = True
                            End If
                        Else
                            ' Shifted characters, usually capitals or symbols, are written at the
                            ' cursor as typed text.
                            ActiveCanvas.CharAtCursorPosition(Asc(c), True)
                        End If
                    End If
                End If
            End If
        Else
            ' With no character in c, the key is identified by its virtual key code alone.
            ' Modifiers then select variants inside each case.
            Select Case k
                '****************************************************************************************************************************************************
                '                                NUMPAD KEYS
                '****************************************************************************************************************************************************
                Case VK_NUMPAD0
                    ' Numpad digits pick colors. Without Ctrl the digit sets ForeColor, with Ctrl
                    ' it sets BackColor, and Alt adds 10. For example, Ctrl+Alt+Numpad0 asks for
                    ' background 10, and plain Numpad0 sets foreground 0.
                    If ctrl = True Then
                        If alt = True Then
                            'Background color
                            If oPaintSettings.BackColor <> 10 And oPaintSettings.UseIceColors = True Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 10
                                End If
                            End If
                        Else
                            'Background color
                            If oPaintSettings.BackColor <> 0 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 0
                                End If
                            End If
                        End If
                    Else
                        If alt = True Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 10 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 10
                                End If
                            End If
                        Else
                            'Foreground color
                            If oPaintSettings.ForeColor <> 0 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 0
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD1
                    If ctrl = True Then
                        ' Same pattern as Numpad0 with an offset of one: Ctrl+Alt gives background
                        ' 11 when UseIceColors is on, Ctrl gives background 1, Alt gives
                        ' foreground 11, and no modifier gives foreground 1.
                        If alt = True Then
                            'Background color
                            If oPaintSettings.BackColor <> 11 And oPaintSettings.UseIceColors = True Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 11
                                End If
                            End If
                        Else
                            'Background color
                            If oPaintSettings.BackColor <> 1 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 1
                                End If
                            End If
                        End If
                    Else
                        If alt = True Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 11 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 11
                                End If
                            End If
                        Else
                            'Foreground color
                            If oPaintSettings.ForeColor <> 1 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 1
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD2
                    If ctrl = True Then
                        ' Numpad2 maps to 2, or to 12 with Alt, following the same background and
                        ' foreground rules.
                        If alt = True Then
                            'Background color
                            If oPaintSettings.BackColor <> 12 And oPaintSettings.UseIceColors = True Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 12
                                End If
                            End If
                        Else
                            'Background color
                            If oPaintSettings.BackColor <> 2 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 2
                                End If
                            End If
                        End If
                    Else
                        If alt = True Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 12 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 12
                                End If
                            End If
                        Else
                            'Foreground color
                            If oPaintSettings.ForeColor <> 2 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 2
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD3
                    If ctrl = True Then
                        ' Numpad3 maps to 3, or to 13 with Alt.
                        If alt = True Then
                            'Background color
                            If oPaintSettings.BackColor <> 13 And oPaintSettings.UseIceColors = True Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 13
                                End If
                            End If
                        Else
                            'Background color
                            If oPaintSettings.BackColor <> 3 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 3
                                End If
                            End If
                        End If
                    Else
                        If alt = True Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 13 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 13
                                End If
                            End If
                        Else
                            'Foreground color
                            If oPaintSettings.ForeColor <> 3 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 3
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD4
                    If ctrl = True Then
                        ' Numpad4 maps to 4, or to 14 with Alt.
                        If alt = True Then
                            'Background color
                            If oPaintSettings.BackColor <> 14 And oPaintSettings.UseIceColors = True Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 14
                                End If
                            End If
                        Else
                            'Background color
                            If oPaintSettings.BackColor <> 4 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 4
                                End If
                            End If
                        End If
                    Else
                        If alt = True Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 14 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 14
                                End If
                            End If
                        Else
                            'Foreground color
                            If oPaintSettings.ForeColor <> 4 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 4
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD5
                    If ctrl = True Then
                        ' Numpad5 maps to 5, or to 15 with Alt. This is the highest color the Alt
                        ' offset produces.
                        If alt = True Then
                            'Background color
                            If oPaintSettings.BackColor <> 15 And oPaintSettings.UseIceColors = True Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 15
                                End If
                            End If
                        Else
                            'Background color
                            If oPaintSettings.BackColor <> 5 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 5
                                End If
                            End If
                        End If
                    Else
                        If alt = True Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 15 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 15
                                End If
                            End If
                        Else
                            'Foreground color
                            If oPaintSettings.ForeColor <> 5 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 5
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD6
                    If ctrl = True Then
                        ' From Numpad6 upward the Alt variants are not handled. Alt+Numpad6 with
                        ' or without Ctrl changes nothing, so 16 and above are never produced.
                        If alt = False Then
                            'Background color
                            If oPaintSettings.BackColor <> 6 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 6
                                End If
                            End If
                        End If
                    Else
                        If alt = False Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 6 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 6
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD7
                    If ctrl = True Then
                        ' Numpad7 sets color 7 and has no Alt variant. Background 7 is the last
                        ' value accepted without the UseIceColors check.
                        If alt = False Then
                            'Background color
                            If oPaintSettings.BackColor <> 7 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 7
                                End If
                            End If
                        End If
                    Else
                        If alt = False Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 7 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 7
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD8
                    If ctrl = True Then
                        If alt = False Then
                            'Background color
                            If oPaintSettings.BackColor <> 8 And oPaintSettings.UseIceColors = True Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 8
                                End If
                            End If
                        End If
                    Else
                        If alt = False Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 8 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 8
                                End If
                            End If
                        End If
                    End If
                Case VK_NUMPAD9
                    If ctrl = True Then
                        If alt = False Then
                            'Background color
                            If oPaintSettings.BackColor <> 9 And oPaintSettings.UseIceColors = True Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.BackColor = 9
                                End If
                            End If
                        End If
                    Else
                        If alt = False Then
                            'Foreground color
                            If oPaintSettings.ForeColor <> 9 Then
                                'Only if we are not in the command mode and are editing on the canvas
                                If ActiveCanvas.ASCIIMode = False Then
                                    oPaintSettings.ForeColor = 9
                                End If
                            End If
                        End If
                    End If
                Case VK_ESCAPE
                    Dim oPage As Page
                    ' Escape cancels a running animation on the active page. It requires
                    ' ActiveCanvas to be a Page, because DirectCast throws when the runtime type
                    ' does not match. It does nothing when there is no canvas or no oAnsi object.
                    If ActiveCanvas Is Nothing = False Then
                        oPage = DirectCast(ActiveCanvas, Page)
                        If oPage.oAnsi Is Nothing = False Then
                            oPage.oAnsi.CancelAnimation()
                        End If
                    End If
                Case VK_INSERT
                    ' Insert toggles the local InsertOn flag and copies the new value into the
                    ' paint settings, so both always hold the same insert state after the key.
                    InsertOn = Not InsertOn
                    oPaintSettings.InsertModeOn = InsertOn
                Case VK_UP
                    ' Up arrow with neither Ctrl nor Alt. It moves the font list selection while
                    ' the list is active and not in edit mode; otherwise it moves the canvas
                    ' cursor one line.
                    If ctrl = False Then
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas

                            If oPaintSettings.FontManagerActive = True And oPaintSettings.FontManagerEditMode = False Then
                                Try
                                    ActiveTab.TabStripPage.FontList.items.ProcessKey(eControlKeys.up)
                                Catch ex As Exception
                                End Try

                            Else
                                ActiveCanvas.CursorLineUp(1)
                                ' With Shift held the cursor still moves, but this code does not
                                ' repaint the canvas. The same Shift rule applies to Down, Left,
                                ' Right, Home and End.
                                If shift = False Then
                                    ActiveCanvas.Invalidate()
                                End If
                            End If
                        End If
                    End If
                Case VK_DOWN
                    If ctrl = False Then
                        If alt = False Then
                            ' Down arrow mirrors Up: the font list when it is active and not in
                            ' edit mode, otherwise the canvas cursor moves one line down.
                            If oPaintSettings.FontManagerActive = True And oPaintSettings.FontManagerEditMode = False Then
                                Try
                                    ActiveTab.TabStripPage.FontList.items.ProcessKey(eControlKeys.down)
                                Catch ex As Exception

                                End Try
                            Else
                                'Only if command mode is not enabled and we are busy editing on the catvas
                                ActiveCanvas.CursorLineDown(1)
                                If shift = False Then
                                    ActiveCanvas.Invalidate()
                                End If
                            End If
                        End If
                    End If
                Case VK_LEFT
                    ' Ctrl+Left deletes a column and Ctrl+Right inserts one. Both run only without
                    ' Alt and Shift, and neither repaints here.
                    If ctrl = True Then
                        If alt = False And shift = False Then
                            ActiveCanvas.DeleteColumn()
                        End If
                    Else
                        If alt = False Then
                            ' Plain or shifted Left moves the cursor back one cell. The font list
                            ' is not consulted for horizontal movement.
                            ActiveCanvas.DecrementCursorPosition(1)
                            If shift = False Then
                                ActiveCanvas.Invalidate()
                            End If
                        End If
                    End If
                Case VK_RIGHT
                    If ctrl = True Then
                        If alt = False And shift = False Then
                            ActiveCanvas.InsertColumn()
                        End If
                    Else
                        If alt = False Then
                            ' Right moves the cursor forward one cell under the same rules as
                            ' Left.
                            ActiveCanvas.IncrementCursorPosition(1)
                            If shift = False Then
                                ActiveCanvas.Invalidate()
                            End If
                        End If
                    End If
                Case VK_TAB
                    If ctrl = False Then
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas
                            If shift = False Then
                                ' Tab moves forward and Shift+Tab moves back by SelTabStop cells.
                                ' For example, with SelTabStop set to 8 a Tab advances the cursor
                                ' eight cells. Both directions repaint.
                                ActiveCanvas.IncrementCursorPosition(SelTabStop)
                                ActiveCanvas.Invalidate()
                            Else
                                ActiveCanvas.DecrementCursorPosition(SelTabStop)
                                ActiveCanvas.Invalidate()
                            End If
                        End If
                    End If
                Case VK_HOME
                    ' Ctrl+Home jumps with CursorHome, while Home without Ctrl goes to the start
                    ' of the current line. Ctrl+Home ignores Alt, and it repaints only when Shift
                    ' is not held.
                    If ctrl = True Then
                        ActiveCanvas.CursorHome()
                        If shift = False Then
                            ActiveCanvas.Invalidate()
                        End If
                    Else
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas
                            If shift = False Then
                                ' Plain Home goes to the font list while the list is active and
                                ' not in edit mode. Shift+Home skips that test and always moves
                                ' the canvas cursor, without repainting.
                                If oPaintSettings.FontManagerActive = True And oPaintSettings.FontManagerEditMode = False Then
                                    Try
                                        ActiveTab.TabStripPage.FontList.items.ProcessKey(eControlKeys.Home)
                                    Catch ex As Exception

                                    End Try

                                Else
                                    ActiveCanvas.CursorBeginOfLine()
                                    ActiveCanvas.Invalidate()
                                End If
                            Else
                                ActiveCanvas.CursorBeginOfLine()
                            End If
                        End If
                    End If
                Case VK_END
                    ' End mirrors Home. Ctrl+End uses CursorEnd, and plain End goes to the end of
                    ' the line or to the font list.
                    If ctrl = True Then
                        ActiveCanvas.CursorEnd()
                        If shift = False Then
                            ActiveCanvas.Invalidate()
                        End If
                    Else
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas
                            If shift = False Then
                                ' The font list check applies only when Shift is not held;
                                ' Shift+End always acts on the canvas and does not repaint.
                                If oPaintSettings.FontManagerActive = True And oPaintSettings.FontManagerEditMode = False Then
                                    Try
                                        ActiveTab.TabStripPage.FontList.items.ProcessKey(eControlKeys.End)
                                    Catch ex As Exception

                                    End Try

                                Else
                                    ActiveCanvas.CursorEndOfLine()
                                    ActiveCanvas.Invalidate()
                                End If
                            Else
                                ActiveCanvas.CursorEndOfLine()
                            End If
                        End If
                    End If
                Case VK_PRIOR
                    If ctrl = False Then
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas
                            If shift = False Then
                                ' PageUp and PageDown respond only with no modifiers. They scroll
                                ' the font list when it is active, and otherwise scroll the canvas
                                ' unless the font manager is in edit mode.
                                If oPaintSettings.FontManagerActive = True And oPaintSettings.FontManagerEditMode = False Then
                                    Try
                                        ActiveTab.TabStripPage.FontList.items.ProcessKey(eControlKeys.PageUp)
                                    Catch ex As Exception

                                    End Try

                                Else
                                    If oPaintSettings.FontManagerEditMode = False Then
                                        ' Paging changes which part of the canvas is visible, so
                                        ' the canvas is repainted right after the move.
                                        ActiveCanvas.PageUp()
                                        ActiveCanvas.Invalidate()
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case VK_NEXT
                    If ctrl = False Then
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas
                            If shift = False Then
                                If oPaintSettings.FontManagerActive = True And oPaintSettings.FontManagerEditMode = False Then
                                    Try
                                        ActiveTab.TabStripPage.FontList.items.ProcessKey(eControlKeys.PageDown)
                                    Catch ex As Exception

                                    End Try

                                Else
                                    If oPaintSettings.FontManagerEditMode = False Then
                                        ' PageDown follows the PageUp rules, moving the other way.
                                        ActiveCanvas.PageDown()
                                        ActiveCanvas.Invalidate()
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case VK_DELETE
                    If ctrl = False Then
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas
                            If shift = False Then
                                ' Delete removes the character at the cursor (Backspace passes
                                ' True). It has no font draw branch, so it acts the same in font
                                ' draw mode.
                                ActiveCanvas.BackSpaceDelete(False)
                                ' The repaint follows the delete directly, so the removed
                                ' character disappears from the view right away.
                                ActiveCanvas.Invalidate()
                            End If
                        End If
                    End If
                Case VK_BACK
                    If ctrl = False Then
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas
                            If shift = False Then
                                ' In font draw mode Backspace passes code 8 to DrawCharFromFont
                                ' instead of deleting a cell, which bypasses the 32 to 127 range
                                ' applied to typed characters. Otherwise BackSpaceDelete(True)
                                ' removes the character before the cursor.
                                If bFontDrawMode = True And oPaintSettings.FontManagerEditMode = False Then
                                    ActiveCanvas.DrawCharFromFont(DrawFont, 8)
                                Else
                                    ActiveCanvas.BackSpaceDelete(True)
                                End If
                                ' Both Backspace paths end with a repaint. Any Ctrl, Alt or Shift
                                ' combination with Backspace does nothing.
                                ActiveCanvas.Invalidate()
                            End If
                        End If
                    End If
                Case VK_RETURN
                    If ctrl = False Then
                        If alt = False Then
                            'Only if command mode is not enabled and we are busy editing on the catvas
                            If shift = False Then
                                ' In font draw mode Enter passes code 13 to DrawCharFromFont.
                                ' Otherwise it breaks the line at the cursor with BreakNewLine,
                                ' and both paths then repaint.
                                If bFontDrawMode = True And oPaintSettings.FontManagerEditMode = False Then
                                    ActiveCanvas.DrawCharFromFont(DrawFont, 13)
                                Else
                                    ActiveCanvas.BreakNewLine()
                                End If
                                ActiveCanvas.Invalidate()
                            End If
                        End If
                    End If
                '****************************************************************************************************************************************************
                '                                FUNCTIONAL KEYS
                '****************************************************************************************************************************************************
                Case VK_F1
                    ' Ctrl+F1 through Ctrl+F10 select character set 0 through 9, ignoring Alt and
                    ' Shift. For example, Ctrl+F3 makes set 2 current.
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 0 Then
                            oPaintSettings.CharSet = 0
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' Plain F1 through F10 write slot 0 through 9 of the current
                                ' character set at the cursor. For example, with CharSet 2,
                                ' pressing F5 writes aCharSets(2)(4). Alt or Shift with an F key
                                ' does nothing.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(0), True)
                            End If
                        End If
                    End If
                Case VK_F2
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 1 Then
                            oPaintSettings.CharSet = 1
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F2 writes slot 1 of the current set, and Ctrl+F2 selects set 1.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(1), True)
                            End If
                        End If
                    End If
                Case VK_F3
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 2 Then
                            oPaintSettings.CharSet = 2
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F3 writes slot 2, and Ctrl+F3 selects set 2.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(2), True)
                            End If
                        End If
                    End If
                Case VK_F4
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 3 Then
                            oPaintSettings.CharSet = 3
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F4 writes slot 3, and Ctrl+F4 selects set 3. Alt+F4 is ignored
                                ' here.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(3), True)
                            End If
                        End If
                    End If
                Case VK_F5
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 4 Then
                            oPaintSettings.CharSet = 4
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F5 writes slot 4, and Ctrl+F5 selects set 4.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(4), True)
                            End If
                        End If
                    End If
                Case VK_F6
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 5 Then
                            oPaintSettings.CharSet = 5
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F6 writes slot 5, and Ctrl+F6 selects set 5.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(5), True)
                            End If
                        End If
                    End If
                Case VK_F7
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 6 Then
                            oPaintSettings.CharSet = 6
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F7 writes slot 6, and Ctrl+F7 selects set 6.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(6), True)
                            End If
                        End If
                    End If
                Case VK_F8
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 7 Then
                            oPaintSettings.CharSet = 7
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F8 writes slot 7, and Ctrl+F8 selects set 7.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(7), True)
                            End If
                        End If
                    End If
                Case VK_F9
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 8 Then
                            oPaintSettings.CharSet = 8
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F9 writes slot 8, and Ctrl+F9 selects set 8.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(8), True)
                            End If
                        End If
                    End If
                Case VK_F10
                    If ctrl = True Then
                        If oPaintSettings.CharSet <> 9 Then
                            oPaintSettings.CharSet = 9
                        End If
                    Else
                        If alt = False Then
                            If shift = False Then
                                ' F10 writes slot 9, and Ctrl+F10 selects set 9, which is the
                                ' highest set a shortcut can choose.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(9), True)
                            End If
                        End If
                    End If
                Case VK_F11
                    ' F11 and F12 have no set-selection variant. Unmodified, they write slots 10
                    ' and 11, so each selectable character set must hold at least twelve entries.
                    If ctrl = False Then
                        If alt = False Then
                            If shift = False Then
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(10), True)
                            End If
                        End If
                    End If
                Case VK_F12
                    If ctrl = False Then
                        If alt = False Then
                            If shift = False Then
                                ' F12 writes slot 11, the last slot reachable from the keyboard.
                                ActiveCanvas.CharAtCursorPosition(aCharSets(oPaintSettings.CharSet)(11), True)
                            End If
                        End If
                    End If
            End Select

        End If
        ' Every keystroke ends here, whatever branch ran. Focus goes back to the main window,
        ' including after a shortcut opened a dialog or the font list took the key.
        oMain.SetFocus()
    End Sub


End Class
