' Handles the key set editor's buttons and redraws its function-key character grid from the
' current key set. Import, reset and label edits replace or change the key set and set
' KeysSetChanged. DrawFChars fills ten tooltip boxes and ten tables of twelve picture boxes from
' Tooltips and Sets. The shared _Updating flag is held while DrawFChars writes controls, so
' txtLabel_TextChanged does not treat that write as a user edit.
Imports System.IO
Imports System.Windows.Forms
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport
Imports TorvoNor
Partial Public Class CustomKeySetEditor
    Inherits System.Windows.Forms.Form

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        ' The Keys subfolder of AppFolder is used only when no starting directory is set yet.
        If OpenFileDialog1.InitialDirectory = "" Then OpenFileDialog1.InitialDirectory = Path.Combine(MainModule.AppFolder, "Keys")
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If File.Exists(OpenFileDialog1.FileName) Then
                Try
                    Dim NewKeysSet As New KeysSet()
                    ' A false result and an exception get different messages; in both cases
                    ' CurrentKeysSet stays as it was.
                    If NewKeysSet.LoadFromFile(OpenFileDialog1.FileName) Then
                        'set this keysset as current keysset
                        CurrentKeysSet = NewKeysSet
                        KeysSetChanged = True
                        MsgBox("Keys Set Imported Successfully", MsgBoxStyle.OkOnly, "Keys Set Imported")
                    Else
                        MsgBox("Not a Valid Keys Set File", MsgBoxStyle.OkOnly, "Keys Set Import")
                    End If
                Catch ex As Exception
                    MsgBox("Failed to Import Keys Set", MsgBoxStyle.OkOnly, "Error Importing")
                End Try
            Else
                MsgBox("Not a Valid Keys Set File", MsgBoxStyle.OkOnly, "Keys Set Import")
            End If
        End If
    End Sub

    Private Sub DrawFChars()
        Dim result As Boolean = True
        ' Guards against re-entry; a call made while an update is running does nothing.
        If _Updating = False Then
            _Updating = True
            Try
                'set the current keysset label
                txtLabel.Text = _CurrentKeysSet.Label
                'set the tooltip text
                For t As Integer = 0 To 9
                    Dim strControlName As String = "ToolTipTextF" & (t + 1).ToString
                    Dim FToolTipTextF As Control = InterfaceRoutines.ControlByName(strControlName, Me, 3)
                    ' A missing tooltip box is skipped, so that set still gets its characters
                    ' drawn.
                    If FToolTipTextF IsNot Nothing Then DirectCast(FToolTipTextF, LabeledTextBox).Text = _CurrentKeysSet.Tooltips(t)

                    'draw the characters
                    strControlName = "pCharsF" & (t + 1).ToString
                    Dim oTable As Control = InterfaceRoutines.ControlByName(strControlName, Me, 3)
                    For c As Integer = 0 To 11
                        ' Names combine set and key, e.g. t = 0, c = 4 gives "F1imgF5", which
                        ' shows Sets(0)(4).
                        strControlName = "F" & (t + 1).ToString & "imgF" & (c + 1).ToString
                        Dim oImg As Control = InterfaceRoutines.ControlByName(strControlName, oTable, 3)
                        ' With a canvas the character is drawn in its custom font and palette;
                        ' otherwise Nothing is passed for both.
                        If oCanvas IsNot Nothing Then
                            DirectCast(oImg, PictureBox).Image = FntMgr.CharToImage(_CurrentKeysSet.Sets(t)(c), 0, 255, 3, oCanvas.CustomFont, oCanvas.CustomPal)
                        Else
                            DirectCast(oImg, PictureBox).Image = FntMgr.CharToImage(_CurrentKeysSet.Sets(t)(c), 0, 255, 3, Nothing, Nothing)
                        End If
                        ' Tag keeps the character value next to its rendered image.
                        DirectCast(oImg, PictureBox).Tag = _CurrentKeysSet.Sets(t)(c)
                        DirectCast(oImg, PictureBox).BorderStyle = BorderStyle.FixedSingle
                        ToolTip1.SetToolTip(DirectCast(oImg, PictureBox), "F" & (c + 1).ToString & ", Char: " & _CurrentKeysSet.Sets(t)(c).ToString)
                    Next
                Next
            Catch ex As Exception
                ' Errors are only logged; Finally still clears _Updating so later redraws and
                ' label edits work.
                Console.WriteLine("CustomKeySetEditor\DrawFChars Error." & vbNewLine & ex.Message & vbNewLine & ex.StackTrace & vbNewLine)
            Finally
                _Updating = False
            End Try
        End If
    End Sub

    Private Sub btnSaveFntFile_Click(sender As Object, e As EventArgs) Handles btnSaveFntFile.Click
        'close dialog
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnEndFontEdit_Click(sender As Object, e As EventArgs) Handles btnEndFontEdit.Click
        'close dialog
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtLabel_TextChanged(sender As Object, e As EventArgs) Handles txtLabel.TextChanged
        ' Skipped while DrawFChars is writing the label, so a redraw does not mark the key set as
        ' changed.
        If _Updating = False Then
            _CurrentKeysSet.Label = txtLabel.Text
            'set flag
            KeysSetChanged = True
        End If
    End Sub

    Private Sub btnSetDefault_Click(sender As Object, e As EventArgs) Handles btnSetDefault.Click
        If MsgBox("Are you sure that you want to reset the Keys Set to the Default?", MsgBoxStyle.YesNo, "Reset Keys Set") = MsgBoxResult.Yes Then
            'reset current
            Dim ds As New DefaultKeysSet()
            ' A reset happens when the current set is not the default or has unsaved changes; an
            ' unchanged default set is left alone.
            If CurrentKeysSet.ID <> ds.ID Or KeysSetChanged = True Then
                'flag resetting
                CurrentKeysSet = New DefaultKeysSet()
                KeysSetChanged = True
            End If
        End If
    End Sub

End Class
