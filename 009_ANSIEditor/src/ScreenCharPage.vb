''' <summary>
''' Keeps a text-mode character screen as an ArrayList of line objects, addressed by column x and
''' row y, and supports editing, undo and export of that screen. Editing methods change cells, set
''' UnsavedChanges and raise RefreshRedrawRequired, and while trapUndo is True they push an
''' UndoObject onto the undo stack. Undo takes the newest entry and replays its stored state with
''' trapUndo off, so the replay is not recorded again, then moves the entry to the redo stack; Redo
''' does the reverse. The undo and redo stacks are rebuilt by InitOther, which the filling
''' constructors and the deserialization callback call, and PageSaved empties both. The to...
''' functions pass the page, with its hard space and end marker bytes, to a file-type writer that
''' produces the bytes.
''' </summary>
<Serializable()>
Public Class ScreenCharPage
    Inherits ArrayList
    Implements IDisposable, IScreenCharPage

    ''' <summary>
    ''' Byte used to fill blank cells in ClearPage from Reset, InsertColumn and DeleteColumn;
    ''' ColorsUsed also treats cells holding it as blank.
    ''' </summary>
    Private _DefaultChar As Byte = 32
    ''' <summary>
    ''' Default colours used for new cells; Reset sets these back to 7 and 0 every time it runs,
    ''' whatever was set before.
    ''' </summary>
    Private _DefaultForeColor As Byte = 7
    Private _DefaultBackColor As Byte = 0
    ''' <summary>
    ''' Stays True until PageSaved runs. The setter below changes it without raising any event.
    ''' </summary>
    Private _NeverSaved As Boolean = True
    ''' <summary>
    ''' Only the UnsavedChanges property raises UnsavedChangesChanged, so edits must go through the
    ''' property and not this field.
    ''' </summary>
    Private _UnsavedChanges As Boolean = False

    ''' <summary>
    ''' Cached results of ColumnsUsed and LinesUsed. -1 means nothing has been computed yet, and the
    ''' cache is bypassed while UnsavedChanges is True.
    ''' </summary>
    Private _ColumnsUsed As Integer = -1
    Private _LinesUsed As Integer = -1

    ''' <summary>
    ''' The undo and redo stacks are not serialized; they are created again once the page has been
    ''' deserialized.
    ''' </summary>
    <NonSerialized()>
    Private WithEvents _UndoStack As UndoCollection = Nothing
    <NonSerialized()>
    Private WithEvents _RedoStack As UndoCollection = Nothing

    ''' <summary>
    ''' While True, editing methods push undo entries. Undo, Redo, Reset and PageSaved turn it off
    ''' around their own changes so that those changes are not recorded.
    ''' </summary>
    Private _trapUndo As Boolean = True
    ''' <summary>
    ''' HardSpace and EndMarker are marker bytes. ColorsUsed skips the foreground of cells that hold
    ''' them, and the short export overloads pass them on to the writers.
    ''' </summary>
    Private _HardSpace As Byte = 0
    Private _EndMarker As Byte = 255

    ''' <summary>
    ''' Listeners are told about dirty-state changes, undo/redo counts, needed repaints, cursor
    ''' moves requested by Undo/Redo and changes in page size.
    ''' </summary>
    Public Event UnsavedChangesChanged(ByVal obj As Object, ByVal newvalue As Boolean) Implements IScreenCharPage.UnsavedChangesChanged
    Public Event UndoRedoCountsChanged(sender As Object, undocount As Integer, redocount As Integer) Implements IScreenCharPage.UndoRedoCountsChanged
    Public Event RefreshRedrawRequired(ByVal obj As Object, ByVal e As System.EventArgs) Implements IScreenCharPage.RefreshRedrawRequired
    Public Event UpdateCursorLocation(sender As Object, pnt As System.Drawing.Point) Implements IScreenCharPage.UpdateCursorLocation

    Public Event PageSizeChanged(sender As Object, e As System.EventArgs) Implements IScreenCharPage.PageSizeChanged

    ''' <summary>
    ''' The default and marker setters below only store the value; unlike UnsavedChanges they raise
    ''' no event and trigger no redraw.
    ''' </summary>
    Public Property HardSpace As Byte Implements IScreenCharPage.HardSpace
        Get
            Return _HardSpace
        End Get
        Set(value As Byte)
            If Not value.Equals(_HardSpace) Then
                _HardSpace = value
            End If
        End Set
    End Property

    Public Property EndMarker As Byte Implements IScreenCharPage.EndMarker
        Get
            Return _EndMarker
        End Get
        Set(value As Byte)
            If Not value.Equals(_EndMarker) Then
                _EndMarker = value
            End If
        End Set
    End Property


    Public Property DefaultChar As Byte Implements IScreenCharPage.DefaultChar
        Get
            Return _DefaultChar
        End Get
        Set(value As Byte)
            If Not value.Equals(_DefaultChar) Then
                _DefaultChar = value
            End If
        End Set
    End Property

    Public Property DefaultForeColor As Byte Implements IScreenCharPage.DefaultForeColor
        Get
            Return _DefaultForeColor
        End Get
        Set(value As Byte)
            If Not value.Equals(_DefaultForeColor) Then
                _DefaultForeColor = value
            End If
        End Set
    End Property

    Public Property DefaultBackColor As Byte Implements IScreenCharPage.DefaultBackColor
        Get
            Return _DefaultBackColor
        End Get
        Set(value As Byte)
            If Not value.Equals(_DefaultBackColor) Then
                _DefaultBackColor = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The attributes hide this flag from the designer and from the property grid; the setter only
    ''' stores the new value.
    ''' </summary>
    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property trapUndo() As Boolean Implements IScreenCharPage.trapUndo
        Get
            Return _trapUndo
        End Get
        Set(ByVal value As Boolean)
            If Not Equals(value, _trapUndo) Then
                _trapUndo = value
            End If
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.ReadOnly(True)> _
    Public Property NeverSaved() As Boolean Implements IScreenCharPage.NeverSaved
        Get
            Return _NeverSaved
        End Get
        Set(ByVal value As Boolean)
            _NeverSaved = value
        End Set
    End Property

    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property UndoStack() As IUndoCollection Implements IScreenCharPage.UndoStack
        Get
            Return _UndoStack
        End Get
        Set(ByVal value As IUndoCollection)
            _UndoStack = value
        End Set
    End Property

    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.Browsable(False)> _
    Public Property RedoStack() As IUndoCollection Implements IScreenCharPage.RedoStack
        Get
            Return _RedoStack
        End Get
        Set(ByVal value As IUndoCollection)
            _RedoStack = value
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.ReadOnly(True)> _
    Public ReadOnly Property RedoCount As Integer Implements IScreenCharPage.RedoCount
        Get
            ' Reads the stack directly, so it needs InitOther to have run. A page built with zero
            ' width or height leaves the stacks Nothing.
            Return _RedoStack.Count
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.ReadOnly(True)> _
    Public ReadOnly Property UndoCount As Integer Implements IScreenCharPage.UndoCount
        Get
            Return _UndoStack.Count
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property UnsavedChanges() As Boolean Implements IScreenCharPage.UnsavedChanges
        Get
            Return _UnsavedChanges
        End Get
        Set(ByVal value As Boolean)
            ' The event is raised only when the value actually changes, so setting True again
            ' during a series of edits raises nothing.
            If Not value.Equals(_UnsavedChanges) Then
                _UnsavedChanges = value
                RaiseEvent UnsavedChangesChanged(Me, value)
            End If

        End Set
    End Property


    ReadOnly Property SyncMe As Object Implements IScreenCharPage.SyncMe
        Get
            ' Each call wraps this page in a new thread-safe wrapper from ArrayList.Synchronized.
            Return ArrayList.Synchronized(Me)
        End Get
    End Property


    ReadOnly Property Width As Integer Implements IScreenCharPage.Width
        Get
            Return If(MyBase.Count > 0, _
                MyBase.Item(0).Count, 0)
        End Get
    End Property

    ReadOnly Property Height As Integer Implements IScreenCharPage.Height
        Get
            Return MyBase.Count
        End Get
    End Property

    ''' <summary>
    ''' Items in Lines... and number of lines
    ''' </summary>
    ''' <value></value>
    ''' 
    Public Property Size() As IMySize Implements IScreenCharPage.Size
        Get
            ' The getter returns a new MySize each time, so changing the returned object does not
            ' resize the page.
            Return New MySize(Width, Height)
        End Get
        Set(value As IMySize)
            ' Nothing means the current size, which changes nothing. A zero area is ignored, so
            ' the page can never be resized down to empty.
            If value Is Nothing Then
                value = Me.Size
            End If
            If value.Area = 0 Then Exit Property
            Dim orgsize As MySize
            Dim orgheight As Integer
            SyncLock Me
                orgsize = Me.Size
                orgheight = Height
                ' Shrinking removes the trailing lines. orgheight is lowered so that the width
                ' pass below only touches lines that still exist.
                If value.Height < orgsize.Height Then
                    MyBase.RemoveRange(value.Height, Height - value.Height)
                    MyBase.TrimToSize()
                    orgheight = value.Height
                    RaiseEvent PageSizeChanged(Me, EventArgs.Empty)
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
                ElseIf value.Height > orgsize.Height Then
                    MyBase.Capacity = value.Height
                    For i = Me.Height To value.Height - 1
                        MyBase.Add(New ScreenCharLine(value.Width))
                    Next
                    MyBase.TrimToSize()
                    RaiseEvent PageSizeChanged(Me, EventArgs.Empty)
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
                End If

                ' This runs after the height change, so a call that changes both height and width
                ' raises the two events twice.
                If value.Width <> orgsize.Width And Not (orgheight = 0) Then
                    For i = 0 To orgheight - 1
                        CType(MyBase.Item(i), IScreenCharLine).Width = value.Width
                    Next
                    RaiseEvent PageSizeChanged(Me, EventArgs.Empty)
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)

                End If
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' The default indexer takes the row first (y) and then the cell in that row (x). A bad index,
    ''' or any other failure, is rethrown as ArgumentException with the coordinates and the page
    ''' size in the message.
    ''' </summary>
    Default Public Property ScreenChar(ByVal x As Integer, ByVal y As Integer
                                      ) As IScreenChar Implements IScreenCharPage.ScreenChar, IScreenCharPage.Item
        Get
            Try
                Return CType(MyBase.Item(y), IScreenCharLine).Item(x)
            Catch ex As Exception
                Throw New ArgumentException("ScreenCharPage, Property: ScreenChar. " &
                                            ex.Message.ToString & " vbcrlf " &
                                            ex.StackTrace & vbCrLf &
                    "X: " & x.ToString & ",y:" & y.ToString & ", ScreenCharPage.width:" &
                    Me.Width.ToString & ",ScreenCharPage.height: " &
                  Me.Height.ToString)
            End Try

        End Get
        Set(ByVal value As IScreenChar)
            ' The setter records no undo entry and does not set UnsavedChanges. It only triggers a
            ' redraw.
            If value Is Nothing Then
                CType(MyBase.Item(y), IScreenCharLine).Item(x) = Nothing
            Else
                ' A slot that already holds a cell keeps that object and calls its Clone with
                ' value; only an empty slot is given the value reference itself.
                If CType(MyBase.Item(y), IScreenCharLine).Item(x) Is Nothing Then
                    CType(MyBase.Item(y), IScreenCharLine).Item(x) = value
                Else
                    CType(CType(MyBase.Item(y), IScreenCharLine).Item(x), IScreenChar).Clone(value)
                End If
            End If
            RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)

        End Set
    End Property

    ''' <summary>
    ''' Every element is cast to IScreenCharLine on read and on write, so anything that is not a
    ''' line fails here.
    ''' </summary>
    Public Overrides Property Item(index As Integer
                          ) As Object Implements IScreenCharPage.Item
        Get
            Return CType(MyBase.Item(index), IScreenCharLine)
        End Get
        Set(value As Object)
            MyBase.Item(index) = CType(value, IScreenCharLine)
        End Set
    End Property


    ''' <summary>
    ''' Capacity is set before the early exit. With zero width or height the page stays empty and
    ''' InitOther is skipped, so the undo and redo stacks stay Nothing.
    ''' </summary>
    Sub New(iWidth As Integer, iHeight As Integer)
        Me.Capacity = iHeight
        If iWidth = 0 Or iHeight = 0 Then Exit Sub
        For i = 0 To iHeight - 1
            MyBase.Add(New ScreenCharLine(iWidth))
        Next
        Me.InitOther()
    End Sub

    Sub New(size As IMySize)
        Me.Capacity = size.Height
        If size.Area = 0 Then Exit Sub
        For i As Integer = 0 To size.Height - 1
            MyBase.Add(New ScreenCharLine(size.Width))
        Next
        Me.InitOther()
    End Sub

    Sub New(size As MySize)
        Me.New(CType(size, IMySize))
    End Sub

    ''' <summary>
    ''' The column count is taken from the first row, either as an array length or as a list count.
    ''' Any other row type gives width 0, and the Size setter then ignores the zero area. Every row
    ''' must have at least that many cells, because the copy indexes each row late-bound.
    ''' </summary>
    Sub New(o As ArrayList)
        If o Is Nothing Then Exit Sub
        If o.Count = 0 Then Exit Sub
        Dim tmp As Object
        Dim W As Integer = 0
        tmp = o.Item(0)
        If (TypeOf tmp Is ScreenChar()) Then
            W = tmp.length
        ElseIf ((TypeOf tmp Is ArrayList) Or (TypeOf tmp Is List(Of ScreenChar))) Then
            W = tmp.count
        End If
        Me.Size = New MySize(W, o.Count)
        Dim x, y As Integer
        For y = 0 To o.Count - 1
            For x = 0 To W - 1
                Me.ScreenChar(x, y).Clone(o.Item(y)(x))
            Next
        Next
        Me.InitOther()

    End Sub

    Sub New(o As ScreenCharPage)
        Me.New(CType(o, IScreenCharPage))
    End Sub

    ''' <summary>
    ''' InitOther must run before Reset, because Reset ends in PageSaved, which reads UndoCount and
    ''' clears both stacks.
    ''' </summary>
    Sub New(o As IScreenCharPage)
        Me.InitOther()
        Me.Reset(o)
    End Sub

    Sub New(o As ScreenCharPage, a As Area)
        Me.New(CType(o, IScreenCharPage), CType(a, IArea))
    End Sub

    ''' <summary>
    ''' Copies TopLeft through BottomRight inclusive. Example: TopLeft (2,3) and BottomRight (5,4)
    ''' copy a 4 x 2 block into cells (0,0)..(3,1). This constructor calls InitOther after the copy.
    ''' </summary>
    Sub New(o As IScreenCharPage, a As IArea)
        If o Is Nothing Or a Is Nothing Then Exit Sub
        ' An empty source or an area with zero fill size leaves this page empty and without undo
        ' stacks.
        If o.Count = 0 Or a.FillSize = 0 Then Exit Sub
        Me.Size = New MySize(a.Width + 1, a.Height + 1)
        Dim r As Integer
        Dim c As Integer

        For frows = a.TopLeft.Y To a.BottomRight.Y
            r = frows - a.TopLeft.Y
            For fcols = a.TopLeft.X To a.BottomRight.X
                c = fcols - a.TopLeft.X
                Me.ScreenChar(c, r).Clone(o.ScreenChar(fcols, frows))
            Next
        Next
        Me.InitOther()
    End Sub

    ''' <summary>
    ''' The width comes from the first array; each later array must be at least that long.
    ''' </summary>
    Sub New(o As List(Of ScreenChar()))
        If o Is Nothing Then Exit Sub
        If o.Count = 0 Then Exit Sub
        Dim tmp() As ScreenChar
        Dim W As Integer = 0
        tmp = o.Item(0)
        W = tmp.Length
        Me.Size = New MySize(W, o.Count)
        Dim x, y As Integer
        For y = 0 To o.Count - 1
            For x = 0 To W - 1
                Me.ScreenChar(x, y).Clone(o.Item(y)(x))
            Next
        Next
        Me.InitOther()
    End Sub

    Sub New(o As List(Of IScreenChar()))
        If o Is Nothing Then Exit Sub
        If o.Count = 0 Then Exit Sub
        Dim tmp() As IScreenChar
        Dim W As Integer = 0
        tmp = o.Item(0)
        W = tmp.Length
        Me.Size = New MySize(W, o.Count)
        Dim x, y As Integer
        For y = 0 To o.Count - 1
            For x = 0 To W - 1
                Me.ScreenChar(x, y).Clone(o.Item(y)(x))
            Next
        Next
        Me.InitOther()
    End Sub

    Public Overrides ReadOnly Property Count As Integer Implements IScreenCharPage.Count
        Get
            Return MyBase.Count
        End Get
    End Property



    ''' <summary>
    ''' Makes this page a copy of o. An empty or missing source leaves the page as it is. The page
    ''' is resized to the source size, enlarged by minsize when either dimension is smaller, then
    ''' cleared to defaults, and the source cells are copied over it. The result is marked as saved,
    ''' with empty undo and redo stacks.
    ''' </summary>
    Public Sub Reset(o As IScreenCharPage, Optional minsize As IMySize = Nothing) Implements IScreenCharPage.Reset
        If o Is Nothing Then Exit Sub
        If o.Count = 0 Then Exit Sub
        Dim size As MySize
        Dim osize As MySize
        osize = New MySize(Me.Size)
        size = New MySize(o.Width, o.Height)
        ' actualsize keeps the source dimensions before minsize is applied, so the copy below
        ' never reads outside o. Example: for an 80x25 source only cells with x<80 and y<25 are
        ' copied; any extra area keeps the cleared defaults.
        Dim actualsize = New MySize(CType(size, IMySize))
        If Not minsize Is Nothing Then
            If size.Width < minsize.Width Or size.Height < minsize.Height Then
                size.SetMin(minsize)
            End If
        End If
        If osize <> size Then
            Me.Size = New MySize(CType(size, IMySize))
        End If
        ' With trapUndo off, the ClearPage below pushes no snapshot entry.
        Me.trapUndo = False
        Me.DefaultForeColor = 7
        Me.DefaultBackColor = 0
        Me.ClearPage(Me.DefaultChar, Me.DefaultForeColor, Me.DefaultBackColor)
        For y = 0 To o.Height - 1
            For x = 0 To Me.Width - 1
                If y < actualsize.Height AndAlso x < actualsize.Width Then
                    Me.ScreenChar(x, y).Clone(o.ScreenChar(x, y))
                End If
            Next
        Next
        ' PageSaved empties both stacks and clears UnsavedChanges, so a Reset cannot be undone by
        ' itself. Undo handles this by putting its own stacks aside while it calls Reset.
        Me.PageSaved()
        Me.trapUndo = True
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Creates new, empty stacks and forwards their CountChanged to UndoRedoCountsChanged. Calling
    ''' it again throws away all existing history.
    ''' </summary>
    Private Sub InitOther()
        Me._UndoStack = New UndoCollection
        AddHandler Me._UndoStack.CountChanged, AddressOf My_UndoRedoStackCountsChanged
        Me._RedoStack = New UndoCollection
        AddHandler Me._RedoStack.CountChanged, AddressOf My_UndoRedoStackCountsChanged
    End Sub

    Private Sub My_UndoRedoStackCountsChanged(sender As Object, e As EventArgs)
        RaiseEvent UndoRedoCountsChanged(Me, Me.UndoCount, Me.RedoCount)
    End Sub

    ''' <summary>
    ''' The stacks are cleared with undo trapping off. After that, listeners get one more
    ''' UndoRedoCountsChanged event with the new counts of 0 and 0, but only when something was
    ''' actually removed.
    ''' </summary>
    Public Sub PageSaved() Implements IScreenCharPage.PageSaved
        Dim countsChanged As Boolean = False
        If Me.UndoCount > 0 Or Me.RedoCount > 0 Then
            countsChanged = True
            Me._trapUndo = False
            Me._UndoStack.Clear()
            Me._RedoStack.Clear()
            Me._trapUndo = True
        End If

        Me._NeverSaved = False
        Me.UnsavedChanges = False

        If countsChanged Then RaiseEvent UndoRedoCountsChanged(Me, Me.UndoCount, Me.RedoCount)

    End Sub

    ''' <summary>
    ''' Returns a 2x16 table of flags: row 0 marks foreground colours used and row 1 marks
    ''' background colours used, with 1 meaning used. Backgrounds are counted on every cell.
    ''' Foregrounds are counted only on cells whose character is not DefaultChar, HardSpace or
    ''' EndMarker. Colour indexes above 15 are not counted. Example: a DefaultChar cell with fore 4
    ''' and back 1 sets only (1,1).
    ''' </summary>
    Public Function ColorsUsed() As Byte(,) Implements IScreenCharPage.ColorsUsed
        Dim usesascii(1, 15) As Byte
        If (Me.Height > 0 And Me.Width > 0) Then

            For y = 0 To Me.Height - 1
                For x = 0 To Me.Width - 1
                    If Me.ScreenChar(x, y).BackColor <= 15 Then usesascii(1, Me.ScreenChar(x, y).BackColor) = 1
                    If Not ((Me.ScreenChar(x, y).DosChar = _DefaultChar) Or
                            (Me.ScreenChar(x, y).DosChar = _HardSpace) Or
                            (Me.ScreenChar(x, y).DosChar = _EndMarker)) Then

                        If Me.ScreenChar(x, y).ForeColor(False) <= 15 Then usesascii(0, Me.ScreenChar(x, y).ForeColor(False)) = 1


                    End If
                Next x
            Next y
        End If
        Return usesascii
    End Function

    Public Function LinesUsed(Optional bForceUpdate As Boolean = False) As Long Implements IScreenCharPage.LinesUsed
        ' The cached value is returned only when there are no unsaved changes, a value exists and
        ' no update is forced.
        If Not (Me.UnsavedChanges) And (_LinesUsed > -1) And Not (bForceUpdate) Then
            Return _LinesUsed
        End If
        Dim Usedheight As Long = -1
        If Me.Height > 0 And Me.Width > 0 Then
            ' Exit For only leaves the inner loop, so every row is scanned and Usedheight ends on
            ' the last row that has any non-initial cell. Example: content on rows 0 and 3 of 25
            ' gives 4. An empty page gives 0.
            For y = 0 To Me.Height - 1
                For x = 0 To Me.Width - 1
                    If Not (Me.ScreenChar(x, y).isInit(False)) Then
                        Usedheight = y
                        Exit For
                    End If
                Next
            Next
        End If
        _LinesUsed = CInt(Usedheight + 1)
        Return _LinesUsed
    End Function

    Public Function ColumnsUsed(Optional bForceUpdate As Boolean = False) As Integer Implements IScreenCharPage.ColumnsUsed
        If Not (Me.UnsavedChanges) And (_ColumnsUsed > -1) And Not (bForceUpdate) Then
            Return _ColumnsUsed
        End If
        Dim usedwidth As Integer = -1
        If Me.Height > 0 And Me.Width > 0 Then
            ' Only rows up to LinesUsed are scanned. Each row is read right to left, and the first
            ' non-initial cell decides the row: it raises usedwidth if it lies further right. A
            ' row is also left early once the scan passes left of the current maximum. Example:
            ' row 0 ends at column 10 and row 1 at column 5. Row 0 sets 10, row 1 stops at blank
            ' column 9, and the result is 11.
            For y = 0 To Me.LinesUsed(bForceUpdate) - 1
                For x = Me.Width - 1 To 0 Step -1
                    'strange code, but here's the deal, Last column to first, until You'Ve found a space, look for a character with a lower column
                    'when found one, quit checking
                    '*** look up from end of line, until space is found
                    '*** check if next has lower column number, if so stop
                    If Not (Me.ScreenChar(x, y).isInit) Then
                        If x <= usedwidth Then
                            Exit For
                        Else
                            usedwidth = x
                            Exit For
                        End If
                    Else
                        If x < usedwidth Then
                            'we found a char before a space, going from end of the line, back to start (last char to first column). If a character has a lower column stop
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
        _ColumnsUsed = CInt(usedwidth + 1)
        Return _ColumnsUsed

    End Function

    Public Sub Undo() Implements IScreenCharPage.Undo
        ' The newest entry is only read here. It is removed at the end, after its action has been
        ' replayed, and an unknown action exits early and leaves it on the undo stack.
        If Me._UndoStack.Count > 0 Then
            Dim FromStack As UndoObject = Me._UndoStack.Item(Me._UndoStack.Count - 1)

            Select Case FromStack.Action
                ' Both actions stored a full snapshot of the page, so undoing either one restores
                ' FromStack.Screen through Reset.
                Case eScreenAction.ColorMap, eScreenAction.Reset
                    Me.trapUndo = False
                    ' Reset ends in PageSaved, which empties both stacks and marks the page saved,
                    ' so the stacks are set aside meanwhile and the page keeps its state.
                    Dim u As UndoCollection = Me._UndoStack, r As UndoCollection = Me._RedoStack
                    Dim bNeverSaved As Boolean = Me._NeverSaved, bUnsaved As Boolean = Me._UnsavedChanges
                    Me._UndoStack = New UndoCollection
                    Me._RedoStack = New UndoCollection
                    Me.Reset(FromStack.Screen)
                    Me._UndoStack = u
                    Me._RedoStack = r
                    Me._NeverSaved = bNeverSaved
                    Me.UnsavedChanges = bUnsaved
                    Me.trapUndo = True
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
                ' An entry whose row was inserted is undone by deleting that row again; Redo
                ' inserts it back.
                Case eScreenAction.Backspace
                    Me.trapUndo = False
                    Me.DeleteLine(FromStack.Row)
                    Me.trapUndo = True
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
                ' A deleted row is undone by inserting a blank row at Row and then writing back
                ' the saved cells from Liste, using their old values (DC, FC, BC, BL).
                Case eScreenAction.Enter
                    Me.trapUndo = False
                    Me.InsertLine(FromStack.Row)
                    Dim sc As ScreenCharObject
                    For Each sc In FromStack.Liste
                        Me.ScreenChar(sc.X, sc.Y).Clone(New ScreenChar(sc.DC, sc.FC, sc.BC, sc.BL, False))
                    Next
                    Me.trapUndo = True
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
                ' Replays the cells that an edit recorded, using their old values. Redo uses the
                ' new values (newDC and so on) instead.
                Case eScreenAction.Normal
                    Me.trapUndo = False
                    Dim sc As ScreenCharObject
                    For Each sc In FromStack.Liste
                        Me.ScreenChar(sc.X, sc.Y).Clone(New ScreenChar(sc.DC, sc.FC, sc.BC, sc.BL, False))
                    Next
                    Me.trapUndo = True
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
                Case eScreenAction.InsertColumn
                    'normal char
                    Me.trapUndo = False
                    Me.InsertColumn(FromStack.Row)
                    Dim sc As ScreenCharObject
                    For Each sc In FromStack.Liste
                        Me.ScreenChar(sc.X, sc.Y).Clone(New ScreenChar(sc.DC, sc.FC, sc.BC, sc.BL, False))
                    Next
                    Me.trapUndo = True
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)

                Case eScreenAction.DeleteColumn
                    Me.trapUndo = False
                    Me.DeleteColumn(FromStack.Row)
                    Me.trapUndo = True
                    RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
                Case Else
                    Exit Sub
            End Select
            ' The stored cursor position is used only when it is a Point; any other value is
            ' ignored.
            If Not ((FromStack.cl Is Nothing) OrElse Not (TypeOf FromStack.cl Is System.Drawing.Point)) Then
                RaiseEvent UpdateCursorLocation(Me, CType(FromStack.cl, System.Drawing.Point))
            End If

            Me._UndoStack.RemoveAt(Me._UndoStack.Count - 1)
            ' Once every recorded edit has been undone, the page counts as unchanged again.
            If Me._UndoStack.Count = 0 Then
                Me.UnsavedChanges = False
            End If
            Me._RedoStack.Add(FromStack)
        End If
    End Sub
    Public Sub RequestCursorLocationUpdate(cl As System.Drawing.Point) Implements IScreenCharPage.RequestCursorLocationUpdate
        RaiseEvent UpdateCursorLocation(Me, cl)
    End Sub
    Public Sub Redo() Implements IScreenCharPage.Redo
        ' The undo and redo stacks move entries as a pair: an entry leaves one stack only after it
        ' has been applied, and is then pushed onto the other.
        If Me._RedoStack.Count > 0 Then
            Dim FromStack As UndoObject = Me._RedoStack.Item(Me._RedoStack.Count - 1)
            Select Case FromStack.Action
            Case eScreenAction.Normal

                Me.trapUndo = False
                Dim sc As ScreenCharObject
                For Each sc In FromStack.Liste
                    Me.ScreenChar(sc.X, sc.Y).Clone(New ScreenChar(sc.newDC, sc.newFC, sc.newBC, sc.newBL, False))
                Next
                Me.trapUndo = True
                RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)

            ' A colour remap is redone by applying its stored mapping again. Undo instead restores
            ' the snapshot taken before the remap.
            Case eScreenAction.ColorMap
                Me.trapUndo = False
                Me.ColorReMap(FromStack.map)
                Me.trapUndo = True
                RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)

            Case eScreenAction.Reset  'here is a difference from undo
                Me.trapUndo = False
                ' Clear goes to ResetPage, which pushes nothing here because trapUndo is off.
                Me.Clear()
                Me.trapUndo = True
                RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
            Case eScreenAction.Backspace  'here is another difference
                Me.trapUndo = False
                Me.InsertLine(FromStack.Row)
                Me.trapUndo = True
                RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
            Case eScreenAction.Enter  'here is also another diff
                Me.trapUndo = False
                Me.DeleteLine(FromStack.Row)
                Me.trapUndo = True
                RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
            Case eScreenAction.InsertColumn
                'normal char

            Case eScreenAction.DeleteColumn

            Case Else
                Exit Sub
            End Select

            If Not ((FromStack.cl Is Nothing) OrElse Not (TypeOf FromStack.cl Is System.Drawing.Point)) Then
                RaiseEvent UpdateCursorLocation(Me, CType(FromStack.cl, System.Drawing.Point))
            End If

            Me._RedoStack.RemoveAt(Me._RedoStack.Count - 1)
            Me._UndoStack.Add(FromStack)
        End If
    End Sub

    ''' <summary>
    ''' The snapshot is pushed before the cells change, so undoing restores the whole earlier page.
    ''' The line method takes the colours and the character in the order back, fore, character,
    ''' which is the reverse of this method's parameters.
    ''' </summary>
    Public Sub ClearPage(C As Byte, fc As Byte, bc As Byte, Optional cl As Object = Nothing) Implements IScreenCharPage.ClearPage
        If Me.Count = 0 Then Exit Sub

        If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(CObj(Me), cl))

        For y = 0 To Me.Count - 1
            CType(MyBase.Item(y), ScreenCharLine).ClearLine(bc, fc, C)
        Next
        Me.UnsavedChanges = True
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    Public Sub ResetPage(Optional cl As Object = Nothing) Implements IScreenCharPage.ResetPage
        If Me.Count = 0 Then Exit Sub
        ' Takes a snapshot for undo, then resets each line through ResetLine instead of filling it
        ' with given values.
        If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(Me, False, Nothing, cl))
        For y = 0 To Me.Count - 1
            CType(MyBase.Item(y), ScreenCharLine).ResetLine()
        Next
        Me.UnsavedChanges = True
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Backspace removes the cell left of the cursor, and at column 0 it does nothing and does not
    ''' join lines. Delete removes the cell under the cursor. Cells to the right shift one place
    ''' left and the last cell is reset. Example: width 80, backspace at xPos 5 copies cells 5..79
    ''' into 4..78, resets 79, and reports 76 points.
    ''' </summary>
    Public Sub BackSpaceDelete(ypos As Integer, xPos As Integer, bIsBS As Boolean, Optional cl As Object = Nothing) Implements IScreenCharPage.BackSpaceDelete
        'when on end of line, actual character(backspace)
        Dim bdoit As Boolean = True
        Dim StartPos As Long = 0
        If bIsBS Then
            If xPos = 0 Then
                bdoit = False
            Else
                StartPos = xPos - 1
            End If
        Else
            StartPos = xPos
        End If
        If bdoit Then
            Dim lst As New List(Of System.Drawing.Point)
            Dim i As Long
            For i = StartPos To Me.Width - 1
                If i < Me.Width - 1 Then
                    Me.ScreenChar(i, ypos).Clone(Me.ScreenChar(i + 1, ypos))
                Else
                    Me.ScreenChar(i, ypos).Reset()
                End If
                lst.Add(New System.Drawing.Point(i, ypos))
            Next
            Me.RedrawCollection(lst, cl)
        End If
    End Sub
    ''' <summary>
    ''' In insert mode the cells from xPos rightwards shift one place right, and the old last cell
    ''' is lost. The loop runs right to left so each cell is copied before it is overwritten.
    ''' Example: width 80 and xPos 10 copies 78→79 down to 10→11. Then the new character is written
    ''' at xPos.
    ''' </summary>
    Public Sub CharAtCursorPosition(ypos As Integer, xPos As Integer, C As Byte, fc As Byte, bc As Byte, blink As Boolean, Optional bInsertOn As Boolean = False, Optional cl As Object = Nothing) Implements IScreenCharPage.CharAtCursorPosition
        Dim lst As New List(Of System.Drawing.Point)
        Dim i As Integer
        If bInsertOn Then
            If xPos < Me.Width - 1 Then
                For i = Me.Width - 1 - 1 To xPos Step -1
                    Me.ScreenChar(i + 1, ypos).Clone(Me.ScreenChar(i, ypos))
                    lst.Add(New System.Drawing.Point(i + 1, ypos))
                Next
            End If
        End If
        Me.ScreenChar(xPos, ypos).Update(C, CInt(fc), CInt(bc), blink)
        lst.Add(New System.Drawing.Point(xPos, ypos))
        Me.RedrawCollection(lst, cl)
    End Sub
    ''' <summary>
    ''' The page grows by one line only when the break happens on its last row. No content is moved
    ''' and no undo entry is pushed.
    ''' </summary>
    Public Sub BreakNewLine(ypos As Integer, Optional cl As Object = Nothing) Implements IScreenCharPage.BreakNewLine

        If ypos = Me.Height - 1 Then
            Me.Size = New MySize(Me.Width, Me.Height + 1)
        End If

        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' In every row, the cells from xpos to the right shift one place right, the last column is
    ''' lost, and xpos gets a default cell. The undo entry holds minus xpos, or Nothing when xpos is
    ''' 0.
    ''' </summary>
    Public Sub InsertColumn(xpos As Integer, Optional cl As Object = Nothing) Implements IScreenCharPage.InsertColumn
        'all after the insertcolumn to the right
        Dim cnt As Object = Nothing
        If (xpos > 0) Then
            cnt = xpos * -1
        End If
        If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(cnt, cl))
        ' A new default cell is created for each row, so the rows never share one cell object.
        For y As Integer = 0 To Me.Height - 1
            Dim sc As New ScreenChar(Me.DefaultChar, Me.DefaultForeColor, Me.DefaultBackColor, False, False)
            For x As Integer = Me.Width - 1 To xpos + 1 Step -1
                Me.ScreenChar(x, y).Clone(Me.ScreenChar(x - 1, y))
            Next
            Me.ScreenChar(xpos, y).Clone(sc)
        Next
        Me.UnsavedChanges = True
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' The new line takes the current page width and the page gets one row taller; no row is
    ''' removed at the bottom. The undo entry keeps only ypos.
    ''' </summary>
    Public Sub InsertLine(ypos As Integer, Optional cl As Object = Nothing) Implements IScreenCharPage.InsertLine
        If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(CObj(ypos), cl))

        Me.Capacity += 1
        MyBase.Insert(ypos, Me.CreateALine)
        Me.UnsavedChanges = True
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' In every row the cell at xpos is saved into rw before the row shifts left, and the last
    ''' column gets a default cell. The undo entry, holding the saved column, is pushed after the
    ''' change.
    ''' </summary>
    Public Sub DeleteColumn(xpos As Integer, Optional cl As Object = Nothing) Implements IScreenCharPage.DeleteColumn
        Dim rw As IScreenChar()

        Dim cnt As Object = Nothing
        If (xpos > 0) Then
            cnt = xpos * -1
        End If
        rw = New IScreenChar(Me.Height - 1) {}
        For y As Integer = 0 To Me.Height - 1
            Dim sc As New ScreenChar(Me.DefaultChar, Me.DefaultForeColor, Me.DefaultBackColor, False, False)
            Dim d As ScreenChar = CType(Me.ScreenChar(xpos, y), ScreenChar)
            rw(y) = (New ScreenChar(d.DosChar, CByte(d.ForeColor(False)), CByte(d.BackColor), d.Blink, d.Reversed))
            For x As Integer = xpos To Me.Width - 2
                Me.ScreenChar(x, y).Clone(Me.ScreenChar(x + 1, y))
            Next
            Me.ScreenChar(Me.Width - 1, y).Clone(sc)

        Next
        If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(cnt, rw, cl))
        Me.UnsavedChanges = True
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Shared end step for edits that give a list of changed cells: it marks the page dirty,
    ''' records the list for undo and asks for a redraw. An empty list does none of these. If
    ''' recording fails, the error goes to the console and the redraw is still raised.
    ''' </summary>
    Public Sub RedrawCollection(lst As List(Of System.Drawing.Point), Optional cl As Object = Nothing) Implements IScreenCharPage.RedrawCollection
        If lst.Count > 0 Then
            Try
                Me.UnsavedChanges = True
                If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(Me, lst, cl))

                RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
            Catch ex As Exception
                Console.WriteLine(ex.Message & vbCr & vbLf & ex.StackTrace)
                RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
            End Try
        End If
    End Sub
    Public Sub DeleteLine(ypos As Integer, Optional cl As Object = Nothing) Implements IScreenCharPage.DeleteLine
        ' Goes through the overridden RemoveAt, which records the removed line for undo while
        ' trapUndo is on.
        RemoveAt(ypos)
    End Sub
    ''' <summary>
    ''' All cell positions are collected so that the entry made by RedrawCollection covers the whole
    ''' row.
    ''' </summary>
    Public Sub ClearLine(ypos As Integer, Optional cl As Object = Nothing) Implements IScreenCharPage.ClearLine
        Dim lst As New List(Of System.Drawing.Point)
        For x = 0 To Me.Width - 1
            lst.Add(New System.Drawing.Point(x, ypos))
        Next
        CType(Me.Item(ypos), ScreenCharLine).ResetLine()
        Me.RedrawCollection(lst, cl)
    End Sub
    Public Sub ClearLineFromCursor(ypos As Integer, xPos As Integer, Optional cl As Object = Nothing) Implements IScreenCharPage.ClearLineFromCursor
        Dim lst As New List(Of System.Drawing.Point)
        For x = xPos To Me.Width - 1
            Me.ScreenChar(x, ypos).Reset()
            lst.Add(New System.Drawing.Point(x, ypos))
        Next
        Me.RedrawCollection(lst, cl)
    End Sub
    ''' <summary>
    ''' The range includes xPos itself. Example: xPos 3 resets cells 0..3.
    ''' </summary>
    Public Sub ClearLineToCursor(ypos As Integer, xPos As Integer, Optional cl As Object = Nothing) Implements IScreenCharPage.ClearLineToCursor
        Dim lst As New List(Of System.Drawing.Point)
        For x = 0 To xPos
            Me.ScreenChar(x, ypos).Reset()
            lst.Add(New System.Drawing.Point(x, ypos))
        Next
        Me.RedrawCollection(lst, cl)
    End Sub
    ''' <summary>
    ''' The checks read colours from a copy of the page while the page itself is updated. Foreground
    ''' colours above 15 become 7 and keep the background. Background colours above 15 become 0 and
    ''' keep the foreground. Example: fore 20, back 3 becomes 7,3. Fore 2, back 40 becomes 2,0.
    ''' </summary>
    Public Sub ResetToStandardColors(Optional cl As Object = Nothing) Implements IScreenCharPage.ResetToStandardColors
        Me.UnsavedChanges = True
        If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(Me, True, Nothing, cl))
        ' The copy is made through the IScreenCharPage constructor, which also gives the copy its
        ' own undo stacks; it is disposed when the loop is done.
        Dim screencopy As New ScreenCharPage(Me)
        Dim x, y As Integer
        Dim tempchar As ScreenChar

        Dim tempscccopy As ScreenChar
        Dim bIsFcolor160 As Byte
        Dim bIsBcolor160 As Byte
        For y = 0 To Me.Height - 1
            For x = 0 To Me.Width - 1
                tempscccopy = CType(screencopy.ScreenChar(x, y), ScreenChar)
                tempchar = CType(Me.ScreenChar(x, y), ScreenChar)
                If tempscccopy.ForeColor(False) > 15 Then
                    'custom fore color
                    bIsBcolor160 = CByte(tempchar.BackColor)
                    Me.ScreenChar(x, y).Update(7, CInt(bIsBcolor160))
                End If
                If tempscccopy.BackColor > 15 Then
                    bIsFcolor160 = CByte(tempchar.ForeColor(False))
                    Me.ScreenChar(x, y).Update(CInt(bIsFcolor160), 0)
                End If
            Next
        Next
        screencopy.Dispose()
        screencopy = Nothing
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Every mapping is compared against the cell's original colour from the copy, so mappings do
    ''' not chain. Example: with 1→2 and 2→3, a cell that was 1 ends as 2, not 3, and a cell that
    ''' was 2 becomes 3. ColorType FColor means the mapping is for foreground; any other type means
    ''' background.
    ''' </summary>
    Public Sub ColorReMap(map As List(Of IColorMapping), Optional cl As Object = Nothing) Implements IScreenCharPage.ColorReMap
        Me.UnsavedChanges = True
        If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(Me, True, map, cl))
        Dim screencopy As New ScreenCharPage(Me)
        Dim x, y, i As Integer
        Dim tempchar As ScreenChar
        Dim tempscccopy As ScreenChar
        Dim bIsFcolor160 As Byte
        Dim bIsBcolor160 As Byte
        For y = 0 To Me.Height - 1
            For x = 0 To Me.Width - 1
                For i = 0 To map.Count - 1
                    tempscccopy = CType(screencopy.ScreenChar(x, y), ScreenChar)
                    tempchar = CType(Me.ScreenChar(x, y), ScreenChar)
                    If map.Item(i).ColorType = eScreenAction.FColor Then
                        If tempscccopy.ForeColor(False) = map.Item(i).FromColor Then
                            'custom fore color
                            bIsBcolor160 = CByte(tempchar.BackColor)
                            Me.ScreenChar(x, y).Update(CInt(map.Item(i).ToColor), CInt(bIsBcolor160))
                        End If
                    Else
                        If tempscccopy.BackColor = map.Item(i).FromColor Then
                            bIsFcolor160 = CByte(tempchar.ForeColor(False))
                            Me.ScreenChar(x, y).Update(CInt(bIsFcolor160), CInt(map.Item(i).ToColor))
                        End If
                    End If
                Next
            Next
        Next
        screencopy.Dispose()
        screencopy = Nothing
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    Public Function GetSection(selarea As IArea) As IScreenCharPage
        Dim retpage As IScreenCharPage = Nothing
        Return retpage
    End Function
    ''' <summary>
    ''' Unlike ArrayList.Clear, this keeps every line and resets the cells through ResetPage, which
    ''' records undo, so the page keeps its size.
    ''' </summary>
    Public Overrides Sub Clear() Implements IScreenCharPage.Clear
        Me.ResetPage()
    End Sub


    Public Sub Refresh() Implements IScreenCharPage.Refresh
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub

    Public Overrides Sub RemoveAt(index As Integer) Implements IScreenCharPage.RemoveAt
        ' The line's cells are recorded before the line is removed, so Undo can insert the line
        ' again and refill it.
        If Me.trapUndo Then Me._UndoStack.Add(New UndoObject(CObj(index), CType(CType(Me.Item(index), ScreenCharLine), IScreenChar()), Nothing))
        MyBase.RemoveAt(index)
        Me.UnsavedChanges = True
        RaiseEvent RefreshRedrawRequired(Me, EventArgs.Empty)
    End Sub
    Public Overrides Sub Remove(ByVal obj As Object)
        ' Lines are matched by their ID, not by reference. The first match is removed through
        ' RemoveAt, so the removal is recorded for undo; no match does nothing.
        Dim fromlist As ScreenCharLine = CType(obj, ScreenCharLine)
        Dim rx As Integer = -1
        If Me.Count > 0 Then
            For x = 0 To Me.Count - 1
                If CType(Me.Item(x), ScreenCharLine).ID = fromlist.ID Then
                    rx = x
                    Exit For
                End If
            Next x
        End If
        If rx <> -1 Then
            Me.RemoveAt(rx)
        End If
    End Sub
    Public Overrides Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
        ' Passes straight to the base class, with no undo entry, no dirty flag and no redraw, as
        ' the Size setter's shrink step uses it.
        MyBase.RemoveRange(index, count)
    End Sub

    Public Function Add(value As IScreenCharLine) As Integer Implements IScreenCharPage.Add
        ' A blank line is first appended through InsertLine, which may record undo and marks the
        ' page dirty, then replaced with value. The return value is the index of the new last
        ' line.
        InsertLine(Me.Count)
        MyBase.Item(Me.Count - 1) = value
        Return Me.Count - 1
    End Function

    Public Function CreateALine(Optional newwidth As Integer = -1) As IScreenCharLine Implements IScreenCharPage.CreateALine
        ' -1 means the current page width, so a new line matches the existing lines.
        If newwidth = -1 Then
            newwidth = Me.Width
        End If
        Return New ScreenCharLine(newwidth)
    End Function

#Region "Casting"

    ''' <summary>
    ''' The width comes from the first row. Rows that are not List(Of ScreenChar), ScreenChar() or
    ''' ArrayList stay as blank lines. An empty list gives a 0x0 page, which has no undo stacks.
    ''' </summary>
    Public Shared Narrowing Operator CType(s As List(Of Object)) As ScreenCharPage
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New ScreenCharPage(0, 0)
        Dim t As Object
        t = s.Item(0)
        Dim n As Integer = 0
        If TypeOf t Is List(Of ScreenChar) Then
            n = t.Count
        ElseIf TypeOf t Is ScreenChar() Then
            n = t.length
        ElseIf TypeOf t Is ArrayList Then
            n = t.Count
        End If
        Dim o As New ScreenCharPage(n, s.Count)
        For i As Integer = 0 To s.Count - 1
            t = s.Item(i)
            If TypeOf t Is List(Of ScreenChar) Then
                CopyRow(o, i, t, n)
            ElseIf TypeOf t Is ScreenChar() Then
                CopyRow(o, i, t, n)
            ElseIf TypeOf t Is ArrayList Then
                CopyRow(o, i, t, n)
            End If
        Next
        Return o
    End Operator
    ''' <summary>
    ''' Indexes the row late-bound, so any of the three row types works; the row must have at least
    ''' n cells.
    ''' </summary>
    Private Shared Sub CopyRow(o As ScreenCharPage, y As Integer, row As Object, n As Integer)
        For x As Integer = 0 To n - 1
            o.ScreenChar(x, y).Clone(row(x))
        Next
    End Sub
    ''' <summary>
    ''' A VB Collection starts at index 1, so the first row is Item(1) and row i is read from Item(i
    ''' + 1).
    ''' </summary>
    Public Shared Narrowing Operator CType(s As Collection) As ScreenCharPage
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New ScreenCharPage(0, 0)
        Dim t As Object
        t = s.Item(1)
        Dim n As Integer = 0
        If TypeOf t Is List(Of ScreenChar) Then
            n = t.Count
        ElseIf TypeOf t Is ScreenChar() Then
            n = t.length
        ElseIf TypeOf t Is ArrayList Then
            n = t.Count
        End If
        Dim o As New ScreenCharPage(n, s.Count)
        For i As Integer = 0 To s.Count - 1
            t = s.Item(i + 1)
            If TypeOf t Is List(Of ScreenChar) Then
                CopyRow(o, i, t, n)
            ElseIf TypeOf t Is ScreenChar() Then
                CopyRow(o, i, t, n)
            ElseIf TypeOf t Is ArrayList Then
                CopyRow(o, i, t, n)
            End If
        Next
        Return o
    End Operator
    Public Shared Narrowing Operator CType(s() As Object) As ScreenCharPage
        If s Is Nothing Then Return Nothing
        If s.Length = 0 Then Return New ScreenCharPage(0, 0)
        Dim t As Object
        t = s(0)
        Dim n As Integer = 0
        If TypeOf t Is List(Of ScreenChar) Then
            n = t.Count
        ElseIf TypeOf t Is ScreenChar() Then
            n = t.length
        ElseIf TypeOf t Is ArrayList Then
            n = t.Count
        End If
        Dim o As New ScreenCharPage(n, s.Length)
        For i As Integer = 0 To s.Length - 1
            t = s(i)
            If TypeOf t Is List(Of ScreenChar) Then
                CopyRow(o, i, t, n)
            ElseIf TypeOf t Is ScreenChar() Then
                CopyRow(o, i, t, n)
            ElseIf TypeOf t Is ArrayList Then
                CopyRow(o, i, t, n)
            End If
        Next
        Return o
    End Operator
    Public Shared Widening Operator CType(s As ScreenCharPage) As ScreenCharLine()
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New ScreenCharLine() {}
        Dim o(s.Count - 1) As ScreenCharLine
        For i As Integer = 0 To s.Count - 1
            o(i) = CType(s.Item(i), ScreenCharLine)
        Next
        Return o
    End Operator

    Public Shared Widening Operator CType(s As ScreenCharPage) As List(Of ScreenCharLine)
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New List(Of ScreenCharLine)
        Dim o As New List(Of ScreenCharLine)
        For i As Integer = 0 To s.Count - 1
            o.Add(CType(s.Item(i), ScreenCharLine))
        Next
        Return o
    End Operator

#End Region

#Region "IDisposable Support"
    ' Inplementeert IDisposable
    Private disposedValue As Boolean ' Bepaal of er al eerder wordt aangeroepen

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Lines are disposed and removed from last to first so that the remaining indexes stay
        ' valid. RemoveAt is the overridden one, so it goes through the undo recording and raises
        ' redraw events; any exception from it is swallowed and the loop goes on.
        If Not Me.disposedValue Then
            If disposing Then
                If Me.Count > 0 Then
                    For x As Integer = Me.Count - 1 To 0 Step -1
                        CType(Me.Item(x), ScreenCharLine).Dispose()
                        Try
                            Me.RemoveAt(x)
                        Catch ex As Exception

                        End Try


                    Next
                End If

            End If
        End If
        ' The flag is set even when disposing is False, so a second call does nothing.
        Me.disposedValue = True
    End Sub

    ' Code toegevoegd door Visual Basic om het juist te implementeren
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Wijzig deze code niet. Voeg hierboven opruimcode toe..
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub IDisposable_Dispose() Implements IScreenCharPage.Dispose
        Me.Dispose()
    End Sub

#End Region

#Region "Serialization"
    ''' <summary>
    ''' Reads back exactly the keys that GetObjectData writes, so the key names in both places must
    ''' stay the same. Lines are read as Line_0 to Line_{Count-1}. Undo stacks are not stored;
    ''' OnPageDeserialized creates them after this constructor.
    ''' </summary>
    Private Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal ctxt As System.Runtime.Serialization.StreamingContext)
        'sub for de-serializing
        MyBase.New()
        _DefaultChar = info.GetByte("DC")
        _DefaultForeColor = info.GetByte("DFC")
        _DefaultBackColor = info.GetByte("DBC")
        _NeverSaved = info.GetBoolean("NSAVED")
        _UnsavedChanges = info.GetBoolean("CHANGES")
        _ColumnsUsed = info.GetInt32("NCOLS")
        _LinesUsed = info.GetInt32("NROWS")
        _trapUndo = info.GetBoolean("TRAPU")
        _HardSpace = info.GetByte("HRDSPC")
        _EndMarker = info.GetByte("EM")
        Dim icnt As Integer = info.GetInt32("Count")
        MyBase.Capacity = icnt
        If icnt = 0 Then Exit Sub
        For l As Integer = 0 To icnt - 1

            Dim nm As String = "Line_" & l.ToString()
            Dim sc As ScreenCharLine
            sc = CType(info.GetValue(nm, GetType(ScreenCharLine)), ScreenCharLine)
            MyBase.Add(sc)
        Next l
    End Sub

    ''' <summary>
    ''' Runs once the object graph has been deserialized and gives the page new, empty undo and redo
    ''' stacks.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserialized()>
    Private Sub OnPageDeserialized(context As System.Runtime.Serialization.StreamingContext)
        Me.InitOther()
    End Sub

    ''' <summary>
    ''' Writes the settings, cached counts and each line under its own key. The undo and redo
    ''' history is not written.
    ''' </summary>
    <System.Security.Permissions.SecurityPermissionAttribute(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)> _
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        'sub for serializing
        info.AddValue("DC", _DefaultChar)
        info.AddValue("DFC", _DefaultForeColor)
        info.AddValue("DBC", _DefaultBackColor)
        info.AddValue("NSAVED", _NeverSaved)
        info.AddValue("CHANGES", _UnsavedChanges)
        info.AddValue("NCOLS", _ColumnsUsed)
        info.AddValue("NROWS", _LinesUsed)
        info.AddValue("TRAPU", _trapUndo)
        info.AddValue("HRDSPC", _HardSpace)
        info.AddValue("EM", _EndMarker)
        info.AddValue("Count", Me.Count)
        If Me.Count > 0 Then
            For cr As Integer = 0 To Me.Count - 1
                Dim nm As String = "Line_" & cr.ToString()

                info.AddValue(nm, MyBase.Item(cr), GetType(ScreenCharLine))
            Next cr
        End If
    End Sub
#End Region

#Region "Save functions"
    'only page
    Public Function toUni(Optional bUni16 As Boolean = True) As Byte() Implements IScreenCharPage.toUni
        ' The short overloads fill in the page's HardSpace and EndMarker and use 32 as the default
        ' space byte, then forward to the full overload. The other formats below follow the same
        ' pattern.
        Return toUni(_HardSpace, _EndMarker, 32, bUni16)
    End Function

    'only page
    Public Function toUni(spcchar As Byte, Optional bUni16 As Boolean = True) As Byte() Implements IScreenCharPage.toUni
        Return toUni(_HardSpace, _EndMarker, spcchar, bUni16)

    End Function

    'only page
    Public Function toUni(hardspc As Byte, endchar As Byte, spcchar As Byte, Optional bUni16 As Boolean = True) As Byte() Implements IScreenCharPage.toUni

        Dim ft As New FileTypeUnicode
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, bUni16)

    End Function

    'only page
    Public Function toAvt() As Byte() Implements IScreenCharPage.toAvt
        Return toAvt(_HardSpace, _EndMarker, 32)
    End Function

    'only page
    Public Function toAvt(spcchar As Byte) As Byte() Implements IScreenCharPage.toAvt
        Return toAvt(_HardSpace, _EndMarker, spcchar)

    End Function

    'only page
    Public Function toAvt(hardspc As Byte, endchar As Byte, spcchar As Byte) As Byte() Implements IScreenCharPage.toAvt

        Dim ft As New FileTypeAVT
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, Nothing)

    End Function

    'only page
    Public Function toBin() As Byte() Implements IScreenCharPage.toBin
        Return toBin(_HardSpace, _EndMarker, 32)
    End Function

    'only page
    Public Function toBin(spcchar As Byte) As Byte() Implements IScreenCharPage.toBin
        Return toBin(_HardSpace, _EndMarker, spcchar)

    End Function

    'only page
    Public Function toBin(hardspc As Byte, endchar As Byte, spcchar As Byte) As Byte() Implements IScreenCharPage.toBin

        Dim ft As New FileTypeBIN
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, Nothing)

    End Function

    'only page
    Public Function toPCB() As Byte() Implements IScreenCharPage.toPCB
        Return toPCB(_HardSpace, _EndMarker, 32)
    End Function

    'only page
    Public Function toPCB(spcchar As Byte) As Byte() Implements IScreenCharPage.toPCB
        Return toPCB(_HardSpace, _EndMarker, spcchar)

    End Function

    'only page
    Public Function toPCB(hardspc As Byte, endchar As Byte, spcchar As Byte) As Byte() Implements IScreenCharPage.toPCB

        Dim ft As New FileTypePCB
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, Nothing)

    End Function

    'only page
    Public Function toWC2() As Byte() Implements IScreenCharPage.toWC2
        Return toWC2(_HardSpace, _EndMarker, 32)
    End Function

    'only page
    Public Function toWC2(spcchar As Byte) As Byte() Implements IScreenCharPage.toWC2
        Return toWC2(_HardSpace, _EndMarker, spcchar)

    End Function

    'only page
    Public Function toWC2(hardspc As Byte, endchar As Byte, spcchar As Byte) As Byte() Implements IScreenCharPage.toWC2

        Dim ft As New FileTypeWC2
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, Nothing)

    End Function

    'only page
    Public Function toWC3() As Byte() Implements IScreenCharPage.toWC3
        Return toWC3(_HardSpace, _EndMarker, 32)
    End Function

    'only page
    Public Function toWC3(spcchar As Byte) As Byte() Implements IScreenCharPage.toWC3
        Return toWC3(_HardSpace, _EndMarker, spcchar)

    End Function

    'only page
    Public Function toWC3(hardspc As Byte, endchar As Byte, spcchar As Byte) As Byte() Implements IScreenCharPage.toWC3

        Dim ft As New FileTypeWC3
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, Nothing)

    End Function

    'only page
    Public Function toHTML() As Byte() Implements IScreenCharPage.toHTML
        Return toHTML(_HardSpace, _EndMarker, 32)
    End Function

    'only page
    Public Function toHTML(spcchar As Byte) As Byte() Implements IScreenCharPage.toHTML
        Return toHTML(_HardSpace, _EndMarker, spcchar)

    End Function

    'only page
    Public Function toHTML(hardspc As Byte, endchar As Byte, spcchar As Byte) As Byte() Implements IScreenCharPage.toHTML

        Dim ft As New FileTypeHTML
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, Nothing)

    End Function

    'only page
    Public Function toASC() As Byte() Implements IScreenCharPage.toASC
        Return toASC(_HardSpace, _EndMarker, 32)
    End Function

    'only page
    Public Function toASC(spcchar As Byte) As Byte() Implements IScreenCharPage.toASC
        Return toASC(_HardSpace, _EndMarker, spcchar)

    End Function

    'only page
    Public Function toASC(hardspc As Byte, endchar As Byte, spcchar As Byte) As Byte() Implements IScreenCharPage.toASC

        Dim ft As New FileTypeASC
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, Nothing)

    End Function


    ''' <summary>
    ''' Only the ANSI writer gets an option value as its last argument; the other writers get
    ''' Nothing there.
    ''' </summary>
    Public Function toANS(Optional opt As eANSIOption = eANSIOption.None) As Byte() Implements IScreenCharPage.toANS
        Return toANS(_HardSpace, _EndMarker, 32, opt)
    End Function

    'only page
    Public Function toANS(spcchar As Byte, Optional opt As eANSIOption = eANSIOption.None) As Byte() Implements IScreenCharPage.toANS
        Return toANS(_HardSpace, _EndMarker, spcchar, opt)

    End Function

    'only page
    Public Function toANS(hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As eANSIOption = eANSIOption.None) As Byte() Implements IScreenCharPage.toANS

        Dim ft As New FileTypeANS
        Return ft.GetBytes(Me, hardspc, endchar, spcchar, opt)

    End Function


#End Region

End Class
