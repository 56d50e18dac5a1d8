' Implements a color picker control for the editor. It selects a foreground and a background
' palette index from color buttons, and from an overflow panel that shows palette entries 16 to
' 255. Property setters store the index, sync the buttons' checked state, invalidate and raise
' change events; button handlers call back into the setters, and equality guards on both sides
' stop loops. While _isLoading is set, setters keep the value but skip all UI work and events.
' Colors come from the attached canvas's CustomPal when one is set, otherwise from FntMgr.aColors.
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.ScreenMode
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Public Class ColorSelection


    ''' <summary>
    ''' Each button's Tag holds its palette index as text: the setters compare it as a string and
    ''' the click handlers convert it with CByte.
    ''' </summary>
    Private FCLst As List(Of TorvoNor.SpecialButton)
    Private BCLst As List(Of TorvoNor.SpecialButton)
    Private WithEvents AsciiEditLabel As Label

    Private WithEvents oPSetts As IPaintSettings
    Private WithEvents oCanvas As ICanvas

    ''' <summary>
    ''' When True, the property setters only store the new value: no control updates, no
    ''' invalidation and no change events.
    ''' </summary>
    Private _isLoading As Boolean

    Private _IceColors As Boolean

    ''' <summary>
    ''' Set if the Ice colors are used or not
    ''' (will show different contols depending of the Icecolors property value)
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    Public Property IceColors() As Boolean
        Get
            Return _IceColors
        End Get
        Set(ByVal Value As Boolean)
            ' The equality guard means assigning the current value does nothing, so no event is
            ' raised.
            If Not _IceColors.Equals(Value) Then
                _IceColors = Value
                If Not _isLoading Then
                    UpdateIceColorsControlsSettings(_IceColors)
                    RaiseEvent IceColorsChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Swaps the blink checkbox for background buttons 8 to 15. With ice colors on, the control is
    ''' 128 high and pBC 56; with them off, the buttons are hidden, pBC is 28 and the control is 100
    ''' (128 - 28). Each branch runs only if chkBlink's visibility shows that the other layout is
    ''' active, so repeated calls only refresh.
    ''' </summary>
    Public Sub UpdateIceColorsControlsSettings(bUseIceCols As Boolean)
        If bUseIceCols Then
            If chkBlink.Visible Then
                Me.Height = 256 \ 2
                pBC.Height = 56
                chkBlink.Visible = False
                rBC8.Visible = True
                rBC8.BringToFront()
                rbC9.Visible = True
                rbC9.BringToFront()
                rBC10.Visible = True
                rBC10.BringToFront()
                rBC11.Visible = True
                rBC11.BringToFront()
                rBC12.Visible = True
                rBC12.BringToFront()
                rBC13.Visible = True
                rBC13.BringToFront()
                rBC14.Visible = True
                rBC14.BringToFront()
                rBC15.Visible = True
                rBC15.BringToFront()
            End If
        Else
            If Not chkBlink.Visible Then
                rBC8.Visible = False
                rbC9.Visible = False
                rBC10.Visible = False
                rBC11.Visible = False
                rBC12.Visible = False
                rBC13.Visible = False
                rBC14.Visible = False
                rBC15.Visible = False
                pBC.Height = 28
                Me.Height = 256 \ 2 - 28
                chkBlink.Visible = True
                chkBlink.BringToFront()
            End If
        End If
        ' Refresh and DoEvents make the new layout paint at once instead of waiting for the next
        ' message loop pass.
        pBC.Refresh()
        Me.Invalidate()
        Application.DoEvents()
    End Sub

    Private _BlinkOn As Boolean

    ''' <summary>
    ''' Set if the Blink (ICE color) Mode is On or Off
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    Public Property BlinkOn() As Boolean
        Get
            Return _BlinkOn
        End Get
        Set(ByVal Value As Boolean)
            If Not _BlinkOn.Equals(Value) Then
                _BlinkOn = Value
                If Not _isLoading Then
                    ' Setting the checkbox raises its state change, and the _BlinkOn check in
                    ' BlinkChkStateChanged stops it from reentering.
                    chkBlink.Checked = Value
                    Me.Invalidate()
                    RaiseEvent BlinkOnChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    Private _SelectedForeColor As Byte
    ''' <summary>
    ''' Get or Set the selected tool Foreground color
    ''' </summary>
    <System.ComponentModel.DefaultValue(7)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    Public Property SelectedForeColor() As Byte
        Get
            Return _SelectedForeColor
        End Get
        Set(ByVal Value As Byte)
            ' For an index of 15 or lower, this checks the button whose Tag matches and does not
            ' touch the others. A higher index came from the overflow panel, so every button is
            ' unchecked. For example, setting 20 leaves no button checked, and FCPaint shows
            ' CustomPal(20) in the swatch.
            If Not _SelectedForeColor.Equals(Value) Then
                _SelectedForeColor = Value
                If Not _isLoading Then
                    Dim X As TorvoNor.SpecialButton
                    For Each X In FCLst
                        If _SelectedForeColor <= 15 Then
                            If X.Tag.ToString = _SelectedForeColor.ToString Then
                                If Not X.Checked Then X.Checked = True
                            End If
                        Else
                            If X.Checked Then X.Checked = False
                        End If
                    Next

                    Me.Invalidate()
                    RaiseEvent SelectedForeColorChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property
    Private _SelectedBackColor As Byte
    ''' <summary>
    ''' Get or Set the selected tool Background color
    ''' </summary>
    <System.ComponentModel.DefaultValue(0)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    Public Property SelectedBackColor() As Byte
        Get
            Return _SelectedBackColor
        End Get
        Set(ByVal Value As Byte)
            ' Mirrors the foreground setter: 0 to 15 checks the matching button in BCLst, anything
            ' higher unchecks them all.
            If Not _SelectedBackColor.Equals(Value) Then
                _SelectedBackColor = Value
                If Not _isLoading Then
                    Dim X As TorvoNor.SpecialButton
                    For Each X In BCLst
                        If _SelectedBackColor <= 15 Then
                            If X.Tag.ToString = _SelectedBackColor.ToString Then
                                If Not X.Checked Then X.Checked = True
                            End If
                        Else
                            If X.Checked Then X.Checked = False
                        End If
                    Next
                    Me.Invalidate()
                    RaiseEvent SelectedBackColorChanged(Me, EventArgs.Empty)

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised when background Color changed
    ''' </summary>
    Public Event SelectedBackColorChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised when foreground Color changed
    ''' </summary>
    Public Event SelectedForeColorChanged(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised when Icecolor setting changed
    ''' </summary>
    Public Event IceColorsChanged(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised when Blink Setting changed
    ''' </summary>
    Public Event BlinkOnChanged(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised when the palette changed
    ''' </summary>
    Public Event PaletteChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Get the color array of the current palette (XBin/Ice)
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property Colors() As Color()
        Get
            ' With a canvas attached, its custom palette is the source that the swatches and the
            ' overflow panel also read.
            If oCanvas IsNot Nothing Then
                Return oCanvas.CustomPal
            Else
                Return FntMgr.aColors
            End If
        End Get
    End Property


    ''' <summary>
    ''' Indicates if Ascii editing mode
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property ASCIIMode() As Boolean
        Get
            ' ASCII mode is defined purely by the edit label being present and visible;
            ' ToggleAsciiEditLabel is what flips it.
            Return AsciiEditLabel IsNot Nothing AndAlso AsciiEditLabel.Visible
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overrides Property AutoSize() As Boolean
        Get
            ' AutoSize is pinned to True: the getter ignores the base value and the setter
            ' discards the assigned value.
            Return True
        End Get
        Set(ByVal value As Boolean)
            MyBase.AutoSize = True
        End Set
    End Property

    ''' <summary>
    ''' Read in OnMouseMove and OnPaint: it selects which header icons are drawn and whether
    ''' DitchRec gets a hand cursor.
    ''' </summary>
    Private _PaletteEmbeded As Boolean
    ''' <summary>
    ''' Hit rectangles in this control's client coordinates, tested in OnMouseMove to show a hand
    ''' cursor.
    ''' </summary>
    Private EmbedRec, DitchRec As Rectangle

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property PaletteEmbeded() As Boolean
        Get
            Return _PaletteEmbeded
        End Get
    End Property


    ''' <summary>
    ''' OverFlow Panel Stuff
    ''' </summary>
    Private WithEvents OverFlowPanel As Panel
    ''' <summary>
    ''' Hover zones next to the foreground and background panels; entering one opens the overflow
    ''' panel, and OnPaint draws an arrow at each zone's right edge.
    ''' </summary>
    Private OfBCRec, OfFCRec As Rectangle

    ''' <summary>
    ''' BackColorOverFlowSelect decides which property a click in the overflow panel sets.
    ''' EnabledOverFlowPanel gates both the hover opening and the arrow drawing.
    ''' </summary>
    Private BackColorOverFlowSelect, EnabledOverFlowPanel As Boolean

    ''' <summary>
    ''' Hides the panel and puts back the balloon tooltip settings that the panel's MouseMove
    ''' replaced. If the sender is Nothing, only the tooltip is reset.
    ''' </summary>
    Private Sub OnOverFlowPanel_MouseLeave(sender As Object, e As System.EventArgs) Handles OverFlowPanel.MouseLeave
        If sender IsNot Nothing Then OverFlowPanel.Visible = False
        ToolTip1.ShowAlways = False
        ToolTip1.ReshowDelay = 100
        ToolTip1.InitialDelay = 500
        ToolTip1.BackColor = Color.Yellow
        ToolTip1.ForeColor = Color.Black
        ToolTip1.IsBalloon = True

    End Sub

    ''' <summary>
    ''' Shows a tooltip with the hovered index and its RGB values, colored with that palette entry,
    ''' and uses short delays so it follows the pointer.
    ''' </summary>
    Private Sub onOverFLowPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OverFlowPanel.MouseMove
        Dim Idx As Integer = PalettePosFromCoord(e.Location)
        ' PalettePosFromCoord can return up to 255, so the index is checked against the actual
        ' palette length before it is read.
        If Idx <> -1 AndAlso Idx < oCanvas.CustomPal.Length Then
            Dim col As Color = oCanvas.CustomPal(Idx)
            Dim sTooltipText As String = Idx & "# r=" & col.R & ", g=" & col.G & ", b=" & col.B
            ToolTip1.ShowAlways = True
            ToolTip1.BackColor = col
            ToolTip1.ForeColor = DetermineTextColor(col)
            ToolTip1.ReshowDelay = 5
            ToolTip1.InitialDelay = 10
            ToolTip1.IsBalloon = False
            ToolTip1.SetToolTip(OverFlowPanel, sTooltipText)
        End If

    End Sub

    ''' <summary>
    ''' A left click selects the hovered entry for whichever side opened the panel. The panel then
    ''' closes, even if the click fell in the margin.
    ''' </summary>
    Private Sub onOverFLowPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OverFlowPanel.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim Idx As Integer = PalettePosFromCoord(e.Location)
            If Idx <> -1 Then
                If BackColorOverFlowSelect Then
                    SelectedBackColor = Idx
                Else
                    SelectedForeColor = Idx
                End If
            End If
            OverFlowPanel.Visible = False
            OverFlowPanel.SendToBack()
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Maps a point on the overflow panel to a palette index, assuming a 5 pixel margin, 10 pixel
    ''' cells and 24 cells per row starting at entry 16. For example, (5,5) is row 0, column 0,
    ''' which gives 15 + 0 + 0 + 1 = 16; (244,104) is row 9, column 23, which gives 15 + 216 + 23 +
    ''' 1 = 255. Points in the margin give -1.
    ''' </summary>
    Private Function PalettePosFromCoord(ByVal p As Point) As Integer
        Dim Ret As Integer = &HF
        If p.X < 5 Or p.Y < 5 Or p.X >= (250 - 5) Or p.Y >= (110 - 5) Then Return -1
        Ret += CInt(Math.Floor((p.Y - 5) / 10)) * 24
        Ret = (Ret + Math.Floor((p.X - 5) / 10) + 1)
        Return Ret
    End Function

    ''' <summary>
    ''' Picks the tooltip text color from the green channel alone: black above 102, otherwise white.
    ''' </summary>
    Private Function DetermineTextColor(c As Color) As Color
        Return If(c.G > 102, Color.Black, Color.White)
    End Function


    ''' <summary>
    ''' Adds this control's Top/Left to those of each ancestor up to, but not including, the first
    ''' Form. The result is in that form's client coordinates, the same space as the panel that
    ''' InitOverFlowPanel adds to ParentForm. X is set 7 pixels left of this control's right edge,
    ''' so the panel overlaps it slightly.
    ''' </summary>
    Private Function PositionOverFlowPanel() As Point
        Dim Ret As New Point
        Dim tmp As Control
        Dim Top As Integer = Me.Top
        Dim Left As Integer = Me.Left
        tmp = Me.Parent
        While tmp IsNot Nothing AndAlso Not TypeOf tmp Is Form

            Top += tmp.Top
            Left += tmp.Left
            tmp = tmp.Parent

        End While
        Ret = New Point(Left + Me.Width - 7, Top)
        Return Ret
    End Function

    ''' <summary>
    ''' Recreates the overflow panel as a hidden 250x110 box. It is parented to the form rather than
    ''' to this control, so it can extend past the control's bounds; with no parent form, the panel
    ''' is not added to any control collection.
    ''' </summary>
    Private Sub InitOverFlowPanel()
        If OverFlowPanel IsNot Nothing Then OverFlowPanel.Dispose()
        OverFlowPanel = Nothing
        OverFlowPanel = New Panel
        OverFlowPanel.Name = "OverFlowPanel"
        OverFlowPanel.Size = New Point(240 + 10, 100 + 10)
        OverFlowPanel.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        OverFlowPanel.AutoScroll = False
        OverFlowPanel.BackColor = Color.Black
        OverFlowPanel.Cursor = Cursors.Hand
        OverFlowPanel.BackgroundImageLayout = ImageLayout.Center
        OverFlowPanel.Visible = False
        ' OverFlowPanel is already assigned here, so UpdateOverFlowPanelPalette paints it rather
        ' than calling back into this method.
        If oCanvas IsNot Nothing Then UpdateOverFlowPanelPalette()
        Dim panelLocation As Point = PositionOverFlowPanel()

        Dim mf As Form = Me.ParentForm
        If mf IsNot Nothing Then
            mf.Controls.Add(OverFlowPanel)
            OverFlowPanel.Location = panelLocation
            OverFlowPanel.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Renders palette entries 16 to 255 into a 240x100 bitmap as 10x10 cells, 24 per row over 10
    ''' rows; entries past the palette's length stay black. If no panel exists yet, it creates one
    ''' instead, and creation paints it when a canvas is attached.
    ''' </summary>
    Private Sub UpdateOverFlowPanelPalette()
        If OverFlowPanel Is Nothing Then
            InitOverFlowPanel()
            Exit Sub
        End If
        Dim bmSource As New Bitmap(240, 100)
        Dim idx As Integer
        Dim iHp, iVp As Integer
        Dim graph As Graphics = Graphics.FromImage(bmSource)
        graph.Clear(Color.Black)
        iHp = 0
        iVp = 0
        idx = 0
        For i As Integer = 16 To 255
            idx += 1
            Dim col As Color = Color.Black
            If i < oCanvas.CustomPal.Length Then col = oCanvas.CustomPal(i)
            Using b As New SolidBrush(col)
                graph.FillRectangle(b, New Rectangle(iHp, iVp, 10, 10))
                b.Dispose()
            End Using
            iHp += 10
            ' The counter reaches 24 after i = 39, so i = 40 starts row 1 at (0,10); this matches
            ' the 24-wide rows that PalettePosFromCoord assumes.
            If idx = 24 Then
                idx = 0
                iHp = 0
                iVp += 10
            End If
        Next
        graph.Dispose()
        OverFlowPanel.BackgroundImage = bmSource
    End Sub

    ''' <summary>
    ''' Over the embed zone, or over the ditch zone while embedded, the cursor becomes a hand.
    ''' Hovering an overflow zone records which color is being picked, aligns the panel with pFC or
    ''' pBC and opens it. It then moves the pointer 10 pixels right and 1 down from where it was.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If EmbedRec.Contains(e.Location) Then
            Me.Cursor = Cursors.Hand
        ElseIf _PaletteEmbeded AndAlso DitchRec.Contains(e.Location) Then
            Me.Cursor = Cursors.Hand
        ElseIf EnabledOverFlowPanel AndAlso OfFCRec.Contains(e.Location) Then
            BackColorOverFlowSelect = False
            OverFlowPanel.Top = PositionOverFlowPanel.Y + pFC.Top
            OverFlowPanel.Visible = True
            OverFlowPanel.BringToFront()
            Cursor.Position = New Point(Me.PointToScreen(e.Location).X + 10, Me.PointToScreen(e.Location).Y + 1)
        ElseIf EnabledOverFlowPanel AndAlso OfBCRec.Contains(e.Location) Then
            BackColorOverFlowSelect = True

            OverFlowPanel.Top = PositionOverFlowPanel.Y + pBC.Top
            OverFlowPanel.Visible = True
            OverFlowPanel.BringToFront()
            Cursor.Position = New Point(Me.PointToScreen(e.Location).X + 10, Me.PointToScreen(e.Location).Y + 1)

        Else
            ' Any other position restores the default cursor. The overflow panel is left as it is;
            ' its own MouseLeave hides it.
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Paints the "Colors" header band, then either the embed icon or the edit and ditch icons,
    ''' depending on _PaletteEmbeded, then the overflow arrows when enabled.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As Rectangle
        Using nb As New SolidBrush(Color.FromArgb(255, 84, 84, 84)), whitebr As New SolidBrush(Color.White), fnt As New Font("Arial Narrow", 11, FontStyle.Regular, GraphicsUnit.Pixel)
            r = New Rectangle(5, 0, 5 + 240, 15)
            e.Graphics.FillRectangle(nb, r)
            e.Graphics.DrawString("Colors", fnt, whitebr, New Point(r.Left + 2, r.Top))
            whitebr.Dispose()
            nb.Dispose()
        End Using
        e.Graphics.CompositingMode = CompositingMode.SourceOver
        e.Graphics.CompositingQuality = CompositingQuality.HighQuality
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality

        If Not _PaletteEmbeded Then
            e.Graphics.DrawImage(My.Resources.embed, New Point(Me.Width - 40, 1))
        Else
            e.Graphics.DrawImage(My.Resources.edit, New Point(Me.Width - 40 - 30, 1))
            e.Graphics.DrawImage(My.Resources.ditch, New Point(Me.Width - 40 - 160 + 10, 1))
        End If

        If EnabledOverFlowPanel Then
            ' Direction 2 puts the triangle's tip at the zone's right edge, vertically centered,
            ' with its base 7 pixels to the left and as tall as the zone.
            DrawArrow(Me, OfFCRec.X + OfFCRec.Width, OfFCRec.Y + OfFCRec.Height / 2, 2, 7, Color.Black, True, OfFCRec.Height)
            DrawArrow(Me, OfBCRec.X + OfBCRec.Width, OfBCRec.Y + OfBCRec.Height / 2, 2, 7, Color.Black, True, OfBCRec.Height)
        End If

    End Sub

    ''' <summary>
    ''' Set Icecolors button
    ''' </summary>
    ''' <param name="bOn"></param>
    ''' <remarks></remarks>
    Public Sub SetIceColors(ByVal bOn As Boolean)
        ' Pushes the setting to the paint settings first. The property assignment then updates the
        ' controls and raises IceColorsChanged, but only when the value really differs.
        If oPSetts IsNot Nothing Then oPSetts.UseIceColors = bOn
        If _IceColors <> bOn Then IceColors = bOn
    End Sub

    ''' <summary>
    ''' Hides the color panels and blink checkbox and shows AsciiEditLabel when bOn is True, and
    ''' does the reverse when it is False. chkBlink comes back only when ice colors are off,
    ''' matching UpdateIceColorsControlsSettings. Any exception is caught and ignored.
    ''' </summary>
    Public Sub ToggleAsciiEditLabel(ByVal bOn As Boolean)
        Try

            If Not bOn Then
                Me.AsciiEditLabel.SendToBack()
                Me.AsciiEditLabel.Visible = False
                pFC.Visible = True
                pBC.Visible = True

                pFC.BringToFront()
                pBC.BringToFront()
                If Not _IceColors Then
                    chkBlink.Visible = True
                    chkBlink.BringToFront()
                End If

                pFC.Refresh()
                pBC.Refresh()
                'let the refresh paint
                If Win32Imports.GetInputState() <> Nothing Then Application.DoEvents()
            Else
                pFC.Visible = False
                pBC.Visible = False
                chkBlink.Visible = False
                AsciiEditLabel.Visible = True
                Me.AsciiEditLabel.BringToFront()
                'let the refresh paint
                If Win32Imports.GetInputState() <> Nothing Then Application.DoEvents()
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The comparison stops the loop with BlinkOn, whose setter writes chkBlink.Checked back and
    ''' raises this handler again.
    ''' </summary>
    Private Sub BlinkChkStateChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        If _BlinkOn <> DirectCast(Sender, TorvoNor.SpecialButton).Checked Then
            BlinkOn = DirectCast(Sender, TorvoNor.SpecialButton).Checked
        End If
    End Sub

    ''' <summary>
    ''' The Tag text is converted to Byte for the comparison, so re-raising from the setter's own
    ''' Checked change falls through without reassigning.
    ''' </summary>
    Private Sub BCColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _SelectedBackColor <> CByte(DirectCast(sender, TorvoNor.SpecialButton).Tag) Then
            SelectedBackColor = DirectCast(sender, TorvoNor.SpecialButton).Tag
        End If
    End Sub

    ''' <summary>
    ''' The same reentry guard as BCColorChanged, applied to the foreground buttons and
    ''' SelectedForeColor.
    ''' </summary>
    Private Sub FCColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _SelectedForeColor <> CByte(DirectCast(sender, TorvoNor.SpecialButton).Tag) Then
            SelectedForeColor = DirectCast(sender, TorvoNor.SpecialButton).Tag
        End If
    End Sub

    ''' <summary>
    ''' Paints the current foreground swatch 15 pixels wide at x = 35 on pFC. It is skipped when
    ''' there is no canvas or the index is past the palette's end.
    ''' </summary>
    Private Sub FCPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If oCanvas IsNot Nothing Then
            If _SelectedForeColor < oCanvas.CustomPal.Length Then
                Dim R As Rectangle
                Using bColFore As New SolidBrush(oCanvas.CustomPal(_SelectedForeColor))
                    R = New Rectangle(35, 1, 15, pFC.Height - 5)
                    e.Graphics.FillRectangle(bColFore, R)
                    e.Graphics.DrawRectangle(Pens.Black, R)
                    bColFore.Dispose()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' The background counterpart of FCPaint, drawn on pBC from _SelectedBackColor.
    ''' </summary>
    Private Sub BCPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If oCanvas IsNot Nothing Then
            If _SelectedBackColor < oCanvas.CustomPal.Length Then
                Dim R As Rectangle
                Using bColFore As New SolidBrush(oCanvas.CustomPal(_SelectedBackColor))
                    R = New Rectangle(35, 1, 15, pBC.Height - 5)
                    e.Graphics.FillRectangle(bColFore, R)
                    e.Graphics.DrawRectangle(Pens.Black, R)
                    bColFore.Dispose()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Linearizes each channel from 0-255, takes a weighted sum and returns True when it is above
    ''' 0.5. For example, white gives 1.0 (True), pure green gives 0.7152 (True) and pure red gives
    ''' 0.2126 (False).
    ''' </summary>
    Private Function BlackText(ByVal c As Color) As Boolean
        Dim r, g, b, RR, GG, BB, lum As Double
        r = c.R / 255 : g = c.G / 255 : b = c.B / 255
        RR = IIf(r <= 0.03928, r / 12.92, ((r + 0.055) / 1.055) ^ 2.4)
        GG = IIf(g <= 0.03928, g / 12.92, ((g + 0.055) / 1.055) ^ 2.4)
        BB = IIf(b <= 0.03928, b / 12.92, ((b + 0.055) / 1.055) ^ 2.4)
        lum = 0.2126 * RR + 0.7152 * GG + 0.0722 * BB
        Return lum > 0.5
    End Function

#Region "Private Helper Functions Of Itself"

    ''' <summary>
    ''' Win32 calls DrawArrow uses to draw straight onto the window's device context, outside the
    ''' paint event's Graphics.
    ''' </summary>
    Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Boolean
    Private Declare Function GetWindowDC Lib "User32.dll" (ByVal hWnd As IntPtr) As IntPtr

    ''' <summary>
    ''' Builds a three-point triangle with its tip at (X,Y). Direction 1 points up, 2 right, 3 down
    ''' and 4 left; any other value leaves all three points at (0,0). heightwidth is the base width
    ''' and defaults to Length. For example, direction 2 at (100,10) with Length 7 and heightwidth
    ''' 14 gives (100,10), (93,17) and (93,3).
    ''' </summary>
    Private Sub DrawArrow(ByVal Canvas As Control, ByVal X As Double, ByVal Y As Double, _
                        ByVal Direction As Integer, ByVal Length As Double, ByVal Col As Color, _
                        Optional ByVal filled As Boolean = True, Optional ByVal heightwidth As Integer = -1)
        Dim Arrow(2) As Point
        If heightwidth = -1 Then
            heightwidth = CType(Length, Integer)
        End If
        Select Case Direction
            Case 1
                Arrow(0).X = X : Arrow(0).Y = Y
                Arrow(1).X = X + (heightwidth / 2) : Arrow(1).Y = Y + Length
                Arrow(2).X = X - (heightwidth / 2) : Arrow(2).Y = Y + Length
            Case 2
                Arrow(0).X = X : Arrow(0).Y = Y
                Arrow(1).X = X - Length : Arrow(1).Y = Y + (heightwidth / 2)
                Arrow(2).X = X - Length : Arrow(2).Y = Y - (heightwidth / 2)
            Case 3
                Arrow(0).X = X : Arrow(0).Y = Y
                Arrow(1).X = X - (heightwidth / 2) : Arrow(1).Y = Y - Length
                Arrow(2).X = X + (heightwidth / 2) : Arrow(2).Y = Y - Length
            Case 4
                Arrow(0).X = X : Arrow(0).Y = Y
                Arrow(1).X = X + Length : Arrow(1).Y = Y - (heightwidth / 2)
                Arrow(2).X = X + Length : Arrow(2).Y = Y + (heightwidth / 2)
        End Select

        Dim dc As IntPtr
        ' GetWindowDC covers the whole window, non-client area included, so the coordinates are
        ' measured from the window's outer top-left corner.
        dc = GetWindowDC(Canvas.Handle)
        Using g As Graphics = Graphics.FromHdc(dc)
            Dim c As Color = Col
            If filled Then
                Using br As New SolidBrush(c)
                    g.FillPolygon(br, Arrow)
                End Using
            Else
                Using p As New Pen(c, 1)
                    g.DrawPolygon(p, Arrow)
                End Using
            End If
        End Using
        ' The device context is released only after the Using block has disposed the Graphics
        ' built on it.
        ReleaseDC(Canvas.Handle, dc)
    End Sub
#End Region
End Class
