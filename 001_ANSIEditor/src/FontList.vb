' Draws each font entry of a font picker as a 950 by 60 bitmap cell (FontItem) and hosts those
' cells in a one-column grid (FontList) that handles mouse and keyboard navigation. Clicking a
' cell or pressing Space calls SelectThisFont, which writes the 0-based index into the owning
' FontSelection form and raises FontSelected. FontList turns that event into CurrentIndex and
' FontSelectionChanged. Double-click or Enter also raises Finished, forwarded as
' SelectionFinished. The grid's public CtrlType is shared state: keyboard input sets it to
' Keyboard, and cell hover changes only apply while it is Mouse, so the mouse does not override a
' keyboard highlight.
Imports System.Drawing.Drawing2D
Imports System
Imports System.Drawing


<Serializable()> _
Public Class FontItem
    Inherits DataGridViewImageCell

#Region "Private Vars"

    ''' <summary>
    ''' Source data for the row; ID, FontName and all drawing read from it.
    ''' </summary>
    Private _item As FontSelectorItem
    ''' <summary>
    ''' 1-based row number shown as "1.", "2." and so on; subtracting one gives the grid's 0-based
    ''' index everywhere else.
    ''' </summary>
    Private _Index As Integer = 1
    Public Event FontSelected(sender As Object, idx As Integer)
    Public Event Finished(Sender As Object, e As System.EventArgs)
    ''' <summary>
    ''' Hover takes priority over the selected and alternating colours when the row image is drawn.
    ''' </summary>
    Private _Mode As eMode = eMode.Normal
    Private _Selected As Boolean = False

    ''' <summary>
    ''' Preformatted in the constructor so each repaint does not format the dates again.
    ''' </summary>
    Private _CreatedDateString As String = ""
    Private _UpdatedDateString As String = ""
    ''' <summary>
    ''' The three lines of the available-character preview, cut from the item's list in the
    ''' constructor.
    ''' </summary>
    Private _Chars1 As String = ""
    Private _Chars2 As String = ""
    Private _Chars3 As String = ""

    Private _NormalEvenBackColor As Color = Color.WhiteSmoke
    Private _NormalOddBackColor As Color = Color.FromArgb(220, 220, 220)
    Private _NormalForeColor As Color = Color.Black
    Private _SelectedForeColor As Color = Color.Yellow
    Private _SelectedBackColor As Color = Color.FromArgb(0, 128, 0)
    Private _HoverBackColor As Color = Color.FromArgb(0, 0, 128)
    Private _HoverForeColor As Color = Color.White

    Private _FontFntIdx As Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
    Private _FontFntName As Font = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
    Private _FontFntCreator As Font = New Font("Arial Narrow", 9, FontStyle.Italic, GraphicsUnit.Point)
    Private _FontFntDates As Font = New Font("Arial Narrow", 8, FontStyle.Regular, GraphicsUnit.Point)
    Private _FontFntChrs As Font = New Font("Lucida Console", 8, FontStyle.Regular, GraphicsUnit.Point)

#End Region

#Region "ReadOnly Props"

    Public ReadOnly Property ID() As String
        Get
            ' Returns Nothing when the cell was built without an item, unlike FontName below,
            ' which needs an item.
            If _item IsNot Nothing Then Return _item.ID Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property FontName() As String
        Get
            Return _item.Name
        End Get
    End Property
#End Region

    Public Enum eMode
        Normal
        Hover
    End Enum

    ''' <summary>
    ''' The setter does nothing when the value is unchanged; otherwise it rebuilds the bitmap and
    ''' repaints the whole grid so the old highlight is cleared too.
    ''' </summary>
    Public Property Mode() As eMode
        Get
            Return _Mode
        End Get
        Set(value As eMode)

            If Not value.Equals(_Mode) Then
                _Mode = value
                InvalidateMe()
                If Me.DataGridView IsNot Nothing Then
                    Me.DataGridView.Invalidate()
                End If
            End If
        End Set
    End Property

    Public Function isSelected() As Integer
        Dim retBool As Boolean = False
        If Me.DataGridView IsNot Nothing Then
            If Me.DataGridView.FindForm IsNot Nothing Then

                ' The grid's form must be a FontSelection, or the cast throws. _Index is 1-based
                ' while SelectedIndex is 0-based, so row 1 matches index 0.
                If DirectCast(Me.DataGridView.FindForm, FontSelection).SelectedIndex = _Index - 1 Then retBool = True
            End If
        End If
        Return retBool
    End Function

    ''' <summary>
    ''' Acts only when this row is not already the form's selection, so a repeated click does not
    ''' raise FontSelected again. It updates the form's status label with the font name and passes
    ''' the 0-based index to FontList.SelFontChange through FontSelected.
    ''' </summary>
    Public Overloads Sub SelectThisFont()


        If Me.DataGridView IsNot Nothing Then
            If Me.DataGridView.FindForm IsNot Nothing Then

                If DirectCast(Me.DataGridView.FindForm, FontSelection).SelectedIndex <> _Index - 1 Then
                    DirectCast(Me.DataGridView.FindForm, FontSelection).SelectedIndex = _Index - 1
                    DirectCast(Me.DataGridView.FindForm, FontSelection).lblMsgNoFonts.Visible = True
                    DirectCast(Me.DataGridView.FindForm, FontSelection).lblMsgNoFonts.Text = "Selected Font: " & _item.Name
                    DirectCast(Me.DataGridView.FindForm, FontSelection).lblMsgNoFonts.ForeColor = Color.White
                    DirectCast(Me.DataGridView.FindForm, FontSelection).lblMsgNoFonts.Invalidate()
                    InvalidateMe()
                    If Me.DataGridView IsNot Nothing Then
                        Me.DataGridView.Invalidate()
                    End If
                    RaiseEvent FontSelected(Me, _Index - 1)
                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the row bitmap and stores it as the cell value; ContentToImage also assigns Value,
    ''' so the bitmap ends up assigned twice.
    ''' </summary>
    Public Sub InvalidateMe()
        Me.Value = ContentToImage()
    End Sub

    ''' <summary>
    ''' Renders the whole row into a new bitmap sized by Width and Height: background, a dark band
    ''' behind the preview at x=464, a type icon, the item preview, then index, name, creator, dates
    ''' and character lines in the chosen text colour.
    ''' </summary>
    Private Function ContentToImage() As Bitmap

        Dim colIdx As Color
        Dim colFg As Color

        Dim tmpBMP As Bitmap
        tmpBMP = New Bitmap(Me.Width, Me.Height)


        Dim gph As Graphics = Graphics.FromImage(tmpBMP)

        ' Colour precedence is hover, then selected, then normal. For row 4 that is neither
        ' hovered nor selected, 4 Mod 2 = 0 gives WhiteSmoke, while row 1, the first row, gets the
        ' grey 220 shade.
        colFg = IIf(_Mode = eMode.Hover, _HoverForeColor, IIf(isSelected(), _SelectedForeColor, _NormalForeColor))
        colIdx = IIf(_Mode = eMode.Hover, _HoverBackColor, IIf(isSelected(), _SelectedBackColor, IIf(_Index Mod 2 = 0, _NormalEvenBackColor, _NormalOddBackColor)))

        Using b As New SolidBrush(colIdx)
            gph.FillRectangle(b, 0, 0, tmpBMP.Width, tmpBMP.Height)
        End Using
        gph.FillRectangle(Brushes.Black, 464, 0, 480, 60)


        ' The icon depends only on whether the item is an ANSI font; every other type gets the
        ' ASCII icon.
        gph.DrawImageUnscaled(IIf(_item.Type = eAnsiFontTypes.AnsiFont, My.Resources.ansi2, My.Resources.ascii), New Point(190, 20))

        If _item.PreviewImage IsNot Nothing Then
            gph.DrawImageUnscaled(_item.PreviewImage, New Point(464, 0))
        End If


        ' Text Color...
        Using br As New SolidBrush(colFg)
            gph.DrawString(_Index.ToString & ".", _FontFntIdx, br, New Point(3, 10))

            gph.DrawString(_item.Name, _FontFntName, br, New Point(35, 3))
            ' The "by" line is drawn only when the creator text is not blank after trimming.
            If _item.CreatedBy.Trim <> "" Then
                gph.DrawString("  by " & _item.CreatedBy.Trim, _FontFntCreator, br, New Point(35, 20))
            End If

            gph.DrawString(_CreatedDateString, _FontFntDates, br, New Point(35, 40))
            gph.DrawString(_UpdatedDateString, _FontFntDates, br, New Point(115, 40))

            gph.DrawString(_Chars1, _FontFntChrs, br, New Point(249, 3))
            gph.DrawString(_Chars2, _FontFntChrs, br, New Point(249, 20))
            gph.DrawString(_Chars3, _FontFntChrs, br, New Point(249, 40))
        End Using

        gph.Dispose()
        ' The previous bitmap is kept so it can be disposed once the new one is in place, so each
        ' redraw releases its old image.
        Dim oldBmp As Bitmap = TryCast(Me.Value, Bitmap)
        Me.Value = tmpBMP
        If oldBmp IsNot Nothing AndAlso oldBmp IsNot tmpBMP Then oldBmp.Dispose()

        Return tmpBMP
    End Function

    ''' <summary>
    ''' Builds a fresh bitmap on every paint and passes it to the base image cell as both value and
    ''' formatted value, so the drawing always follows the current mode and selection.
    ''' </summary>
    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, elementState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)

        Dim img As Bitmap = ContentToImage()
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, img, img, errorText, cellStyle, advancedBorderStyle, paintParts)

    End Sub

    ''' <summary>
    ''' Setting False does nothing; there is no way to clear a selection through this property.
    ''' </summary>
    Public Property FontIsSelected() As Boolean
        Get
            Return isSelected()
        End Get
        Set(value As Boolean)
            If value Then
                Call SelectThisFont()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed size of the drawn image; FontList.AddFontItem copies these into the row height and
    ''' column width.
    ''' </summary>
    Public Width As Integer
    Public Height As Integer


    Public Sub New()

        Me.Width = 950
        Me.Height = 60

        _Index = 1
        Me.ImageLayout = DataGridViewImageCellLayout.Normal
    End Sub

    ''' <summary>
    ''' Sets the item and index before drawing, because InvalidateMe at the end reads both.
    ''' </summary>
    Public Sub New(ByVal fnt As FontSelectorItem, ByVal idx As Integer)
        Call Me.New()
        ' Remember the font
        _item = fnt
        _Index = idx

        ' Make default strings for the created and updated respectively.
        _CreatedDateString = FormatDateTime(fnt.DateCreated, DateFormat.ShortDate) & " " &
            FormatDateTime(fnt.DateCreated, DateFormat.ShortTime)
        _UpdatedDateString = FormatDateTime(fnt.LastChanged, DateFormat.ShortDate) & " " &
            FormatDateTime(fnt.LastChanged, DateFormat.ShortTime)

        'Split chars
        _Chars1 = Left(fnt.AvailableCharList, 32)
        ' Left takes characters 1 to 32, Mid takes 33 to 64, and Right takes the last 30. For a
        ' 94-character list, the third line holds characters 65 to 94.
        _Chars2 = Mid(fnt.AvailableCharList, 33, 32)
        _Chars3 = Right(fnt.AvailableCharList, 30)
        ' Draw to bmp
        Call InvalidateMe()
    End Sub

    ''' <summary>
    ''' Only marks the grid as mouse-driven; the hover highlight itself comes from the enter and
    ''' leave handlers.
    ''' </summary>
    Public Sub Me_MouseMove(ByVal Sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If Me.DataGridView IsNot Nothing Then
            DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse
        End If

    End Sub

    Public Sub Me_MouseOver(ByVal Sender As Object, e As System.EventArgs)

        If Me.DataGridView IsNot Nothing Then
            ' Hover changes are ignored in keyboard mode, so a mouse resting over a row does not
            ' undo the keyboard highlight.
            If DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse Then
                _Mode = eMode.Hover
                InvalidateMe()
            End If
        End If
    End Sub
    Public Sub Me_MouseLeave(ByVal Sender As Object, e As System.EventArgs)

        If Me.DataGridView IsNot Nothing Then
            If DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse Then
                _Mode = eMode.Normal
                InvalidateMe()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the row first, so Finished is raised after the selection has been stored.
    ''' </summary>
    Public Sub me_doubleclicked(ByVal Sender As Object, e As System.EventArgs)
        Call me_clicked(Sender, e)

        RaiseEvent Finished(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Sets mouse mode before selecting, so the row is drawn with hover colours. FontList's Enter
    ''' and Space handling sets Keyboard again afterwards.
    ''' </summary>
    Public Sub me_clicked(ByVal Sender As Object, e As System.EventArgs)
        If Me.DataGridView IsNot Nothing Then
            DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse
            _Mode = eMode.Hover
            SelectThisFont()
        End If
    End Sub
    Protected Overrides Sub OnClick(e As DataGridViewCellEventArgs)
        MyBase.OnClick(e)

        If Me.DataGridView IsNot Nothing Then
            DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse
            _Mode = eMode.Hover
            SelectThisFont()
        End If
    End Sub

    ''' <summary>
    ''' Same as a click, followed by Finished, which FontList forwards as SelectionFinished.
    ''' </summary>
    Protected Overrides Sub OnDoubleClick(e As DataGridViewCellEventArgs)
        MyBase.OnDoubleClick(e)

        If Me.DataGridView IsNot Nothing Then
            DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse
            _Mode = eMode.Hover
            SelectThisFont()
        End If

        RaiseEvent Finished(Me, EventArgs.Empty)
    End Sub



    Protected Overrides Sub OnMouseLeave(rowIndex As Integer)
        MyBase.OnMouseLeave(rowIndex)

        If Me.DataGridView IsNot Nothing Then
            If DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse Then
                _Mode = eMode.Normal
                InvalidateMe()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Redraws on every move, even when the mode is unchanged.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        MyBase.OnMouseMove(e)
        If Me.DataGridView IsNot Nothing Then
            DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse
            InvalidateMe()
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(rowIndex As Integer)
        MyBase.OnMouseEnter(rowIndex)
        If Me.DataGridView IsNot Nothing Then
            If DirectCast(Me.DataGridView, FontList).CtrlType = eControlType.Mouse Then
                _Mode = eMode.Hover
                InvalidateMe()
            End If
        End If

    End Sub

End Class

''' <summary>
''' A single image column holds one FontItem per row. CurrentIndex tracks the keyboard and selection
''' position, and all navigation moves the hover highlight between rows.
''' </summary>
<Serializable()> _
Public Class FontList
    Inherits DataGridView
    Private col As DataGridViewImageColumn
    ''' <summary>
    ''' Read and written by every FontItem through a DirectCast of its DataGridView, so cells only
    ''' work inside a FontList.
    ''' </summary>
    Public CtrlType As eControlType = eControlType.Mouse
    ''' <summary>
    ''' -1 means nothing has been selected or navigated yet. Up, Down and the KeyPressed keys index
    ''' Rows with this value, so they need it to name an existing row.
    ''' </summary>
    Public CurrentIndex As Integer = -1
    Public Delegate Sub FontSelectionChangedEventHandler(ByVal sender As Object, idx As Integer)
    Public Delegate Sub SelectionFinishedEventHandler(Sender As Object, e As System.EventArgs)

    Public Sub New()
        ' Fill sizing and a single image column with no headers make each row show only the drawn
        ' bitmap.
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.Selectable, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        Me.UpdateStyles()
        Me.TabStop = True
        Me.RowHeadersVisible = False
        Me.ColumnHeadersVisible = False
        Me.AllowUserToAddRows = False
        Me.AllowUserToDeleteRows = False
        Me.ScrollBars = ScrollBars.Vertical
        Me.ShowCellErrors = False
        Me.ShowRowErrors = False
        Me.ShowEditingIcon = False
        Me.MultiSelect = False

        Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

        Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect


        col = New DataGridViewImageColumn(False)
        col.Name = "col"


        Me.Columns.Add(col)

        ' PageUp, PageDown, Home, End, Enter and Space are handled on KeyDown, while Up and Down
        ' are caught earlier in ProcessCmdKey.
        AddHandler KeyDown, AddressOf KeyPressed

    End Sub
    ''' <summary>
    ''' Takes focus back while this grid's form is the active form. Form.ActiveForm is Nothing when
    ''' no form of the application is active, and the resulting exception is swallowed.
    ''' </summary>
    Private Sub me_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        Try

            If Form.ActiveForm.Equals(Me.FindForm()) Then
                Me.Focus()
            End If
        Catch ex As Exception


        End Try


    End Sub
    ''' <summary>
    ''' Subscribes to the cell's events before adding the row. CreateCells must run first so there
    ''' is a cell 0 to replace with the FontItem, and the row and column take the cell's 60 and 950
    ''' pixel size.
    ''' </summary>
    Public Sub AddFontItem(fi As FontItem)

        AddHandler fi.FontSelected, AddressOf SelFontChange
        AddHandler fi.Finished, AddressOf Finished
        Dim r As New DataGridViewRow
        r.Height = fi.Height

        r.CreateCells(Me)

        Me.Columns(0).Width = fi.Width

        With r
            .Cells(0) = fi

        End With
        Dim ri As Integer = Me.Rows.Add(r)
    End Sub


    Public Event FontSelectionChanged As FontSelectionChangedEventHandler
    Public Event SelectionFinished As SelectionFinishedEventHandler

    ''' <summary>
    ''' Keeps CurrentIndex in step with mouse and Space selections, so keyboard navigation continues
    ''' from the selected row.
    ''' </summary>
    Public Sub SelFontChange(ByVal sender As Object, idx As Integer)
        Me.CurrentIndex = idx
        RaiseEvent FontSelectionChanged(sender, idx)
    End Sub

    Private Sub Finished(sender As Object, e As System.EventArgs)
        RaiseEvent SelectionFinished(sender, e)
    End Sub

    ''' <summary>
    ''' Any command key switches to keyboard mode. Up and Down move the highlight here, and the key
    ''' is still passed to the base grid afterwards.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        Me.CtrlType = eControlType.Keyboard
        Select Case keyData

            Case Keys.Down

                Me.Down()
                Exit Select

            Case Keys.Up

                Me.Up()
                Exit Select

            Case Keys.Left


        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Moves the highlight one row up and wraps from row 0 to the last row. The scroll keeps the
    ''' current row fourth from the top; for example, CurrentIndex 10 puts row 7 first, and indexes
    ''' below 3 scroll to the top.
    ''' </summary>
    Friend Sub Up()

        DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem).Mode = FontItem.eMode.Normal
        If CurrentIndex = 0 Then
            DirectCast(Me.Rows(Me.Rows.Count - 1).Cells(0), FontItem).Mode = FontItem.eMode.Hover
            CurrentIndex = Me.Rows.Count - 1
        Else
            DirectCast(Me.Rows(CurrentIndex - 1).Cells(0), FontItem).Mode = FontItem.eMode.Hover
            CurrentIndex = CurrentIndex - 1
        End If
        If CurrentIndex < 3 Then
            Me.FirstDisplayedScrollingRowIndex = 0
        Else
            Me.FirstDisplayedScrollingRowIndex = CurrentIndex - 3
        End If
    End Sub
    ''' <summary>
    ''' Mirror of Up: wraps from the last row to row 0 and scrolls the same way.
    ''' </summary>
    Friend Sub Down()

        DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem).Mode = FontItem.eMode.Normal
        If CurrentIndex = Me.Rows.Count - 1 Then
            DirectCast(Me.Rows(0).Cells(0), FontItem).Mode = FontItem.eMode.Hover
            CurrentIndex = 0
        Else
            DirectCast(Me.Rows(CurrentIndex + 1).Cells(0), FontItem).Mode = FontItem.eMode.Hover
            CurrentIndex = CurrentIndex + 1
        End If
        If CurrentIndex < 3 Then
            Me.FirstDisplayedScrollingRowIndex = 0
        Else
            Me.FirstDisplayedScrollingRowIndex = CurrentIndex - 3
        End If
    End Sub

    ''' <summary>
    ''' Page keys jump 8 rows and clamp to the ends. With 20 rows and CurrentIndex 15, PageDown
    ''' gives 23, which is clamped to 19. If the clamped target equals the current row, only the
    ''' scroll is reapplied.
    ''' </summary>
    Friend Sub KeyPressed(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.PageDown Then
            Dim x As Integer = CurrentIndex + 8
            If x > Me.Rows.Count - 1 Then x = Me.Rows.Count - 1
            If x <> CurrentIndex Then

                DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem).Mode = FontItem.eMode.Normal
                DirectCast(Me.Rows(x).Cells(0), FontItem).Mode = FontItem.eMode.Hover
                CurrentIndex = x
            End If
            If CurrentIndex < 3 Then
                Me.FirstDisplayedScrollingRowIndex = 0
            Else
                Me.FirstDisplayedScrollingRowIndex = CurrentIndex - 3
            End If
        End If
        If e.KeyCode = Keys.PageUp Then
            Dim y As Integer = CurrentIndex - 8
            If y < 0 Then y = 0
            If y <> CurrentIndex Then

                DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem).Mode = FontItem.eMode.Normal
                DirectCast(Me.Rows(y).Cells(0), FontItem).Mode = FontItem.eMode.Hover
                CurrentIndex = y
            End If
            If CurrentIndex < 3 Then
                Me.FirstDisplayedScrollingRowIndex = 0
            Else
                Me.FirstDisplayedScrollingRowIndex = CurrentIndex - 3
            End If
        End If



        ' Home needs no scroll calculation because row 0 is always shown from the top.
        If e.KeyCode = Keys.Home Then
            DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem).Mode = FontItem.eMode.Normal
            DirectCast(Me.Rows(0).Cells(0), FontItem).Mode = FontItem.eMode.Hover
            CurrentIndex = 0
            Me.FirstDisplayedScrollingRowIndex = 0
        End If
        If e.KeyCode = Keys.End Then
            DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem).Mode = FontItem.eMode.Normal
            DirectCast(Me.Rows(Me.Rows.Count - 1).Cells(0), FontItem).Mode = FontItem.eMode.Hover
            CurrentIndex = Me.Rows.Count - 1
            If CurrentIndex < 3 Then
                Me.FirstDisplayedScrollingRowIndex = 0
            Else
                Me.FirstDisplayedScrollingRowIndex = CurrentIndex - 3
            End If
        End If
        ' Enter acts like a double-click: it selects the row and raises Finished. The cell handler
        ' switches to mouse mode, so keyboard mode is restored after the call.
        If e.KeyCode = Keys.Enter Then
            DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem).me_doubleclicked(DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem), EventArgs.Empty)
            Me.CtrlType = eControlType.Keyboard
        End If
        ' Space selects the highlighted row without raising Finished.
        If e.KeyCode = Keys.Space Then

            DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem).me_clicked(DirectCast(Me.Rows(CurrentIndex).Cells(0), FontItem), EventArgs.Empty)
            Me.CtrlType = eControlType.Keyboard
        End If
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Steps 60 pixels per wheel event, one row height, or 190 while any modifier key is held.
    ''' Wheel down gives a negative Delta, which negates the step; for example, Y 0 with Delta -120
    ''' gives 0 - (-60) = 60.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(e As System.Windows.Forms.MouseEventArgs)

        Me.CtrlType = eControlType.Mouse
        Dim l As Integer
        If Control.ModifierKeys = Keys.None Then
            l = 60
        Else
            l = 190
        End If
        If e.Delta < 0 Then l = 0 - l
        Me.UpdateScrollPosition(New Point(Math.Abs(Me.AutoScrollOffset.X), Math.Abs(Me.AutoScrollOffset.Y) - l))

        MyBase.OnMouseWheel(e)
        Me.Invalidate()

    End Sub

    Public Sub SetScrollPos(position As Point)
        Me.UpdateScrollPosition(position)
    End Sub

    Protected Overrides Sub OnScroll(se As ScrollEventArgs)
        Me.Invalidate()
        MyBase.OnScroll(se)


    End Sub

    ''' <summary>
    ''' Stores the offset, repaints, and then raises a ThumbPosition scroll, which repaints again
    ''' through OnScroll.
    ''' </summary>
    Protected Overridable Sub UpdateScrollPosition(position As Point)

        Me.AutoScrollOffset = position
        Me.Invalidate()
        Me.OnScroll(New ScrollEventArgs(ScrollEventType.ThumbPosition, 0))
    End Sub

End Class
