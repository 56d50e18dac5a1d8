' Holds two parts of the font manager form: a small color panel control and keyboard handling for
' character copy mode. MyColorPanel draws yellow frames that mark the chosen foreground and
' background colors; its setters redraw it only when the value changes. me_keydown turns a key
' press into a character code using a US keyboard layout, then hands it to CopyCharacter while
' edit and copy modes are both on. The rest are event handlers: a debug pass that rebuilds each
' glyph of the current font from the canvas, menu items that forward to shared context-menu
' handlers, and cleanup when the form closes.
Imports ANSI_Editor.GlobalSupport
Imports System.Windows.Threading
Imports System.Drawing.Imaging

Partial Public Class FontManager
    Inherits System.Windows.Forms.Form

    Private Delegate Sub cursupd(ByVal sender As Object, ByVal cp As System.Drawing.Point)

    ''' <summary>
    ''' Panel that shows the current color choice; the selection fields are read by OnPaint and
    ''' change only through the properties below.
    ''' </summary>
    Public Class MyColorPanel
        Inherits Panel

        ''' <summary>
        ''' Defaults are foreground 7 and background 0, so the frames have a position before
        ''' anything is assigned.
        ''' </summary>
        Private _SelForeColor As Byte = 7
        Private _SelBackColor As Byte = 0
        Private _SelCharSet As Byte = 6

        ''' <summary>
        ''' Starts as Undefined, and each setter ignores assignments until this matches its panel
        ''' kind, so set PanelType first.
        ''' </summary>
        Public PanelType As ePanelType = ePanelType.Undefined

        Public Property SelCharSet As Byte
            Get
                Return Me._SelCharSet
            End Get
            Set(ByVal Value As Byte)
                ' The setter keeps the value only on a charset panel and only if it differs;
                ' Invalidate makes the panel repaint. `And` does not short-circuit, so both tests
                ' always run.
                If Not Value.Equals(Me._SelCharSet) And Me.PanelType = ePanelType.CharSelectPanel Then
                    Me._SelCharSet = Value
                    Me.Invalidate()
                End If
            End Set
        End Property

        Public Property SelForeColor As Byte
            Get
                Return Me._SelForeColor
            End Get
            Set(ByVal Value As Byte)
                ' An equal value or a non-color panel is ignored, which avoids repainting when
                ' nothing changed.
                If Not Value.Equals(Me._SelForeColor) And Me.PanelType = ePanelType.ColorSelectPanel Then
                    Me._SelForeColor = Value
                    Me.Invalidate()
                End If
            End Set
        End Property

        Public Property SelBackColor As Byte
            Get
                Return Me._SelBackColor
            End Get
            Set(ByVal Value As Byte)
                If Not Value.Equals(Me._SelBackColor) And Me.PanelType = ePanelType.ColorSelectPanel Then
                    Me._SelBackColor = Value
                    Me.Invalidate()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Draws two hollow yellow boxes, each made of four filled bars: top and bottom bars 30x3,
        ''' side bars 5x22, bottom bar at y+20. The foreground box is in the column x 30..60 and the
        ''' background box in x 0..30.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            If Me.PanelType = ePanelType.ColorSelectPanel Then
                Dim oBrushX As New SolidBrush(Color.Yellow)
                ' Each color row is 22 pixels tall from y 17; e.g. foreground 3 gives 17 + 66 =
                ' 83.
                Dim yFore As Integer = 17 + (Me._SelForeColor * 22)
                Dim yBack As Integer = 17 + (Me._SelBackColor * 22)
                ' Foreground indices above 7 move down 7 more pixels, e.g. 8 gives 17 + 176 + 7 =
                ' 200. The background position gets no such shift.
                If Me._SelForeColor > 7 Then yFore += 7
                e.Graphics.FillRectangles(oBrushX, New Rectangle() {New Rectangle(30, yFore, 30, 3), New Rectangle(30, yFore, 5, 22), _
                                                                    New Rectangle(55, yFore, 5, 22), New Rectangle(30, yFore + 20, 30, 3)})
                e.Graphics.FillRectangles(oBrushX, New Rectangle() {New Rectangle(0, yBack, 30, 3), New Rectangle(0, yBack, 5, 22), _
                                                                    New Rectangle(25, yBack, 5, 22), New Rectangle(0, yBack + 20, 30, 3)})
                ' The brush is made on every paint, so it is disposed here to release its GDI
                ' handle.
                oBrushX.Dispose()
            End If
        End Sub

        ''' <summary>
        ''' Double buffering cuts flicker during repaints, and ResizeRedraw repaints the whole panel
        ''' whenever it is resized.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            Me.SetStyle(ControlStyles.ResizeRedraw, True)
            Me.SetStyle(ControlStyles.Opaque, False)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
            Me.UpdateStyles()
        End Sub

        Public Enum ePanelType
            ColorSelectPanel = 1
            CharSelectPanel = 2
            Undefined = 0
        End Enum
    End Class

    ''' <summary>
    ''' Ignores Control and Alt chords, so only plain or Shift-modified keys produce a character;
    ''' iKey stays 0 for keys that have no mapping.
    ''' </summary>
    Private Sub me_keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Control Or e.Modifiers = Keys.ControlKey Or e.Modifiers = Keys.Control Or e.Modifiers = Keys.Alt Then Exit Sub

        ' Escape leaves copy mode and fades out; outside copy mode it does nothing.
        If e.KeyCode = Keys.Escape Then
            If Me.bCopyCharMode Then
                Me.EndCopyCharacterMode()
                Me.oFade.FadeOut()
            End If
        Else
            Dim iKey As Byte = 0
            ' For letters, KeyValue is the uppercase code; without Shift it becomes lowercase,
            ' e.g. the A key gives 65, and 97 without Shift.
            If (e.KeyValue >= 65 And e.KeyValue <= 90) Then      'A-Z
                iKey = e.KeyValue
                ' The Shift tests compare for equality, so only Shift on its own counts as
                ' shifted.
                If Not (e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey) Then iKey = Asc(CStr(Chr(e.KeyValue)).ToLower)      'Second line needed for runtime option: option Compare Text
            Else
                ' Punctuation follows a US layout, e.g. OemOpenBrackets gives 91, or 123 with
                ' Shift. Select Case uses the first matching Case, so the earlier Add and Subtract
                ' entries decide those keys.
                Select Case e.KeyCode
                    Case Keys.Add 'plus
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 43 Else iKey = 61
                    Case Keys.Subtract 'minus
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 95 Else iKey = 45
                    Case Keys.OemQuotes 'single quote
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 34 Else iKey = 39
                    Case Keys.OemOpenBrackets '{
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 123 Else iKey = 91
                    Case Keys.OemCloseBrackets '}
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 125 Else iKey = 93
                    Case Keys.Multiply 'asterisk
                        ' Without Shift, Multiply leaves iKey at 0, so the key is ignored.
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 42
                    Case Keys.Oemplus, Keys.Add     '= / +
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 43 Else iKey = 61
                    Case Keys.Oemcomma
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 60 Else iKey = 44
                    Case Keys.OemMinus, Keys.Subtract
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 95 Else iKey = 45
                    Case Keys.OemPeriod, Keys.Decimal
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 62 Else iKey = 46
                    Case Keys.Divide
                        iKey = 47
                    Case Keys.OemSemicolon
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 58 Else iKey = 59
                    Case Keys.OemQuestion
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 63 Else iKey = 47
                    Case Keys.OemBackslash
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 124 Else iKey = 92
                    Case Keys.OemPipe
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 124 Else iKey = 92
                    Case Keys.Oemtilde
                        If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 126 Else iKey = 96
                    Case Else
                        ' Digit keys map to their digit, or to the shifted US symbol, e.g. D2
                        ' gives 50, or 64 with Shift.
                        Select Case e.KeyValue
                            Case Keys.D1
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 33 Else iKey = 49
                            Case Keys.D2
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 64 Else iKey = 50
                            Case Keys.D3
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 35 Else iKey = 51
                            Case Keys.D4
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 36 Else iKey = 52
                            Case Keys.D5
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 37 Else iKey = 53
                            Case Keys.D6
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 94 Else iKey = 54
                            Case Keys.D7
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 38 Else iKey = 55
                            Case Keys.D8
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 42 Else iKey = 56 ' asterisk
                            Case Keys.D9
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 40 Else iKey = 57
                            Case Keys.D0
                                If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then iKey = 41 Else iKey = 48
                        End Select
                End Select
            End If
            ' Copies only while both edit mode and copy mode are on and the key mapped to a
            ' character.
            If Me.bEditMode And Me.bCopyCharMode And Not iKey = 0 Then
                Dim bAlreadyDefined As Boolean = False
                ' When the font shares glyphs between cases, letters of the case that AllCase
                ' excludes are skipped, e.g. with UpperCase a press giving 97 copies nothing.
                If CurrFont.UpperEqLower Then
                    Select Case CurrFont.AllCase
                        Case eLetterCase.UpperCase
                            If iKey >= 97 And iKey <= 122 Then
                                bAlreadyDefined = True
                            End If
                        Case eLetterCase.LowerCase
                            If iKey >= 65 And iKey <= 90 Then
                                bAlreadyDefined = True
                            End If
                    End Select
                End If
                If Not bAlreadyDefined Then
                    ' The key is marked handled only when a copy happens, so skipped keys still
                    ' reach other handlers.
                    e.Handled = True
                    Me.CopyCharacter(Chr(iKey))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Debug rebuild of the current font. Each character slot 0 to 93 is loaded onto the canvas,
    ''' measured, deleted, and rebuilt at its used size, which trims each glyph.
    ''' </summary>
    Private Sub btnDebugResaveFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDebugResaveFont.Click
        Application.UseWaitCursor = True
        ' DoEvents lets the wait cursor appear before the long loop blocks the UI thread.
        Application.DoEvents()
        For i As Integer = 0 To 93
            Dim bAlreadyDefined As Boolean = False
            If CurrFont.UpperEqLower Then
                Select Case CurrFont.AllCase
                    Case eLetterCase.LowerCase
                        ' Under a shared-case font, the 26 slots of the range AllCase selects are
                        ' deleted, not rebuilt.
                        If i >= 32 And i <= 57 Then     'lower
                            bAlreadyDefined = True
                        End If
                    Case eLetterCase.UpperCase
                        If i >= 64 And i <= 89 Then     'upper
                            bAlreadyDefined = True
                        End If
                End Select
            End If
            If bAlreadyDefined Then
                If Fonts(Me.CurrFontIdx).Characters(i).Defined Then Fonts(Me.CurrFontIdx).Characters(i).DeleteChar()
            Else
                If Fonts(Me.CurrFontIdx).Characters(i).Defined Then
                    'copy to canvas
                    Me.charImage.Reset(New ScreenCharPage(Fonts(Me.CurrFontIdx).Characters(i).CharData))
                    ' BaseLineHeight is used as a Boolean here: any nonzero value turns the
                    ' baseline on.
                    If Fonts(Me.CurrFontIdx).BaseLineHeight Then
                        Me.charImage.ShowBaseLine = True
                        Me.charImage.BaseLine = Fonts(Me.CurrFontIdx).BaseLineHeight
                    Else
                        Me.charImage.ShowBaseLine = False
                    End If
                    ' The used width and height are read from the canvas before DeleteChar, so the
                    ' sizes come from the old glyph.
                    Dim iWidth As Integer = Me.charImage.ColumnsUsed(True)
                    Dim iHeight As Integer = Me.charImage.LinesUsed(True)
                    Fonts(Me.CurrFontIdx).Characters(i).DeleteChar()
                    ' A height of 0 means nothing was drawn, so the character stays deleted.
                    If iHeight Then
                        'copy back from canvas to char
                        Fonts(Me.CurrFontIdx).Characters(i).Defined = True
                        Fonts(Me.CurrFontIdx).Characters(i).MaxHeight = iHeight
                        Fonts(Me.CurrFontIdx).Characters(i).MaxWidth = iWidth
                        ' CharData is rebuilt as a list of rows, one per used line; each row is a
                        ' ScreenChar array iWidth wide.
                        Fonts(Me.CurrFontIdx).Characters(i).CharData = New ArrayList(iHeight)
                        'copy data from canvasoscreen to chardata
                        For y As Integer = 0 To iHeight - 1
                            Dim tmpChar(iWidth - 1) As ScreenChar
                            Fonts(Me.CurrFontIdx).Characters(i).CharData.Add(tmpChar)
                            For x As Integer = 0 To iWidth - 1
                                Fonts(Me.CurrFontIdx).Characters(i).CharData(y)(x) = New ScreenChar
                                ' Each cell is a new ScreenChar cloned from the canvas cell; note
                                ' that Scr is indexed (column, row).
                                CType(Fonts(Me.CurrFontIdx).Characters(i).CharData(y)(x), ScreenChar).Clone(CType(Me.charImage.Scr(x, y), ScreenChar))
                            Next x
                        Next y
                        ' Called only after every row is filled, so it sees the complete rebuilt
                        ' glyph.
                        Fonts(Me.CurrFontIdx).Characters(i).UpdateSmushPoints()
                    End If
                End If
            End If
        Next i
        ' Reloads the character being edited, since the canvas still holds the last slot the loop
        ' processed.
        Me.charImage.Reset(New ScreenCharPage(Fonts(Me.CurrFontIdx).Characters(Me.CurrCharIdx).CharData))
        ' Marks the font as changed so the rebuilt glyphs count as unsaved edits.
        Me.UnsavedFontChanges = True
        Application.UseWaitCursor = False
        If Not Me.charImage.Focused Then Me.charImage.Focus()
        Application.DoEvents()
        MsgBox("Finished!", MsgBoxStyle.OkOnly, "Debug Font-Re-Save!")

    End Sub

    ''' <summary>
    ''' Mirrors the checkbox onto the canvas's hard-space display.
    ''' </summary>
    Private Sub chkShowHardSpaces_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.charImage.ShowHardSpaces = Me.chkShowHardSpaces.Checked
    End Sub

    Private Sub mnuUseThisFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each main-menu item passes its matching context-menu item as sender, so both menus run
        ' one handler that branches on the sender.
        Me.SelectedChildMenu_OnClick(Me.cms_fnts_use, System.EventArgs.Empty)
    End Sub

    Private Sub mnuFontRefreshPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SelectedChildMenu_OnClick(Me.cms_fnts_Refresh, System.EventArgs.Empty)
    End Sub

    Private Sub mnuEditThisFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SelectedChildMenu_OnClick(Me.cms_fonts_edit, System.EventArgs.Empty)
    End Sub

    Private Sub mnuFontRemapColors_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SelectedChildMenu_OnClick(Me.cms_font_remapcols, System.EventArgs.Empty)
    End Sub

    Private Sub mnuFontDuplicate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SelectedChildMenu_OnClick(Me.cms_font_dupefont, System.EventArgs.Empty)
    End Sub

    Private Sub mnuSavePreviewImg_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SelectedChildMenu_OnClick(Me.cms_font_savepreview, System.EventArgs.Empty)
    End Sub

    Private Sub FormIsClosing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosed
        ' On close the timers are resumed and the global cursor set back from the backup.
        oPaintSettings.PauseTimer = False
        oPaintSettings.GlobalCursor = Me.GlobalCursorBackup
        ' Removing these handlers stops the settings object from calling into this form after it
        ' has closed.
        RemoveHandler oPaintSettings.BackColorChanged, AddressOf SelBackColorChanged
        RemoveHandler oPaintSettings.CharSetChanged, AddressOf SelCharSetChanged
        RemoveHandler oPaintSettings.ForeColorChanged, AddressOf SelForeColorChanged
    End Sub

End Class
