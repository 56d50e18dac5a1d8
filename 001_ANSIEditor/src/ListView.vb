' A scrolling list control draws only the rows currently in view from an observable collection
' into an off-screen buffer, and tracks a selected row (set by click, SelectIndex or selectedIdx)
' and an active row (the one under the mouse). Edits to the collection, padding or height changes,
' scrolling, resizing and selection changes call OnInvalidateBuffer, which drops the buffer and
' updates the scroll extent. The next OnPaint then rebuilds the buffer through the overridable
' paint hooks in a fixed order and renders it. BeginUpdate and EndUpdate suppress that rebuild
' between them. The companion collection sorts itself in place with Move calls, so listeners
' receive move notifications.
Imports System.Collections.Specialized
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class CustomBufferedList
    Inherits UserControl

    'a collection that notifies listeners of dynamic changes when items get added, removed or the whole list is refreshed.
    Private WithEvents _items As SortableObservableCollectionOfATEFL
    ''' <summary>
    ''' Index of the hovered row, or -1 when the pointer is over no row; setting the selection
    ''' overwrites it.
    ''' </summary>
    Private activeItem As Integer
    Public Event LastRenderTimeChanged As EventHandler
    Public Event SelectedItemChanged As EventHandler
    Public Event ActiveItemChanged As EventHandler
    ''' <summary>
    ''' -1 means nothing is selected; the field starts at 0, so row 0 draws as selected until
    ''' something else is chosen.
    ''' </summary>
    Private selectedItem As Integer
    <Browsable(False)> Public Overridable Property Items As SortableObservableCollectionOfATEFL
        Get
            Return _items
        End Get
        Set(value As SortableObservableCollectionOfATEFL)
            _items = value
        End Set
    End Property

    ''' <summary>
    ''' When True, each invalidation forces the active index back to the selected one, which
    ''' replaces any hover highlight.
    ''' </summary>
    Public Property ActiveIsSelected As Boolean = False

    Private _itemHeight As Integer = 18

    Private _itemPadding As Padding
    'Determines the padding to be applied to each list entry.  Multiple spaces can be set.
    <Description("Padding/Distance between individual list items"), Category("Appearance"), Browsable(True)> _
    Public Property itemPadding() As Padding
        Get
            Return _itemPadding
        End Get
        Set(Value As Padding)
            ' Comparing first avoids a buffer rebuild when the same padding is assigned again.
            If Not itemPadding.Equals(Value) Then
                _itemPadding = Value
                OnInvalidateBuffer()
            End If
        End Set
    End Property

    'Module Declarations
    Private buffer As BufferedGraphics
    Private bufferContext As BufferedGraphicsContext
    Private lastRender As Long
    ''' <summary>
    ''' Re-entrancy guard for OnInvalidateBuffer, so nested calls made while it runs return
    ''' immediately.
    ''' </summary>
    Private painting As Boolean
    <Browsable(False)> Public suspended As Boolean

    'Painting
    Private myformat As StringFormat
    Private mycolor As Brush

    Public Sub New()
        ' OnPaint draws into a buffer from the application's buffered-graphics context.
        bufferContext = BufferedGraphicsManager.Current
    End Sub

#Region "Routines: Public"
    'Description: Convenience routine to select an item in the list.  It was implemented this way to also handle scrolling of the item to view, and reselection on redraws of the list.
    Public Sub SelectIndex(newidx As Integer)
        ' Scroll math: with Height 180 and fullitemheight 18, visibleitems is 10. For 100 items,
        ' index 3 scrolls to the top, index 95 (greater than 90) scrolls to the last page at 1620,
        ' and index 50 is centred at 18*(50-5)=810.
        If (newidx <> selectedItem) And (newidx < _items.Count) And (newidx >= 0) Then

            'Scroll to the index
            Dim mytop& = 0
            Dim visibleitems% = CInt(Me.Height / fullitemheight)
            If newidx < visibleitems Then
                mytop = 0
            ElseIf newidx > (_items.Count - visibleitems) Then
                mytop = ((_items.Count - visibleitems) * fullitemheight)
            Else
                mytop = fullitemheight * (newidx - (visibleitems / 2))
            End If
            Me.AutoScrollPosition = New Point(0, mytop)

            'Select it.
            selectedIdx = newidx
        ElseIf newidx <> selectedItem Then 'If not a valid parameter, reselect everyting.  Doing so will force a redraw of the control.
            selectedItem = -1
            OnInvalidateBuffer()
        End If
    End Sub

    <Browsable(False)> Public Property selectedIdx As Integer
        Get
            Return selectedItem
        End Get
        Set(value As Integer)
            ' Raises SelectedItemChanged with ListChangedEventArgs carrying the new index and then
            ' the old one; the active row follows the selection.
            If value <> selectedItem Then
                Dim old% = selectedItem
                selectedItem = value
                activeItem = value 'an obvious assumption
                OnInvalidateBuffer()
                RaiseEvent SelectedItemChanged(Me, New ListChangedEventArgs(ListChangedType.ItemChanged, value, old))
            End If
        End Set
    End Property

    <Browsable(False)> Public Property activeIdx As Integer
        Get
            Return activeItem
        End Get
        Set(value As Integer)
            ' Unlike mouse hovering, which writes activeItem directly, only this setter raises
            ' ActiveItemChanged.
            If value <> activeItem Then
                Dim old% = activeItem
                activeItem = value
                OnInvalidateBuffer()
                RaiseEvent ActiveItemChanged(Me, New ListChangedEventArgs(ListChangedType.ItemChanged, value, old))
            End If
        End Set
    End Property

    '    Get the item index based on a screen coordinate.  (x and y)
    'Return: Item index in the list.  
    Public Function GetItemAt(mylocation As Point) As Integer
        ' Rows fully scrolled out of view above are skipped, and the first candidate rectangle
        ' starts at the negative partial offset. For example, with fullitemheight 18 and scroll Y
        ' -40, two rows are covered and the first rectangle spans -4..14, so y=20 lands in the
        ' second rectangle and returns 2+1=3.
        Dim numcoveredItems%
        If fullitemheight > 0 Then
            numcoveredItems = CInt(Math.Floor(Math.Abs(Me.AutoScrollPosition.Y) / fullitemheight))
        Else
            numcoveredItems = 0
        End If
        Dim maxitemcnt% = CInt(Math.Ceiling(Me.Height / fullitemheight))
        Dim mypos = Me.AutoScrollPosition
        Dim myrect As New Rectangle(0, 0 - (Math.Abs(mypos.Y) Mod fullitemheight), Me.Width, fullitemheight)
        Dim idx% = 0
        Do While (0 <= (numcoveredItems + idx) AndAlso (numcoveredItems + idx) < _items.Count AndAlso maxitemcnt > idx)
            If myrect.Contains(mylocation) Then
                Return numcoveredItems + idx
            End If
            myrect.Y += fullitemheight
            idx += 1
        Loop
        ' Reached for points below the last item or outside every visible row.
        Return -1
    End Function
#End Region

#Region "Prototypes: Public"

    ''' <summary>
    ''' Rebuilds stay suppressed until EndUpdate, which clears the flag and invalidates once.
    ''' </summary>
    Public Sub BeginUpdate()
        suspended = True
    End Sub

    Public Sub EndUpdate()
        suspended = False
        OnInvalidateBuffer()
    End Sub

    ''' <summary>
    ''' Empty hook called after all visible rows are painted, with the same first index, row count
    ''' and offset that BeforeItemsPaint received.
    ''' </summary>
    Public Overridable Sub AfterItemsPaint(StartIndex%, NumVisibleItems%, OffsetPos%)
    End Sub

    '    Paint anything that should be beneath the items before any drawing takes place.  Invoked immediately before all items get redrawn.
    Public Overridable Sub BeforeItemsPaint(StartIndex%, NumVisibleItems%, OffsetPos%)
        If NumVisibleItems > 0 Then
            ' The previous StringFormat is disposed before a new one replaces it on each rebuild.
            If myformat IsNot Nothing Then myformat.Dispose()
            myformat = New StringFormat With _
            {
                .Alignment = StringAlignment.Near,
                .LineAlignment = StringAlignment.Center
            }
        End If
    End Sub

    Public Overridable Sub PaintSelectedItem(ByRef g As Graphics, bounds As Rectangle, index As Integer)
        ' A horizontal gradient that goes from dark to light blue across the row's padded bounds.
        Using mybrush As New Drawing2D.LinearGradientBrush(bounds, Color.DarkBlue, Color.LightBlue, Drawing2D.LinearGradientMode.Horizontal)
            g.FillRectangle(mybrush, bounds)
            mybrush.Dispose()
        End Using
    End Sub

    Public Overridable Sub PaintActiveItem(ByRef g As Graphics, bounds As Rectangle, index As Integer)
        Using mybrush As Brush = New SolidBrush(Color.Yellow)
            g.FillRectangle(mybrush, bounds)
            mybrush.Dispose()
        End Using
    End Sub

    Public Overridable Sub PaintNormalItem(ByRef g As Graphics, bounds As Rectangle, index As Integer)
        ' Alternates by absolute item index rather than screen position, so the stripes stay with
        ' their items while scrolling.
        Using mybrush As Brush = New SolidBrush(IIf(index Mod 2 = 0, Color.White, Color.WhiteSmoke))
            g.FillRectangle(mybrush, bounds)
            mybrush.Dispose()
        End Using
    End Sub

    Public Overridable Sub PaintItemInitialize(ByRef g As Graphics, bounds As Rectangle, index As Integer, bIsSelected As Boolean, bIsActive As Boolean)
        'Initialize variables for painting.  This is invoked for EVERY item just before drawing with any variables you need.
        'Selection Behavior: White text
        mycolor = If(bIsSelected, Brushes.White, Brushes.Black)
    End Sub

    '    Catch all.  Invoked for every item after all other painting has taken place.

    Public Overridable Sub PaintItemFinalize(ByRef g As Graphics, bounds As Rectangle, index As Integer, bIsSelected As Boolean, bIsActive As Boolean)
    End Sub
#End Region

#Region "Routines: Events"
    Public Overridable Sub OnInvalidateBuffer()
        ' Disposing the buffer is what makes the next OnPaint redraw all rows; otherwise OnPaint
        ' only re-renders the cached image.
        If Not painting Then
            If suspended Then
                Exit Sub
            End If
            painting = True
            If buffer IsNot Nothing Then
                buffer.Dispose()
                buffer = Nothing
            End If

            If ActiveIsSelected AndAlso activeIdx <> selectedIdx Then
                activeItem = selectedItem
            End If
            ' The scroll extent is rows times full row height, e.g. 100 items of 22 px give 2200
            ' px. _items must be assigned before any invalidation reaches this line.
            AutoScrollMinSize = New Size(0, fullitemheight * _items.Count)
            Invalidate()
            painting = False
        End If
    End Sub

#End Region

    <Browsable(False)> ReadOnly Property LastRenderTime() As Long
        Get
            Return lastRender
        End Get
    End Property

    <Browsable(True), Description("The height of an item in the list."), DefaultValue(18), Category("Appearance")> _
    Public Property ItemHeight() As Integer
        Get
            Return _itemHeight
        End Get
        Set(ByVal Value As Integer)
            If _itemHeight <> Value Then
                _itemHeight = Value
                OnInvalidateBuffer()
            End If
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            ' Reports 0 when no collection has been assigned.
            Return IIf(_items Is Nothing, 0, _items.Count)
        End Get
    End Property


    Private Sub ItemsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _items.CollectionChanged
        OnInvalidateBuffer()
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim lidx% = GetItemAt(e.Location)
        ' Writes the field directly, so hovering raises no ActiveItemChanged; moving off all rows
        ' sets it to -1.
        If lidx <> activeItem Then
            activeItem = lidx
            OnInvalidateBuffer()
        End If
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        ' Clicking outside any row yields -1, which clears the selection through selectedIdx and
        ' raises SelectedItemChanged.
        Dim lidx% = GetItemAt(e.Location)
        If lidx <> selectedItem Then
            selectedIdx = lidx
            OnInvalidateBuffer()
        End If
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        ' Delta is 120 per wheel notch, so one notch toward the user with 3 scroll lines gives +3
        ' rows, or 54 px at 18 px per row. The base handler is not called, so this replaces
        ' default wheel scrolling.
        Dim numscrolllines% = CInt(-e.Delta * SystemInformation.MouseWheelScrollLines / 120)
        Dim scrollheight% = numscrolllines * fullitemheight
        If scrollheight <> 0 Then
            ' The AutoScrollPosition getter returns negative offsets, so it is negated to get the
            ' current position, and Max clamps the result at the top.
            AutoScrollPosition = New Point(-AutoScrollPosition.X, Math.Max((-AutoScrollPosition.Y + scrollheight), 0))
            OnInvalidateBuffer()
        End If
    End Sub

    <Browsable(False)> Public ReadOnly Property fullitemheight() As Integer
        Get
            ' The row pitch used for all scroll and hit math, e.g. 18 + 2 top + 2 bottom padding =
            ' 22.
            Return _itemHeight + _itemPadding.Top + _itemPadding.Bottom
        End Get
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim sw = Stopwatch.StartNew
        ' Only a missing buffer triggers drawing; otherwise the cached image from the last rebuild
        ' is rendered unchanged.
        If buffer Is Nothing Then
            Dim bounds As New Rectangle(0, 0, Width, Height)
            buffer = bufferContext.Allocate(e.Graphics, bounds)
            '            This is as fast as it will go.  Only repaint the buffer if neccisary.
            If Not BackColor.Equals(Color.Transparent) Then
                Using b As Brush = New SolidBrush(BackColor)
                    buffer.Graphics.FillRectangle(b, bounds)
                    b.Dispose()
                End Using
            End If
            If _items.Count > 0 AndAlso fullitemheight > 0 Then
                '                Item cache values that the child controls don't really care about.
                '                End loop if we are past the last visible item in the scrollable control.  (Less needed draws)
                Dim numcoveredItems% = 0
                If fullitemheight > 0 Then
                    numcoveredItems = CInt(Math.Floor(Math.Abs(Me.AutoScrollPosition.Y) / fullitemheight))
                End If
                Dim maxitemcnt% = CInt(Math.Ceiling(Me.Height / fullitemheight))
                ' The negative pixel offset of the partly scrolled top row, e.g. scroll Y -50 with
                ' 22 px rows gives 2 covered rows and offset -6.
                Dim offsetpos% = 0 - (Math.Abs(Me.AutoScrollPosition.Y) Mod fullitemheight)
                BeforeItemsPaint(numcoveredItems, maxitemcnt, offsetpos)
                Dim idx%
                Dim itembounds As Rectangle
                ' Ceiling counts a partly visible bottom row, e.g. Height 100 with 22 px rows
                ' draws up to 5 rows; the check below stops at the collection's end.
                For idx = 0 To maxitemcnt - 1
                    If _items.Count <= (numcoveredItems + idx) OrElse 0 > (numcoveredItems + idx) Then Exit For
                    itembounds = New Rectangle(0, ((idx * fullitemheight) + offsetpos), Width, fullitemheight)

                    ' The row rectangle is shrunk by the padding, so the hooks receive only the
                    ' inner area and the padding keeps the background colour.
                    itembounds.Y += itemPadding.Top
                    itembounds.X += itemPadding.Left
                    itembounds.Height -= (itemPadding.Top + itemPadding.Bottom)
                    itembounds.Width -= (itemPadding.Left + itemPadding.Right)
                    Dim bIsSelected = False
                    Dim bIsActive = False
                    Dim lidx% = numcoveredItems + idx
                    ' Selection takes precedence, so a row that is both selected and active is
                    ' painted only as selected.
                    If selectedItem = lidx Then
                        bIsSelected = True
                    ElseIf activeItem = lidx Then
                        bIsActive = True
                    End If
                    ' Per-row hook order is Initialize, then exactly one of Selected, Active or
                    ' Normal, then Finalize.
                    PaintItemInitialize(buffer.Graphics, itembounds, lidx, bIsSelected, bIsActive)
                    If bIsSelected Then
                        PaintSelectedItem(buffer.Graphics, itembounds, lidx)
                    ElseIf bIsActive Then
                        PaintActiveItem(buffer.Graphics, itembounds, lidx)
                    Else
                        PaintNormalItem(buffer.Graphics, itembounds, lidx)
                    End If
                    PaintItemFinalize(buffer.Graphics, itembounds, lidx, bIsSelected, bIsActive)
                Next idx

                AfterItemsPaint(numcoveredItems, maxitemcnt, offsetpos)
            End If
        End If
        buffer.Render(e.Graphics)
        sw.Stop()
        ' Measures both full rebuilds and plain re-renders of the cached buffer.
        lastRender = sw.ElapsedMilliseconds
        RaiseEvent LastRenderTimeChanged(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)

        MyBase.OnResize(e)
        ' The buffer is allocated at the control's size, so a resize must discard it.
        OnInvalidateBuffer()
    End Sub

    Protected Overrides Sub OnScroll(se As ScrollEventArgs)
        MyBase.OnScroll(se)
        OnInvalidateBuffer()
    End Sub

End Class

''' <summary>
''' An observable collection of ATEFL items that can be sorted in place.
''' </summary>
Public Class SortableObservableCollectionOfATEFL
    Inherits ObservableCollection(Of ATEFL)

    ''' <summary>
    ''' Sorts a copy with ATEFLSorter, then moves each item to its sorted index. For example,
    ''' [C,A,B] becomes [A,C,B] after A moves, then [A,B,C]. Each Move raises CollectionChanged, so
    ''' a bound list invalidates once per move unless BeginUpdate is in effect.
    ''' </summary>
    Public Sub Sort(Optional field As ATEFLSorter.eSortBy = ATEFLSorter.eSortBy.Name, Optional dir As ATEFLSorter.eSortDir = ATEFLSorter.eSortDir.ASC)
        Dim sortableList = Me.ToList()
        sortableList.Sort(New ATEFLSorter(field, dir))
        For Each entry In sortableList
            Me.Move(Me.IndexOf(entry), sortableList.IndexOf(entry))
        Next entry
    End Sub

End Class
