' Shows a grid of 256 character buttons and paints the chosen character onto canvas cells in the
' current colors. ToolSelected compares the canvas font with the cached font state, rebuilds the
' grid only when they differ or the grid is empty, and then sizes the panel to fit. A button
' click, a tracked value and tool selection all pass through Handler_PaintCharacterChanged, which
' redraws the preview, sets PaintCharacter and reports tracked properties. MouseEventHandler needs
' customFnt to have been set by an earlier ToolSelected, and it rewrites only cells that actually
' change.
Imports ANSI_Editor.GlobalSupport
Imports TorvoNor
Imports ANSI_Editor


Namespace MyEditTools
''' <summary>
''' Paint Tool
''' </summary>
Public Class PaintTool

    Dim custPal() As Color = Nothing
    ''' <summary>
    ''' Font used for the buttons and the preview; ToolSelected sets it from the canvas font or the
    ''' editor's current font.
    ''' </summary>
    Dim customFnt As ANSI_Editor.ISystemFont = Nothing
    ''' <summary>
    ''' Starts at -1; ToolSelected compares it with the canvas font's ID to decide whether the
    ''' buttons must be redrawn.
    ''' </summary>
    Dim FontID As Integer = -1
    Dim bCustonFnt As Boolean = False
    Dim bCustPal As Boolean = False

    Private Const _ID = "{62B24EB8-288B-413A-B9E3-E074EC1525BE}"

    Public Overrides ReadOnly Property ID As String
        Get
            Return _ID
        End Get
    End Property


    ''' <summary>
    ''' A new value unchecks the old button, restores its plain image and white color, then checks,
    ''' focuses and highlights the new one in yellow. A -1 or a missing button skips that side, and
    ''' an equal value changes nothing.
    ''' </summary>
    Public Property PaintCharacter As Integer
        Set(value As Integer)
            If Not value.Equals(_PaintCharacter) Then
                If Not _PaintCharacter = -1 Then
                    If ControlByName("char_" & _PaintCharacter, pChars, 3) IsNot Nothing Then
                        CType(ControlByName("char_" & _PaintCharacter, pChars, 3), TorvoNor.SpecialButton).Checked = False
                        CType(ControlByName("char_" & _PaintCharacter, pChars, 3), TorvoNor.SpecialButton).Image = DrawCharImg(_PaintCharacter, False)
                        CType(ControlByName("char_" & _PaintCharacter, pChars, 3), TorvoNor.SpecialButton).Invalidate()
                        CType(ControlByName("char_" & _PaintCharacter, pChars, 3), TorvoNor.SpecialButton).NormalColorA = Color.White
                    End If
                End If

                If Not value = -1 Then
                    If ControlByName("char_" & value, pChars, 3) IsNot Nothing Then
                        CType(ControlByName("char_" & value, pChars, 3), TorvoNor.SpecialButton).Checked = True
                        CType(ControlByName("char_" & value, pChars, 3), TorvoNor.SpecialButton).Image = DrawCharImg(value, True)
                        CType(ControlByName("char_" & value, pChars, 3), TorvoNor.SpecialButton).Focus()
                        CType(ControlByName("char_" & value, pChars, 3), TorvoNor.SpecialButton).Invalidate()
                        CType(ControlByName("char_" & value, pChars, 3), TorvoNor.SpecialButton).NormalColorA = Color.Yellow

                    End If
                End If

                _PaintCharacter = value
            End If
        End Set
        Get
            Return _PaintCharacter
        End Get
    End Property
    ''' <summary>
    ''' -1 means nothing is selected yet; ToolSelected then falls back to 219.
    ''' </summary>
    Private _PaintCharacter As Integer = -1

    ''' <summary>
    ''' ToolSelected reads this same key back from its trackedvalues argument.
    ''' </summary>
    Public Overrides ReadOnly Property TrackedPropertes As String()
        Get
            Return {"PaintCharacter"}
        End Get
    End Property



    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ToolboxIcon = My.Resources.toolsPen
        Me.ToolLabel = "Paint Tool"
        Me.DefaultToolCursor = CreateCursor(My.Resources.toolsPaintbrushCursor, 5, 20)
        Me.Priority = 80
    End Sub

    Public Overrides Sub GlobalInit()
        ' Places the grid just below the header bar that ToolPanel_Paint draws from y 63 to 78.
        pChars.Top = 80
    End Sub


    Public Overrides Sub ToolSelected(p As ANSI_Editor.ICanvas, ByRef s As ANSI_Editor.IPaintSettings, Optional trackedvalues As Dictionary(Of String, Object) = Nothing)
        Dim doRebuild As Boolean = False
        ' Rebuilds when the custom-font flag changed, when a custom font exists but none is
        ' cached, or when the canvas font's ID differs from FontID. For example, a cached FontID
        ' of 3 against canvas font ID 5 forces a rebuild.
        If Not p.bHasCustomFnt = bCustonFnt Then
            doRebuild = True
        Else
            If p.bHasCustomFnt Then
                If customFnt Is Nothing Then
                    doRebuild = True
                Else
                    If p.CustomFont.FontID = FontID Then
                    Else
                        doRebuild = True
                    End If
                End If
            Else
                If p.CustomFont Is Nothing Then
                Else
                    If p.CustomFont.FontID = FontID Then
                    Else
                        doRebuild = True
                    End If
                End If
            End If
        End If

        ' An empty grid, as on first selection, always has to be built.
        If pChars.Controls.Count = 0 Then
            doRebuild = True
        End If

        bCustonFnt = p.bHasCustomFnt
        bCustPal = p.bHasCustomPal
        ' A canvas without a font is drawn with the editor's font, as CharToImage does for Nothing.
        customFnt = If(p.CustomFont, ANSI_Editor.Fonts.FntMgr.CurrFont)
        custPal = p.CustomPal
        ' When the editor has no font either, FontID keeps its previous value for the next comparison.
        If Not customFnt Is Nothing Then
            FontID = customFnt.FontID
        End If

        Dim newChar As Integer = -1
        If Not trackedvalues Is Nothing Then
            ' A tracked value is used only when it differs from the current character. In every
            ' other case the current character stays, or 219 is selected when there is none.
            If trackedvalues.ContainsKey("PaintCharacter") AndAlso CInt(trackedvalues("PaintCharacter")) <> PaintCharacter Then
                'apply the new paintcharacter
                newChar = CInt(trackedvalues("PaintCharacter"))
            End If
        End If

        If Not newChar = -1 Then

        Else
            ' For example, a tracked 65 while the current value is 65 leaves newChar at -1, so 65
            ' is kept.
            newChar = If(PaintCharacter = -1, 219, PaintCharacter)
        End If



        If doRebuild Then
            Console.WriteLine("Font Rebuild (Paint Tool)")
            ' Layout is suspended while 256 buttons are added, so the flow panel does not lay out
            ' after each add.
            Me.SuspendLayout()
            ClearCharset()
            For c As Integer = 0 To 255
                Dim thischar As TorvoNor.SpecialButton = CreateChar(CByte(c))
                ' ClearCharset removes this same handler before it disposes each button.
                AddHandler thischar.Click, AddressOf charselection
                pChars.Controls.Add(thischar)
            Next

            ' Index 255 is the last button added by the loop.
            pChars.SetFlowBreak(pChars.Controls(255), True)
            Me.ResumeLayout(False)
        Else

        End If

        ' Sends the chosen character down the same path as a click, so the preview, the checked
        ' button and the tracked values follow newChar.
        Handler_PaintCharacterChanged(PaintCharacter, newChar)

        ' Columns come from the button size, which is the font cell plus 6. For example, a
        ' 200-pixel panel with an 8-wide font gives floor(200/14) = 14 columns, ceil(256/14) = 19
        ' rows, and with a 16-high font 19 × 22 = 418 pixels.
        Dim cpr As Integer = Math.Floor(pChars.Width / (customFnt.Width + 6))
        Dim rws As Integer = Math.Ceiling(256.0F / cpr)

        pChars.Height = rws * (customFnt.Height + 6)
        ' The extra 80 pixels cover the area above pChars, which starts at Top 80.
        Me.Height = pChars.Height + 80

        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Walks from the last index down, so indices stay valid as disposed buttons leave the
    ''' collection. Errors are swallowed per button, and Clear then empties whatever remains.
    ''' </summary>
    Sub ClearCharset()
        If pChars.Controls.Count > 0 Then
            For i = pChars.Controls.Count - 1 To 0 Step -1
                Try
                    RemoveHandler pChars.Controls(i).Click, AddressOf charselection
                    pChars.Controls(i).Dispose()
                Catch ex As Exception

                End Try
            Next i
            Try
                pChars.Controls.Clear()
            Catch ex As Exception

            End Try
        End If
    End Sub
    Public Overrides Sub ToolDeSelected(p As ANSI_Editor.ICanvas, ByRef s As ANSI_Editor.IPaintSettings)
    End Sub
    Private Sub ToolPanel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles ToolPanel.Paint
        Dim headerBrush As New SolidBrush(Color.Black)
        Dim textBrush As New SolidBrush(Color.White)
        Dim pnlS As New Rectangle(0, 63, e.ClipRectangle.Width, 15)
        e.Graphics.FillRectangle(headerBrush, pnlS)
        e.Graphics.DrawString("Select Character", New Font("Arial Narrow", 11, FontStyle.Regular, GraphicsUnit.Pixel), textBrush, New Point(pnlS.Left + 2, pnlS.Top))
    End Sub
    ''' <summary>
    ''' Tag holds the byte code that CreateChar stored on the button.
    ''' </summary>
    Private Sub charselection(sender As Object, e As EventArgs)
        Handler_PaintCharacterChanged(PaintCharacter, CInt(sender.tag))
    End Sub

    ''' <summary>
    ''' Renders c with customFnt, so the grid and the preview share one font. Palette entry 7 and
    ''' Color.Transparent are then handed to ChangeImageColor.
    ''' </summary>
    Private Function DrawCharImg(c As Byte, checked As Boolean) As Image
        Dim image As Bitmap
        image = ANSI_Editor.Fonts.FntMgr.CharToImage(c, 0, 7, 2, customFnt)


        ChangeImageColor(image, ANSI_Editor.Fonts.FntMgr.aColors(7), Color.Transparent)
        Return image

    End Function
    ''' <summary>
    ''' Name "char_N" is what the PaintCharacter setter looks up, and Tag carries N back to
    ''' charselection. The size of font cell plus 6 matches the cell size ToolSelected uses for
    ''' columns and rows.
    ''' </summary>
    Private Function CreateChar(num As Byte) As TorvoNor.SpecialButton
        Dim paintCharButton As New TorvoNor.SpecialButton
        paintCharButton.Name = "char_" & num
        paintCharButton.Text = ""
        paintCharButton.GradientStyle = TorvoNor.SpecialButton.GradientStyles.None
        paintCharButton.ControlStyle = TorvoNor.SpecialButton.eControlStyle.Image
        paintCharButton.Borderwidth = 0
        paintCharButton.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.Button
        paintCharButton.NormalColorA = Color.Transparent
        paintCharButton.HoverColorA = Color.Orange
        paintCharButton.BorderRadius = New RentaZa.Math.Radius(0)
        paintCharButton.Cursor = Cursors.Hand
        paintCharButton.Image = DrawCharImg(num, False)
        paintCharButton.CheckedColorA = Color.Yellow
        paintCharButton.CheckedColorB = Color.Red
        paintCharButton.ImageAlign = ContentAlignment.MiddleCenter
        paintCharButton.ShowFocus = False
        paintCharButton.Width = customFnt.Width + 6
        paintCharButton.Height = customFnt.Height + 6
        paintCharButton.Margin = New Padding(0)
        paintCharButton.Padding = New Padding(0)
        paintCharButton.NormalBorderColor = Color.Black
        paintCharButton.HoverBorderColor = Color.Yellow
        paintCharButton.Tag = num
        ToolTip1.SetToolTip(paintCharButton, "Character: " & num)


        Return paintCharButton
    End Function

    ''' <summary>
    ''' The preview is redrawn only when the label differs from newVal. If rendering fails, the old
    ''' preview and label stay, but PaintCharacter is still set and reported.
    ''' </summary>
    Sub Handler_PaintCharacterChanged(oldVal As Int16, newVal As Int16)

        If Not Me.paintcharlabel.Text.ToString = newVal.ToString Then
            Try
                Dim charImage As Bitmap = ANSI_Editor.Fonts.FntMgr.CharToImage(newVal, 0, 7, 3, customFnt)
                GlobalSupport_Media.ChangeImageColor(charImage, ANSI_Editor.Fonts.FntMgr.aColors(7), Color.Transparent)
                ' Nearest-neighbour scaling to 40×60 keeps the glyph's pixels hard-edged.
                Me.paintchar.Image = GlobalSupport_Media.ResizeImage(charImage, New Point(40, 60), True, System.Drawing.Drawing2D.SmoothingMode.Default, Drawing2D.InterpolationMode.NearestNeighbor)
                Me.paintcharlabel.Text = newVal.ToString

            Catch ex As Exception

            End Try
        End If
        Me.PaintCharacter = newVal
        TriggerTrackedPropertiesUpdate()

    End Sub

    Public Overrides Sub MouseEventHandler(sender As Object, evtType As Integer, pos As Point, button As MouseButtons, c As ANSI_Editor.IScreenCharPage, ByRef s As ANSI_Editor.IPaintSettings)
        Dim modifiedPoints As New List(Of Point)
        Dim type As ANSI_Editor.MouseAction = evtType
        With CType(sender, ANSI_Editor.ICanvas)
            ' Subtracts the scroll offset, then divides by the cell size. For example, pos.X 50,
            ' AutoScrollPos.X -30 and a width of 8 give (50+30)/8 = column 10.
            Dim x As Long = Math.Floor((pos.X - .AutoScrollPos.X) / .FontSize.Width)
            Dim y As Long = Math.Floor((pos.Y - .AutoScrollPos.Y) / .FontSize.Height)

            Select Case type
                Case ANSI_Editor.MouseAction.Move, ANSI_Editor.MouseAction.Click, ANSI_Editor.MouseAction.DoubleClick

                    ' Needs the left button and a row from 0 to Scr.Count-1, and skips cells
                    ' already holding this character and both colors. Dragging over painted cells
                    ' therefore adds nothing to redraw.
                    If button = Windows.Forms.MouseButtons.Left AndAlso y < .Scr.Count And y > -1 AndAlso (.Scr.ScreenChar(x, y).DosChar <> PaintCharacter Or Not .Scr.ScreenChar(x, y).ForeColor(False) = s.ForeColor Or Not .Scr.ScreenChar(x, y).BackColor = s.BackColor) Then
                        .Scr.ScreenChar(x, y).Update(PaintCharacter, s.ForeColor, s.BackColor)
                        modifiedPoints.Add(New Point(x, y))
                    End If
            End Select

            ' Redraws only the changed cells; the list is empty when nothing was written.
            .RedrawCollection(modifiedPoints, .CursorLocation)

            .ResumeControlLayout()
        End With
    End Sub

End Class
End Namespace
