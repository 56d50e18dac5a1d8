' Routes toolbar, icon and menu clicks to font-editing actions, keeps the grid of character check
' boxes in step with the loaded font, and tracks which character is selected. PerformAction maps
' the clicked control's name to an eAction and raises ActionTriggered, first changing Mode or
' CopyFontMode for a few commands. UpdateLetters shows, hides and checks boxes c33 to c126 from
' the font's CHARS table and then sets SelectedChar. SelectChar and RevertSelectChar share
' _SelectedChar, _PreviousChar and _PreviousPreviousChar as a short history, and each recolors the
' box it leaves and the box it enters. charselected passes a clicked box's Tag into SelectChar.
Imports ANSI_Editor.sFontFunctions
Imports ANSI_Editor.SupportingFunctions.InterfaceRoutines
Imports ANSI_Editor.GlobalData
Imports ANSI_Editor.GlobalSupport



Partial Public Class AnsiFontEditPanel
    Inherits System.Windows.Forms.Panel


#Region "Canvas Commands"
    ''' <summary>
    ''' Both sender.Name and every Case label are lowercased, so the match ignores case. A button,
    ''' its icon twin and its menu item share one Case. A name that matches no Case does nothing.
    ''' Because sender is late-bound, a sender without a Name member fails at run time.
    ''' </summary>
    Public Sub PerformAction(sender As Object, e As EventArgs)
        Dim Btn As String = sender.Name.ToString.ToLower



        Select Case Btn
            Case "toolmnuShowHardspaces".ToLower
                ' The menu item's check is flipped here and the setting is saved before the event
                ' is raised, so handlers read the already-saved value.
                MainModule.oMain.toolmnuShowHardspaces.Checked = Not MainModule.oMain.toolmnuShowHardspaces.Checked
                oSettings.ShowHardSpaces = MainModule.oMain.toolmnuShowHardspaces.Checked
                oSettings.Save()

                RaiseEvent ActionTriggered(Me, eAction.HrdSpc)
            Case "btnEditFont".ToLower, "btnIconEditFont".ToLower
                ' Mode changes before the event is raised so handlers see the new mode. SelectChar
                ' only acts while Mode is Edit.
                Mode = eMode.Edit

                RaiseEvent ActionTriggered(Me, eAction.EditFont)

            Case "btnEndEdit".ToLower, "btnIconEndEdit".ToLower, "toolmnuEndEditFont".ToLower
                Mode = eMode.View

                RaiseEvent ActionTriggered(Me, eAction.EndEdit)


            Case "btnSaveFont".ToLower, "btnIconSaveFont".ToLower, "toolmnuSaveFont".ToLower
                RaiseEvent ActionTriggered(Me, eAction.SaveFont)


            Case "btnSaveChar".ToLower, "btnIconSaveChar".ToLower, "toolmnuSaveCharacter".ToLower
                RaiseEvent ActionTriggered(Me, eAction.SaveChar)


            Case "btnAbortChar".ToLower, "btnIconAbortChar".ToLower, "toolmnuAbortEditChar".ToLower
                RaiseEvent ActionTriggered(Me, eAction.AbortEdit)

            Case "btnCopyChar".ToLower, "btnIconCopyChar".ToLower, "toolmnuCopyCharacter".ToLower
                ' The flag is set before raising so handlers of CopyChar see copy mode already on.
                ' AbortCopy below clears it the same way.
                CopyFontMode = True

                RaiseEvent ActionTriggered(Me, eAction.CopyChar)


            Case "btnAbortCopy".ToLower, "btnIconAbortCopy".ToLower, "toolmnuAbortCopyChar".ToLower
                CopyFontMode = False

                RaiseEvent ActionTriggered(Me, eAction.AbortCopy)


            Case "btnAddCol".ToLower, "btnIconAddCol".ToLower, "toolmnuAddColumn".ToLower
                RaiseEvent ActionTriggered(Me, eAction.AddCol)


            Case "btnAddRow".ToLower, "btnIconAddRow".ToLower, "toolmnuAddRow".ToLower
                RaiseEvent ActionTriggered(Me, eAction.AddRow)


            Case "btnDelCol".ToLower, "btnIconDelCol".ToLower, "toolmnuDeleteColumn".ToLower
                RaiseEvent ActionTriggered(Me, eAction.DelCol)


            Case "btnDelRow".ToLower, "btnIconDelRow".ToLower, "toolmnuDeleteRow".ToLower
                RaiseEvent ActionTriggered(Me, eAction.DelRow)

            Case "btnDeleteChar".ToLower, "btnIconDeleteChar".ToLower, "toolmnuDeleteCharacter".ToLower
                RaiseEvent ActionTriggered(Me, eAction.DelChar)

            Case "btnFntRemapCols".ToLower, "btnIconReMapColors".ToLower
                RaiseEvent ActionTriggered(Me, eAction.RemapColors)

            Case "btnFntDuplicate".ToLower, "btnIconDuplicateFont".ToLower
                RaiseEvent ActionTriggered(Me, eAction.Duplicate)

            Case "btnFntSavePrev".ToLower, "btnIconExportPreview".ToLower
                RaiseEvent ActionTriggered(Me, eAction.SavePreview)

            Case "btnFntDelete".ToLower, "btnIconDeleteFont".ToLower
                RaiseEvent ActionTriggered(Me, eAction.Delete)

            Case "btnFntExport".ToLower, "btnIconExportFont".ToLower
                RaiseEvent ActionTriggered(Me, eAction.ExportFont)


            Case "btnFntExportTDF".ToLower, "btnIconExportTDF".ToLower
                RaiseEvent ActionTriggered(Me, eAction.ExportTDF)

            Case "btnFntProperties".ToLower, "btnIconProperties".ToLower
                RaiseEvent ActionTriggered(Me, eAction.Properties)

            Case "btnFntUse".ToLower, "btnIconUseFont".ToLower
                RaiseEvent ActionTriggered(Me, eAction.Use)

            Case "btnFntRefreshPrev".ToLower, "btnIconRefreshPreview".ToLower
                RaiseEvent ActionTriggered(Me, eAction.Refresh)

        End Select


    End Sub

#End Region

#Region "Edit Character Commands"

    ''' <summary>
    ''' Index i covers the 94 printable codes as i + 33, so 0 is "!" (33) and 93 is "~" (126). Each
    ''' box is found by the name "c" plus that code.
    ''' </summary>
    Public Sub UpdateLetters()

        _FirstDefinedChar = -1

        For i As Integer = 0 To 93

            Dim IsHidden As Boolean = False

            If Not _AnsiFont Is Nothing Then
                ' When upper and lower case are flagged equal, ALLCASE picks a set to hide. Value
                ' 2 hides indices 32 to 57, which are codes 65 to 90. Value 1 hides 64 to 89,
                ' which are codes 97 to 122. Any other value hides nothing. A hidden box keeps its
                ' old Checked state.
                If _AnsiFont.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1 Then
                    Select Case _AnsiFont.ChunkData.AFNT.MAIN.ALLCASE
                        Case 2
                            If i >= 32 And i <= 57 Then IsHidden = True
                        Case 1
                            If i >= 64 And i <= 89 Then IsHidden = True
                    End Select
                End If

                If IsHidden Then
                    DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).Visible = False
                Else
                    DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).Visible = True
                    ' A defined character is checked and gets a lighter hover color. Only visible
                    ' boxes can become _FirstDefinedChar, so a defined but hidden case is never
                    ' chosen.
                    If _AnsiFont.ChunkData.AFNT.CHARS(i).DEFINED = 1 Then
                        DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).Checked = True
                        DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 225)

                        If _FirstDefinedChar = -1 Then
                            _FirstDefinedChar = i + 33
                        End If
                    Else
                        DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).Checked = False
                        DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).FlatAppearance.MouseOverBackColor = Color.Navy
                    End If
                End If

            Else
                ' With no font loaded, every box is shown unchecked, and the selection below falls
                ' back to "!".
                DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).Visible = True
                DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).Checked = False
                DirectCast(ControlByName("c" & (i + 33).ToString, pLetters, 3), CheckBox).FlatAppearance.MouseOverBackColor = Color.Navy

            End If

        Next

        ' For example, if only "A" (index 32) is defined, SelectedChar becomes 65. If none is
        ' defined, it becomes 33.
        If _FirstDefinedChar = -1 Then
            SelectedChar = Asc("!")
        Else
            SelectedChar = _FirstDefinedChar
        End If


    End Sub

    ''' <summary>
    ''' Steps the selection back one place in a two-entry history. _PreviousPreviousChar is left as
    ''' it is, so a second revert lands on that same character again. This routine neither checks
    ''' Mode nor raises SelectedCharChanged.
    ''' </summary>
    Public Sub RevertSelectChar()
        ' The box being left gets its unselected colors back. A value of -1 means nothing is
        ' selected, so there is no box to recolor.
        If _SelectedChar = -1 Then

        Else


            DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.BorderColor = Color.Gray
            DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).ForeColor = Color.White
            DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).BackColor = Color.Navy
            DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.CheckedBackColor = Color.FromArgb(64, 64, 225)

        End If

        ' Example: after selecting 65, then 66, then 67, the history is 67/66/65. One revert gives
        ' 66/65/65, and a second gives 65/65/65.
        _SelectedChar = _PreviousChar
        _PreviousChar = _PreviousPreviousChar

        ' If the history held -1, the selection becomes empty but _SelectedCharIdx keeps its
        ' previous value.
        If _SelectedChar = -1 Then

        Else
            _SelectedCharIdx = _SelectedChar - 33

            DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.BorderColor = Color.Yellow
            DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).ForeColor = Color.Yellow
            DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).BackColor = Color.DarkGreen
            DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.CheckedBackColor = Color.Green

        End If


    End Sub

    ''' <summary>
    ''' Does nothing outside Edit mode or when newChar is already selected, so SelectedCharChanged
    ''' fires only on a real change.
    ''' </summary>
    Public Overridable Sub SelectChar(ByVal newChar As Integer)
        If Mode = eMode.Edit Then
            If newChar = _SelectedChar Then

            Else

                If _SelectedChar = -1 Then

                Else

                    DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.BorderColor = Color.Gray
                    DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).ForeColor = Color.White
                    DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).BackColor = Color.Navy
                    DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.CheckedBackColor = Color.FromArgb(64, 64, 225)

                End If

                ' The history shifts by one and the oldest entry is dropped. RevertSelectChar
                ' later walks this history back.
                _PreviousPreviousChar = _PreviousChar
                _PreviousChar = _SelectedChar


                _SelectedChar = newChar

                If _SelectedChar = -1 Then
                    _SelectedCharIdx = -1

                Else

                    DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.BorderColor = Color.Yellow
                    DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).ForeColor = Color.Yellow
                    DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).BackColor = Color.DarkGreen
                    DirectCast(ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.CheckedBackColor = Color.Green

                    ' The index into CHARS is the code minus 33; for example, 65 gives 32. A value
                    ' of -1 above gives -1 here as well.
                    _SelectedCharIdx = _SelectedChar - 33

                End If



                ' Raised after the colors and both fields are updated, so handlers read a
                ' consistent selection.
                RaiseEvent SelectedCharChanged(Me, System.EventArgs.Empty)

            End If
        End If

    End Sub

#End Region

#Region "Radio buttons (select character)"

    ''' <summary>
    ''' The box's Tag holds its character, and Asc takes the code of the Tag's first character. For
    ''' example, "A" gives 65 and selects box c65. An empty Tag or a Nothing sender selects nothing.
    ''' </summary>
    Public Sub charselected(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not sender Is Nothing Then
            If sender.Tag.ToString = "" Then

            Else
                SelectChar(Asc(sender.Tag.ToString))
            End If
        End If


    End Sub

#End Region


End Class
