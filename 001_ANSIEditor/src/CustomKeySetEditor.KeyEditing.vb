' Edits a set of ten function-key rows, each holding twelve character slots and a tooltip text.
' The constructor stores the canvas and an optional keys set, calls DrawFChars when a canvas
' exists, then attaches click handlers to the slot picture boxes and text-changed handlers to the
' tooltip boxes. Clicks and text edits write straight into the working set and raise
' KeysSetChanged. Export writes the working set to a user-chosen file.
Imports ANSIEditorSDK
Imports ANSI_Editor.GlobalSupport
Imports TorvoNor
Partial Public Class CustomKeySetEditor
    Inherits System.Windows.Forms.Form

    Private WithEvents oCanvas As ICanvas = Nothing
    ''' <summary>
    ''' Working set that all edits change in place; the property hands out and takes in only clones
    ''' of it.
    ''' </summary>
    Private _CurrentKeysSet As New KeysSet
    ''' <summary>
    ''' Set by slot and tooltip edits; cleared only when a new set is assigned through
    ''' CurrentKeysSet.
    ''' </summary>
    Friend KeysSetChanged As Boolean = False

    Public Sub New(ByRef c As ICanvas,
                   Optional ByVal cs As KeysSet = Nothing)


        If cs IsNot Nothing Then
            ' Stored by reference, unlike the property setter, so edits here also change the
            ' caller's object.
            _CurrentKeysSet = cs
        End If
        If c IsNot Nothing Then

            oCanvas = c

        End If

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        If oCanvas IsNot Nothing Then
            DrawFChars()
        End If

        'Subscribe to events

        For fno = 0 To 9

            Dim p As Control = InterfaceRoutines.ControlByName("pCharsF" & (fno + 1), Me, 3)
            Dim tb As LabeledTextBox = InterfaceRoutines.ControlByName("ToolTipTextF" & (fno + 1), Me, 3)

            AddHandler tb.TextChanged, AddressOf LabelChanged

            For cNo = 0 To 11
                ' Slot names join key and slot numbers, e.g. key 3 slot 12 is "F3imgF12"; names
                ' not found are skipped.
                Dim pb As Control = InterfaceRoutines.ControlByName("F" & (fno + 1) & "imgF" & (cNo + 1), p, 3)

                If pb IsNot Nothing Then
                    pb.Cursor = Cursors.Hand
                    AddHandler pb.Click, AddressOf SelectChar
                End If
            Next

        Next

        Return

    End Sub


    Property CurrentKeysSet As KeysSet
        Get
            ' A clone, so callers cannot change the working set behind the form's back.
            Return _CurrentKeysSet.Clone
        End Get
        Set(value As KeysSet)
            If value IsNot Nothing Then
                _CurrentKeysSet = value.Clone
                DrawFChars()
                KeysSetChanged = False
                Invalidate()
            End If
        End Set
    End Property

    Public Overloads Sub UpdateActiveCanvas(ByRef canvas As ICanvas)

        oCanvas = canvas

        ' Slots are redrawn only when the new canvas has a custom font.
        If canvas.bHasCustomFnt Then
            DrawFChars()
        End If

        Invalidate()
        Return

    End Sub

    Private Sub SelectChar(sender As Object, e As EventArgs)
        If _CharSelector Is Nothing Then
            ' Built on the first click and reused after that, keeping the font of the canvas
            ' active at that moment.
            _CharSelector = New SystemFontsManager.CharSelector(False, oCanvas.CustomFont)
        End If

        Dim NewChar As String
        Dim FN As Integer = 0
        Dim CN As Integer = 0

        ' The leading "F" is dropped: "F10imgF12" gives "10imgF12", so CN is 12 and FN is 10;
        ' "F3imgF5" gives "3imgF5", where "F5" falls back to "5" and "3i" falls back to "3".
        Dim nm As String = sender.Name.ToString.Substring(1)

        Dim tmp As String = Microsoft.VisualBasic.Strings.Right(nm, 2)
        If IsNumeric(Microsoft.VisualBasic.Strings.Left(tmp, 1)) = False Then
            tmp = Microsoft.VisualBasic.Strings.Right(tmp, 1)
        End If

        CN = tmp

        tmp = Microsoft.VisualBasic.Strings.Left(nm, 2)
        If IsNumeric(Microsoft.VisualBasic.Strings.Right(tmp, 1)) = False Then
            tmp = Microsoft.VisualBasic.Strings.Left(tmp, 1)
        End If

        FN = tmp

        NewChar = CType(sender, PictureBox).Tag.ToString
        ' The Tag holds the slot's current character code and seeds the selector only when it is
        ' numeric.
        If NewChar <> "" And IsNumeric(NewChar) Then
            _CharSelector.SelectedCharacter = CInt(NewChar)
        End If

        If _CharSelector.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Choosing the same character again leaves the set and the change flag untouched.
            If NewChar <> _CharSelector.SelectedCharacter.ToString Then
                NewChar = _CharSelector.SelectedCharacter
                ' FN and CN start at 1, so one is subtracted from each to index the zero-based
                ' arrays.
                _CurrentKeysSet.Sets(FN - 1)(CN - 1) = NewChar
                CType(sender, PictureBox).Tag = CInt(NewChar)
                CType(sender, PictureBox).Image = Fonts.FntMgr.CharToImage(CInt(NewChar), 0, 255, 3, oCanvas.CustomFont, oCanvas.CustomPal)
                ToolTip1.SetToolTip(CType(sender, PictureBox), "F" & CN & ", " & "Char: " & NewChar)
                KeysSetChanged = True

            End If
        End If
    End Sub

    Private _Updating As Boolean = False

    Private Sub LabelChanged(sender As Object, e As EventArgs)
        ' While _Updating is true, text changes are not copied into the set.
        If _Updating = False Then
            Dim FN As Integer = 0
            Dim CN As Integer = 0
            ' "ToolTipTextF10" yields "10"; "ToolTipTextF7" yields "F7", which falls back to "7".
            Dim tmp As String = Microsoft.VisualBasic.Strings.Right(sender.Name.ToString, 2)
            If IsNumeric(Microsoft.VisualBasic.Strings.Left(tmp, 1)) = False Then
                tmp = Microsoft.VisualBasic.Strings.Right(tmp, 1)
            End If
            FN = tmp
            _CurrentKeysSet.Tooltips(FN - 1) = CType(sender, LabeledTextBox).Text
            KeysSetChanged = True
        End If


    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        ' The Keys folder under AppFolder is used only when no start folder has been set yet.
        If SaveFileDialog1.InitialDirectory = "" Then SaveFileDialog1.InitialDirectory = IO.Path.Combine(AppFolder, "Keys")
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim File As String = SaveFileDialog1.FileName
            If _CurrentKeysSet.WriteToFile(File) Then
                MsgBox("Keys Set Saved at " & File, MsgBoxStyle.OkOnly, "Saved")
            Else
                MsgBox("Unable to Save Keys Set at " & File, MsgBoxStyle.OkOnly, "Error Saving Keys Set")
            End If
        End If
    End Sub


End Class
