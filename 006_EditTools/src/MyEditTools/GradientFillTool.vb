' Lets the user drag a line across the character page, then recolours the foreground of the region
' around the start cell in bands taken from a colour list the user builds. A left press stores the
' start cell as both source and focus. Moves update the focus while PaintEventHandler draws two
' dots joined by a line, and release calls DrawGradient. DrawGradient asks FillArea which cells
' belong to the region, measures each cell's distance from the start (radial) or from a line
' across the drag (linear), and maps that distance to a colour. The colours live in GradientColors
' and are mirrored, entry for entry, by buttons in pGradientColors; ToolSelected rebuilds both
' from tracked values, and the change handlers report edits through
' TriggerTrackedPropertiesUpdate.
Imports ANSI_Editor.GlobalSupport
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports TorvoNor
Imports System.Runtime.InteropServices
Imports ANSI_Editor
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.Fonts.FntMgr
Imports RentaZa.Math

Namespace MyEditTools
Partial Public Class GradientFillTool
    Inherits EditToolTemplate
    ''' <summary>
    ''' When True, GradientBuild_SelColor silently drops any colour beyond ten. Batch loaders set it
    ''' for every entry but the last, so a list that is too long shows the message at most once.
    ''' </summary>
    Private SuppressMaxColorsError As Boolean = False
    ''' <summary>
    ''' The pen and brush for the drag marker exist only while isSelecting is True; its setter
    ''' creates and disposes them.
    ''' </summary>
    Private GradientPen As Pen = Nothing
    Private GradientBrush As SolidBrush = Nothing
    ''' <summary>
    ''' These hold cell coordinates (column, row), not pixels. The source is the pressed cell: it
    ''' seeds the fill region and is the centre of a radial gradient. The focus follows the mouse.
    ''' </summary>
    Public GradientFocus As New Point
    Public GradientSource As New Point
    Private _CustPal() As Color = Nothing
    Private _bHasCustomPal As Boolean = False
    Private _isSelecting As Boolean = False
    Private lstUpdate As List(Of Point) = Nothing
    ''' <summary>
    ''' Palette indices in display order. Entry n belongs to the nth button in pGradientColors,
    ''' which GradientBuild_RemColor relies on when it removes by child index.
    ''' </summary>
    Public Property GradientColors As New List(Of Short)

    Private Const _ID As String = "{FC3B66AB-EDE0-4D57-934D-6C1F2CBA3133}"
    Public Overrides ReadOnly Property ID As String
        Get
            Return _ID
        End Get
    End Property

#Region "Properties"

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Browsable(False)> <[ReadOnly](True)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property isSelecting As Boolean
        Get
            Return _isSelecting
        End Get
        Set(value As Boolean)
            ' Pens and brushes are created or disposed only on a real change, so setting True
            ' twice makes no second pair and setting False twice disposes once.
            If Not value.Equals(_isSelecting) Then
                _isSelecting = value
                If _isSelecting Then
                    GradientPen = New Pen(Color.FromArgb(192, 255, 255, 255), 2)
                    GradientBrush = New SolidBrush(Color.FromArgb(192, 255, 255, 0))
                Else
                    If GradientPen IsNot Nothing Then GradientPen.Dispose()
                    If GradientBrush IsNot Nothing Then GradientBrush.Dispose()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Names the three settings that ToolSelected reads back from its trackedvalues dictionary;
    ''' each string matches its property name exactly.
    ''' </summary>
    Public Overrides ReadOnly Property TrackedPropertes As String()
        Get
            Return {"GradientType", "SpaceIsBoundary", "GradientColors"}
        End Get
    End Property

    Public Property SpaceIsBoundary As Boolean = True 'values between walls
    Public Property GradientType As eGradientType = eGradientType.Linear
#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ToolboxIcon = My.Resources.toolsGradient
        Me.ToolLabel = "Gradient Fill"
        Me.DefaultToolCursor = GlobalSupport_Media.CreateCursor(My.Resources.toolsCrosshair, 12, 12)
        Me.Priority = 40
    End Sub

    ''' <summary>
    ''' SelectedIndex is set after Select_GradientType is attached. If that changes the selection,
    ''' the first item's type is applied and reported like a user choice.
    ''' </summary>
    Public Overrides Sub GlobalInit()
        AddHandler PreDefinedGradients.DrawItem, AddressOf Draw_PreDefinedGradients
        AddHandler PreDefinedGradients.SelectedIndexChanged, AddressOf Select_PreDefinedGradients

        AddHandler selGradientType.SelectedIndexChanged, AddressOf Select_GradientType

        AddHandler chkSpaceBoundary.CheckedChanged, AddressOf SpaceBoundChkStateChanged


        selGradientType.SelectedIndex = 0
        AddHandler AnsiColDropDown.SelectedColorChanged, AddressOf GradientBuild_SelColor

        ' Clearing runs on MouseDown of the button rather than on Click.
        AddHandler btnGradientClear.MouseDown, AddressOf btnGradientClear_Click
    End Sub

    Public Overrides Sub ToolSelected(p As ICanvas, ByRef s As IPaintSettings, Optional trackedvalues As Dictionary(Of String, Object) = Nothing)
        ' The palette is copied first because the colour rebuild below and the swatch painting
        ' index _CustPal or aColors depending on _bHasCustomPal.
        _CustPal = p.CustomPal
        _bHasCustomPal = p.bHasCustomPal
        If p.bHasCustomPal Then
            AnsiColDropDown.customPal = _CustPal
            Refresh()
        Else
            ' A refresh happens only when a custom palette actually has to be removed.
            If AnsiColDropDown.customPal IsNot Nothing Then
                AnsiColDropDown.customPal = Nothing
                Refresh()
            End If
        End If
        If trackedvalues IsNot Nothing Then
            If trackedvalues.ContainsKey("GradientColors") Then
                Dim lstGradientColors As List(Of Short) = CType(trackedvalues("GradientColors"), List(Of Short))
                Dim sGradColors As String = String.Join(",", lstGradientColors.Select(Function(i) i.ToString).ToArray)
                Dim GradientColorsChangedModified As Boolean = False
                If lstGradientColors.Count = pGradientColors.Controls.Count Then 'only if we have the same counts it is worth looking any further
                    If lstGradientColors.Count > 0 Then
                        For index = 0 To lstGradientColors.Count - 1
                            ' Tags hold the Short index stored by GradientBuild_SelColor, so
                            ' comparing strings such as "12" with "12" compares the indices in
                            ' order. The first mismatch is enough to force a rebuild.
                            If Not lstGradientColors(index).ToString = pGradientColors.Controls.Item(index).Tag.ToString Then
                                GradientColorsChangedModified = True
                                Exit For
                            End If
                        Next
                    End If
                Else
                    GradientColorsChangedModified = True
                End If

                If GradientColorsChangedModified Then
                    ClearGradientButtons()
                    ' A new list: the tracked one may be this very list.
                    GradientColors = New List(Of Short)
                    If lstGradientColors.Count > 0 Then
                        ' Passing PreDefinedGradients as sender keeps GradientBuild_SelColor from
                        ' reporting each colour, so a restore triggers no tracked-property update.
                        ' With 12 entries, the 11th and 12th are dropped and only the 12th shows
                        ' the limit message.
                        SuppressMaxColorsError = True
                        For index = 0 To lstGradientColors.Count - 1
                            If index = lstGradientColors.Count - 1 Then
                                SuppressMaxColorsError = False
                            End If
                            Dim bCol As String
                            ' A custom palette and the standard aColors table are indexed by the
                            ' same number, so one list shows different colours under different
                            ' palettes.
                            If _bHasCustomPal Then
                                bCol = "R:" & _CustPal(lstGradientColors(index)).R & ", G:" & _CustPal(lstGradientColors(index)).G &
                                    ", B:" & _CustPal(lstGradientColors(index)).B
                                GradientBuild_SelColor(PreDefinedGradients, lstGradientColors(index), bCol, _CustPal(lstGradientColors(index)))
                            Else
                                bCol = aColorNames(lstGradientColors(index))
                                GradientBuild_SelColor(PreDefinedGradients, lstGradientColors(index), bCol, aColors(lstGradientColors(index)))
                            End If

                        Next
                    End If
                End If
            End If
            If trackedvalues.ContainsKey("SpaceIsBoundary") Then
                ' Setting the check box raises SpaceBoundChkStateChanged, which updates
                ' SpaceIsBoundary; comparing first avoids that event when nothing differs.
                If Not SpaceIsBoundary = CBool(trackedvalues("SpaceIsBoundary")) Then
                    chkSpaceBoundary.Checked = CBool(trackedvalues("SpaceIsBoundary"))
                End If
            End If
            If trackedvalues.ContainsKey("GradientType") Then
                ' The tracked value is the enum's integer, but the combo box is matched by the
                ' enum name's text. Selecting an item raises Select_GradientType, which sets
                ' GradientType. Exit Sub is inside the last block, so leaving early skips nothing.
                If Not GradientType = CInt(trackedvalues("GradientType")) Then
                    Dim NewGradientType As eGradientType = CInt(trackedvalues("GradientType"))
                    If Not selGradientType.SelectedIndex = -1 Then
                        If selGradientType.Items.Item(selGradientType.SelectedIndex).ToString = NewGradientType.ToString Then
                            Exit Sub
                        End If
                    End If
                    For i = 0 To selGradientType.Items.Count - 1
                        If selGradientType.Items.Item(i).ToString = NewGradientType.ToString Then
                            selGradientType.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

    End Sub

    Public Overrides Sub ToolDeSelected(p As ICanvas, ByRef s As IPaintSettings)

    End Sub

    Public Overrides Sub PaintEventHandler(ByVal page As ICanvas, ByRef s As IPaintSettings, ByVal g As System.Drawing.Graphics, ByVal visibleRec As Rectangle, ByVal visibleRecAbs As Rectangle)
        If page.ReadOnly Then Exit Sub
        If s Is Nothing Then Exit Sub

        If isSelecting Then
            ' Cell centres in pixels are (cell − first visible cell) × cell size + half a cell.
            ' With 8×16 cells, focus (5,3) and the view at (0,0) give (44,56). Each dot is half a
            ' cell wide and is centred by subtracting a quarter cell.
            Dim stPoint As New Point(CInt((GradientFocus.X - visibleRec.X) * page.FontSize.Width + page.FontSize.Width / 2), CInt((GradientFocus.Y - visibleRec.Y) * page.FontSize.Height + page.FontSize.Height / 2))
            Dim SrcPoint As New Point(CInt((GradientSource.X - visibleRec.X) * page.FontSize.Width + page.FontSize.Width / 2), CInt((GradientSource.Y - visibleRec.Y) * page.FontSize.Height + page.FontSize.Height / 2))
            g.FillEllipse(GradientBrush, New Rectangle(CInt(stPoint.X - page.FontSize.Width / 4), CInt(stPoint.Y - page.FontSize.Height / 4), CInt(page.FontSize.Width / 2), CInt(page.FontSize.Height / 2)))
            g.FillEllipse(GradientBrush, New Rectangle(CInt(SrcPoint.X - page.FontSize.Width / 4), CInt(SrcPoint.Y - page.FontSize.Height / 4), CInt(page.FontSize.Width / 2), CInt(page.FontSize.Height / 2)))
            g.DrawLine(GradientPen, SrcPoint, stPoint)
        End If
    End Sub

    ''' <summary>
    ''' The left button is pressed on the source cell and dragged to the focus; on release the
    ''' area around the source fills with the gradient from the source to the focus.
    ''' </summary>
    Public Overrides Sub MouseEventHandler(sender As Object, evtType As Integer, pos As Point, button As MouseButtons, c As IScreenCharPage, ByRef s As IPaintSettings)
        Dim page As ICanvas = CType(sender, ICanvas)
        ' Pixel to cell: subtract the scroll offset, then floor-divide by the cell size. With 8×16
        ' cells, no scroll and pos (20,40), the cell is (2,2). Floor keeps positions left of or
        ' above the page negative instead of rounding them to 0.
        Dim cell As New Point(CInt(Math.Floor((pos.X - page.AutoScrollPos.X) / page.FontSize.Width)), CInt(Math.Floor((pos.Y - page.AutoScrollPos.Y) / page.FontSize.Height)))
        Select Case CType(evtType, MouseAction)
            Case MouseAction.Down
                ' A drag starts only with the left button on a cell inside the page. Move and Up
                ' take the cell as it is, so the focus may lie off the page; DrawGradient uses it
                ' only for direction and length.
                If button = MouseButtons.Left And cell.X > -1 And cell.Y > -1 And cell.X < page.PageSize.Width And cell.Y < page.PageSize.Height Then
                    GradientSource = cell
                    GradientFocus = cell
                    isSelecting = True
                    page.Invalidate()
                End If
            Case MouseAction.Move
                If isSelecting Then
                    GradientFocus = cell
                    page.Invalidate()
                End If
            Case MouseAction.Up
                If isSelecting Then
                    ' Clearing isSelecting disposes the marker's pen and brush, and the final
                    ' Invalidate repaints without the marker.
                    isSelecting = False
                    GradientFocus = cell
                    ' Without colours there are no bands to fill.
                    If GradientColors.Count > 0 Then DrawGradient(page, GradientSource, GradientFocus)
                    page.Invalidate()
                End If
        End Select
    End Sub

#Region "Toolbox"
    Private Sub SpaceBoundChkStateChanged(sender As Object, e As EventArgs)
        SpaceIsBoundary = chkSpaceBoundary.Checked
        TriggerTrackedPropertiesUpdate()
    End Sub
#Region "Gradients"

    Private Sub GradientBuild_SelColor(Sender As Object, bCol As Short, sCol As String, Col As Color)
        ' The limit of ten is counted on the buttons, which stay in step with GradientColors.
        If pGradientColors.Controls.Count >= 10 Then
            If Not SuppressMaxColorsError Then MsgBox("Maximum of 10 Colors reached.", MsgBoxStyle.OkOnly, "Gradient Limit")
            Exit Sub
        End If
        Dim colorButton As New Button
        colorButton.Name = "gcol_" & pGradientColors.Controls.Count
        colorButton.AutoSize = False
        colorButton.Size = New Point(20, pGradientColors.Height - 1)
        colorButton.Margin = New Padding(0)
        colorButton.Text = ""
        ' The Tag keeps the palette index so ToolSelected can compare the buttons with tracked
        ' colours.
        colorButton.Tag = bCol
        colorButton.BackColor = Col
        colorButton.TabStop = False
        pGradientColors.Controls.Add(colorButton)
        GradientColors.Add(bCol)
        ' Name is read late-bound. Batch callers pass PreDefinedGradients so they report once
        ' after their loop, while a single pick from the drop-down reports at once.
        If Not Sender.Name = "PreDefinedGradients" Then TriggerTrackedPropertiesUpdate()

        colorButton.Cursor = Cursors.Hand
        ' Pressing a colour button removes that colour.
        AddHandler colorButton.MouseDown, AddressOf GradientBuild_RemColor
        If TypeOf Sender Is AnsiColorDropDownBox Then
            ' Clearing the drop-down's selection makes picking the same colour again count as a
            ' new change.
            Sender.selectedIndex = -1
        End If
        pGradientColors.Invalidate()
    End Sub

    Private Sub GradientBuild_RemColor(Sender As Object, e As EventArgs)
        ' The child index equals the colour's position in GradientColors because both are appended
        ' together. It must be read before Remove, which shifts the later buttons down.
        Dim lx As Integer = Me.pGradientColors.Controls.GetChildIndex(Sender)
        pGradientColors.Controls.Remove(Sender)
        GradientColors.RemoveAt(lx)
        Sender.dispose()
        TriggerTrackedPropertiesUpdate()
    End Sub

    Private Sub ClearGradientButtons()
        ' Disposing a WinForms control removes it from its parent's Controls, so the count falls
        ' on each pass and the loop ends. GradientColors is untouched; callers clear or replace
        ' it.
        While pGradientColors.Controls.Count > 0
            pGradientColors.Controls(0).Dispose()
        End While
    End Sub

    Private Sub btnGradientClear_Click(Sender As Object, e As EventArgs)
        ClearGradientButtons()
        GradientColors.Clear()
        TriggerTrackedPropertiesUpdate()
    End Sub

    Private Sub Draw_PreDefinedGradients(sender As Object, e As DrawItemEventArgs)
        Dim rec As Rectangle
        Dim index As Integer = e.Index
        ' Swatch width in pixels is 40 per colour, or 25 when an item has more than three.
        ' "0,4,12" gives three 40-pixel swatches in a 120-pixel outline; "1,2,3,4" gives four
        ' 25-pixel swatches in a 100-pixel outline.
        Dim hOff As Integer = 40

        'Draw background for item, This allows drawing to appear over the background, useful for items that have semi-transparent pieces
        e.DrawBackground()

        'Draw everything manually for this particular item
        If index > -1 Then
            ' Each item is a comma-separated list of palette indices, looked up in the same table
            ' the colour buttons use.
            Dim sGradient As String = PreDefinedGradients.Items(index)
            Dim nCols() As String = Split(sGradient, ",")

            If nCols.Length > 3 Then
                hOff = 25
            End If
            Dim xOFF As Integer = 0
            rec = e.Bounds
            rec.X += xOFF
            rec.Y += 2
            rec.Width = nCols.Length * hOff
            rec.Height -= 4
            For index2 = 0 To nCols.Length - 1
                Dim e2 As Rectangle = e.Bounds
                e2.X += xOFF
                e2.Y += 2
                e2.Width = hOff
                e2.Height -= 4
                xOFF += hOff
                Dim Col As Color
                If _bHasCustomPal Then
                    Col = _CustPal(CInt(nCols(index2)))
                Else
                    Col = aColors(CInt(nCols(index2)))
                End If
                Using br As New SolidBrush(Col)
                    e.Graphics.FillRectangle(br, e2)
                End Using
            Next
            e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, rec)
        End If

        If (e.State And DrawItemState.Focus) = DrawItemState.Focus Then
            'Draw focus rectangle if item has focus
            e.DrawFocusRectangle()
        End If

    End Sub

    Private Sub Select_PreDefinedGradients(sender As Object, e As EventArgs)
        Dim index As Integer = PreDefinedGradients.SelectedIndex
        If index > -1 Then
            ClearGradientButtons()
            GradientColors.Clear()
            Dim sGradient As String = Me.PreDefinedGradients.Items(index)
            Dim nCols() As String = Split(sGradient, ",")
            ' This uses the same batching as ToolSelected: only the last colour may show the limit
            ' message, and one update is reported after the loop.
            SuppressMaxColorsError = True
            For index2 = 0 To nCols.Length - 1
                If index2 = nCols.Length - 1 Then
                    SuppressMaxColorsError = False
                End If
                Dim bCol As String
                If _bHasCustomPal Then
                    bCol = "R:" & _CustPal(CInt(nCols(index2))).R & ", G:" & _CustPal(CInt(nCols(index2))).G & ", B:" & _CustPal(CInt(nCols(index2))).B
                    GradientBuild_SelColor(PreDefinedGradients, CInt(nCols(index2)), bCol, _CustPal(CInt(nCols(index2))))
                Else
                    bCol = aColorNames(CInt(nCols(index2)))
                    GradientBuild_SelColor(PreDefinedGradients, CInt(nCols(index2)), bCol, aColors(CInt(nCols(index2))))
                End If
            Next index2
            TriggerTrackedPropertiesUpdate()
        End If
    End Sub


#End Region

    Private Sub Select_GradientType(sender As Object, e As EventArgs)
        Dim index As Integer = selGradientType.SelectedIndex
        If index > -1 Then
            Dim GradientTypeString As String = selGradientType.Items.Item(index).ToString
            ' Only "linear" and "radial" map to a type. Any other item text keeps the current type
            ' but still reports an update.
            Select Case GradientTypeString.ToLower
                Case "linear"
                    GradientType = eGradientType.Linear
                Case "radial"
                    GradientType = eGradientType.Radial
            End Select
            TriggerTrackedPropertiesUpdate()
        End If
    End Sub

    Public Sub DrawGradient(ByRef page As ICanvas, p1 As Point, p2 As Point)
        ' Callers must supply at least one colour; MouseEventHandler checks this before it calls.
        Dim lGradient As New Line(p1, p2)
        Dim lineLength As Double = lGradient.Length

        Dim gradColors() As Byte = GetColors()


        Dim PolyLine As Line
        Dim lstUpdate As List(Of Point)
        Dim LastCharCol As Byte
        Dim LastBackColor As Byte
        ' Band width in cells is the drag length divided by the colour count, rounded, and at
        ' least 1. A 30-cell drag with four colours gives round(7.5) = 8, because Math.Round
        ' rounds halves to the even number.
        Dim gChangeStepSize As Double = Math.Round(lineLength / gradColors.Length, 0)
        If gChangeStepSize = 0 Then gChangeStepSize = 1
        'return array (0 = ignore, 1 = fill)
        Dim arTestedBoundaries As Integer(,) = FillArea(page, p1, False, SpaceIsBoundary)
        Dim ForeGradientType As eGradientType = GradientType
        LastCharCol = 0 : LastBackColor = 0

        lstUpdate = New List(Of Point)
        ' Linear gradients measure from a line across the drag: a copy of the drag line turned by
        ' 90 and shifted by half of P1 − P2, then stretched below.
        PolyLine = lGradient.Clone
        PolyLine.Rotate(90)
        PolyLine.Translate(New Point(CInt((lGradient.P1.X - lGradient.P2.X) / 2), CInt((lGradient.P1.Y - lGradient.P2.Y) / 2)))
        ' A vertical or horizontal cross line is widened to the page's full height or width.
        If PolyLine.P1.X = PolyLine.P2.X Then  'vertical line
            PolyLine.P1 = New Point(PolyLine.P1.X, 0)
            PolyLine.P2 = New Point(PolyLine.P2.X, page.PageSize.Height - 1)
        ElseIf PolyLine.P1.Y = PolyLine.P2.Y Then 'horizonal line
            PolyLine.P1 = New Point(0, PolyLine.P1.Y)
            PolyLine.P2 = New Point(page.PageSize.Width - 1, PolyLine.P2.Y)
        Else
            ' Otherwise the ends become the line's crossings with x = 0 and y = 0. Each axis is
            ' taken as reaching ±(size − 1)² cells, which is ±576 for 25 rows.
            Dim yLine As New Line(0, -(page.PageSize.Height - 1) ^ 2, 0, (page.PageSize.Height - 1) ^ 2)
            Dim xLine As New Line(-(page.PageSize.Width - 1) ^ 2, 0, (page.PageSize.Width - 1) ^ 2, 0)
            Dim yIntP As Point = PolyLine.Intersect(yLine)
            Dim xIntP As Point = PolyLine.Intersect(xLine)
            PolyLine.P1 = xIntP
            PolyLine.P2 = yIntP
        End If
        page.SuspendControlLayout()
        ' Only cells that FillArea marked 1 change; the array is indexed (column, row).
        For mYPos = 0 To page.PageSize.Height - 1
            For mX = 0 To page.PageSize.Width - 1
                If arTestedBoundaries(mX, mYPos) = 1 Then
                    Dim dis As Double = 0
                    Select Case ForeGradientType
                        Case eGradientType.Radial
                            ' Radial distance is the straight-line distance from the source cell;
                            ' the focus only sets the band width.
                            dis = Math.Sqrt(Math.Abs(p1.X - mX) ^ 2 + Math.Abs(p1.Y - mYPos) ^ 2)
                        Case eGradientType.Linear
                            dis = PolyLine.Dist2Point(New System.Drawing.Point(mX, mYPos))
                    End Select

                    ' Distance to band: 17 cells with a step of 8 gives round(2.125) = 2. 40 cells
                    ' gives 5, which is capped at the last colour, so everything past the drag
                    ' takes the last colour.
                    Dim index As Integer = Math.Min(gradColors.Length - 1, Math.Round(dis / gChangeStepSize, 0))
                    LastCharCol = gradColors(index)
                    ' Only the foreground takes the gradient; the background is read and written
                    ' back as it was. Cells already showing these colours are skipped, so only
                    ' changed cells are listed for redraw.
                    LastBackColor = CByte(page.Scr.ScreenChar(mX, mYPos).BackColor)
                    If page.Scr.ScreenChar(mX, mYPos).ForeColor(False) <> LastCharCol Or page.Scr.ScreenChar(mX, mYPos).BackColor <> LastBackColor Then
                        page.Scr.ScreenChar(mX, mYPos).Update(LastCharCol, LastBackColor)
                        lstUpdate.Add(New Point(mX, mYPos))
                    End If
                End If
            Next
        Next
        ' All changed cells are redrawn in one call before layout resumes.
        page.RedrawCollection(lstUpdate, page.CursorLocation)
        page.ResumeControlLayout()
    End Sub

    Public Function GetColors() As Byte()
        ' An empty list gives an empty array (upper bound −1). CByte raises OverflowException for
        ' an index outside 0–255.
        Dim RetValue(GradientColors.Count - 1) As Byte
        For index = 0 To RetValue.Length - 1
            RetValue(index) = CByte(GradientColors(index))
        Next
        Return RetValue
    End Function

#End Region

End Class

End Namespace
