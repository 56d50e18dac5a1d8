''' <summary>
''' Models a text screen as a list of rows, where each row is an array of character cells. Each cell
''' holds a character byte, foreground and background colour bytes, and blink and reverse flags.
''' Screen fixes its width from the first row added and rejects later rows of any other width; the
''' width is reopened once the list becomes empty. Rows and Columns resize the grid in place and
''' fill new space with blank cells. ScreenChar mutators save the previous values, set hasChanged
''' and raise Changed only when something differs. ScreenCharObject takes a cell plus its
''' coordinates and records both the before and the after values.
''' </summary>
<Serializable()>
Public Class Screen
    Inherits ArrayList
    ''' <summary>
    ''' Stays True until the first typed Add fixes the width, and goes back to True whenever Clear
    ''' or a removal leaves the list empty.
    ''' </summary>
    Public WidthNotDefinedYet As Boolean = True
    Public Property Rows() As Integer
        Get
            Return MyBase.Count
        End Get
        Set(ByVal Val As Integer)
            Dim i As Integer
            ' Example: with 25 rows, setting 20 removes the five rows at indexes 20 to 24, and
            ' setting 30 appends five blank rows at indexes 25 to 29.
            If Not Val.Equals(MyBase.Count) Then
                If Val < MyBase.Count Then
                    'fewer rows, remove the bottom rows (the last count - val lines)
                    MyBase.RemoveRange(Val, MyBase.Count - Val)
                    ' RemoveRange has already brought Count down to Val, so Capacity can be set to
                    ' Val without falling below Count.
                    MyBase.Capacity = Val
                Else
                    'more rows, add bottom rows (from the last existing line up to val)
                    MyBase.Capacity = Val
                    For i = (MyBase.Count) To Val - 1
                        ' Each new row is _Columns wide; on an empty screen the first such row
                        ' sets the width to that same value.
                        Me.AddNewLine()
                    Next
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default width, used by AddNewLine until a row added through Add or a Columns assignment
    ''' replaces it.
    ''' </summary>
    Private _Columns As Integer = 10
    Public Property Columns() As Integer
        Get
            Return _Columns
        End Get
        Set(ByVal Val As Integer)
            If Not Val.Equals(_Columns) Then
                ' With no rows, only the stored width changes, and it then drives the size of rows
                ' built by AddNewLine.
                If MyBase.Count > 0 And Val > 0 Then
                    Dim i, j As Integer
                    For i = 0 To MyBase.Count - 1
                        ' Reallocates row i to Val cells, keeping the leftmost existing cells;
                        ' shrinking drops the cells on the right.
                        ReDim Preserve Me.Item(i)(Val - 1)
                        If Val > _Columns Then
                            ' Slots created by the ReDim are Nothing, so they are filled with
                            ' blank cells; for example, going from 80 to 82 fills indexes 80 and
                            ' 81.
                            For j = _Columns To Val - 1
                                Me.Item(i)(j) = New ScreenChar
                            Next
                        End If
                    Next
                End If
                ' Assigned only after the loop, because the loop needs the old width as the
                ' starting index for new cells.
                _Columns = Val
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal capacity As Integer)
        MyBase.New(capacity)
    End Sub

    ''' <summary>
    ''' Builds a row of blank cells at the current width and appends it at the bottom.
    ''' </summary>
    Public Sub AddNewLine()
        Dim newRow(_Columns - 1) As ScreenChar
        Dim i As Integer
        For i = 0 To _Columns - 1
            newRow(i) = New ScreenChar
        Next
        ' Capacity grows by one slot at a time rather than by the list's own growth rule.
        If MyBase.Count = MyBase.Capacity Then MyBase.Capacity += 1
        ' Goes through the typed Add overload, so the row is checked against the width.
        Add(newRow)
    End Sub

    Public Overrides Sub Clear()
        MyBase.Clear()
        ' Reopens the width so that the next row added can define a new one.
        WidthNotDefinedYet = True
    End Sub

    Public Overrides Sub RemoveAt(ByVal index As Integer)
        MyBase.RemoveAt(index)
        ' The width is reopened only when this removal empties the screen.
        If MyBase.Count = 0 Then
            WidthNotDefinedYet = True
        End If
    End Sub

    Public Overrides Sub Remove(ByVal obj As Object)
        MyBase.Remove(obj)
        If MyBase.Count = 0 Then
            WidthNotDefinedYet = True
        End If
    End Sub

    Public Overrides Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
        MyBase.RemoveRange(index, count)
        If MyBase.Count = 0 Then
            WidthNotDefinedYet = True
        End If
    End Sub

    ''' <summary>
    ''' The first row fixes the width; after that, any row whose length differs throws. For example,
    ''' adding 79 cells to an 80-wide screen throws InvalidExpressionException.
    ''' </summary>
    Public Overloads Function Add(ByVal value() As ScreenChar) As Integer
        If Not WidthNotDefinedYet And Not value.Length = _Columns Then
            Throw New InvalidExpressionException("Can't add a row of " & value.Length.ToString & " chars to a screen of width " & _Columns.ToString)
        ElseIf WidthNotDefinedYet Then
            'width defined for the first time with the first add
            _Columns = value.Length
            WidthNotDefinedYet = False
        End If
        Return MyBase.Add(value)
    End Function

    ''' <summary>
    ''' Copies the row references into a new typed list, so the cells stay shared with the screen.
    ''' </summary>
    Public Shared Narrowing Operator CType(ByVal d As Screen) As List(Of ScreenChar())
        Dim c As New List(Of ScreenChar())
        For i As Integer = 0 To d.Count - 1
            c.Add(d(i))
        Next
        Return c
    End Operator
End Class

<Serializable()> Public Class ScreenChar
    ''' <summary>
    ''' Raised by a mutator only when it actually changes at least one compared value.
    ''' </summary>
    Event Changed(ByVal sc As ScreenChar)
    Private _ForeColor As Byte = &H7
    Private _BackColor As Byte = &H0
    Private _DosChar As Byte = &H20
    ''' <summary>
    ''' The Backup fields hold the values from before the most recent change. Reversed has no
    ''' backup.
    ''' </summary>
    Private _BackupDosChar As Byte = &H20
    Private _BackupForeColor As Byte = &H7
    Private _BackupBackColor As Byte = &H0
    Private _BackupBlink As Boolean = False
    ''' <summary>
    ''' Reflects only the latest mutator call: Backup sets it, and a call that finds nothing to
    ''' change clears it.
    ''' </summary>
    Private _hasChanged As Boolean = False

    Public ReadOnly Property hasChanged() As Boolean
        Get
            Return _hasChanged
        End Get
    End Property

    Public ReadOnly Property ForeColor() As Byte
        Get
            Return _ForeColor
        End Get
    End Property

    Public ReadOnly Property BackColor() As Byte
        Get
            Return _BackColor
        End Get
    End Property

    Public ReadOnly Property DosChar() As Byte
        Get
            Return _DosChar
        End Get
    End Property

    Public ReadOnly Property BackupDosChar() As Byte
        Get
            Return _BackupDosChar
        End Get
    End Property

    Public ReadOnly Property BackupForeColor() As Byte
        Get
            Return _BackupForeColor
        End Get
    End Property

    Public ReadOnly Property BackupBackColor() As Byte
        Get
            Return _BackupBackColor
        End Get
    End Property

    Public ReadOnly Property BackupBlink() As Boolean
        Get
            Return _BackupBlink
        End Get
    End Property

    Private _Blink As Boolean
    Public Property Blink() As Boolean
        Get
            Return _Blink
        End Get
        Set(ByVal value As Boolean)
            _Blink = value
        End Set
    End Property

    Private _Reversed As Boolean
    Public Property Reversed() As Boolean
        Get
            Return _Reversed
        End Get
        Set(ByVal value As Boolean)
            _Reversed = value
        End Set
    End Property

    ''' <summary>
    ''' Matches the field defaults: space character &amp;H20, foreground 7, background 0, no blink,
    ''' not reversed.
    ''' </summary>
    Public Sub New()
        'Create a blank char
        _ForeColor = &H7S
        _BackColor = &H0S
        _Blink = False
        _DosChar = &H20S
        _Reversed = False
    End Sub

    Public Sub New(ByVal c As Byte, Optional ByVal fc As Byte = &H7, Optional ByVal bc As Byte = &H0, Optional ByVal bl As Boolean = False, Optional ByVal rev As Boolean = False)
        'Create a char as specified
        _DosChar = c
        _ForeColor = fc
        _BackColor = bc
        _Blink = bl
        _Reversed = rev
    End Sub

    ''' <summary>
    ''' Must run before the new values are assigned; otherwise the backup would hold the new values.
    ''' </summary>
    Private Sub Backup()
        _BackupDosChar = _DosChar
        _BackupForeColor = _ForeColor
        _BackupBackColor = _BackColor
        _BackupBlink = _Blink
        _hasChanged = True
    End Sub

    Public Sub Update(ByVal c As Byte)
        ' change the dos char, maybe some format modifier
        If Not _DosChar.Equals(c) Then
            Backup()
            _DosChar = c
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub

    Public Sub Update(ByVal fc As Byte, ByVal bc As Byte)
        'change color
        If Not _ForeColor.Equals(fc) Or Not _BackColor.Equals(bc) Then
            Backup()
            _ForeColor = fc
            _BackColor = bc
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub

    Public Sub Update(ByVal c As Byte, ByVal fc As Byte, ByVal bc As Byte)
        'combine both
        If Not _DosChar.Equals(c) Or Not _ForeColor.Equals(fc) Or Not _BackColor.Equals(bc) Then
            Backup()
            _DosChar = c
            _ForeColor = fc
            _BackColor = bc
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub

    Public Sub Reset()
        'clear
        If Not Me.isInit(True) Then
            Backup()
            _ForeColor = &H7S
            _BackColor = &H0S
            _Blink = False
            _DosChar = &H20S
            _Reversed = False
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Copies sc's values into this cell rather than creating a new object. The comparison covers
    ''' background, foreground, character and blink.
    ''' </summary>
    Public Sub Clone(ByVal sc As ScreenChar)
        If _
                _BackColor <> sc.BackColor Or _
                _ForeColor <> sc.ForeColor Or _
                _DosChar <> sc.DosChar Or _
                _Blink <> sc.Blink _
                Then
            Backup()
            _BackColor = sc.BackColor
            _ForeColor = sc.ForeColor
            _DosChar = sc.DosChar
            _Blink = sc.Blink
            _Reversed = sc.Reversed
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub

    ''' <summary>
    ''' A cell counts as blank when its character is a space or the EndMarker value of Fonts.FntMgr,
    ''' the background is 0, and both flags are off. The strict form also requires foreground 7.
    ''' Example: a space with foreground 4 and background 0 passes the loose test and fails the
    ''' strict one.
    ''' </summary>
    Public Function isInit(Optional ByVal bStrict As Boolean = False) As Boolean
        'check if not initialized (blank/null char)
        If bStrict Then
            If _
                    (
                        _DosChar = &H20S Or _
                        _DosChar = Fonts.FntMgr.EndMarker _
                    ) And _
                    _ForeColor = &H7S And _
                    _BackColor = &H0S And _
                    _Blink = False And _
                    _Reversed = False _
                Then
                Return True
            Else
                Return False
            End If
        Else
            If _
                    (
                        _DosChar = &H20S Or _
                        _DosChar = Fonts.FntMgr.EndMarker _
                    ) And _
                    _BackColor = &H0S And _
                    _Blink = False And _
                    _Reversed = False _
                Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Packs the cell into 8 bytes: character, foreground, background, blink as 1 or 0, reversed as
    ''' 1 or 0, then three zero bytes.
    ''' </summary>
    Public Function toBytes() As Byte()
        Dim b(7) As Byte
        b(0) = _DosChar
        b(1) = _ForeColor
        b(2) = _BackColor
        b(3) = IIf(_Blink, 1, 0)
        b(4) = IIf(_Reversed, 1, 0)
        b(5) = 0
        b(6) = 0
        b(7) = 0
        Return b
    End Function
End Class

''' <summary>
''' Pairs a cell position with the cell's previous and current character, colours and blink. Reverse
''' is not recorded.
''' </summary>
Public Class ScreenCharObject
    Private _X As Long
    Private _Y As Long
    Private _FC As Byte
    Private _BC As Byte
    Private _DC As Byte
    Private _BL As Boolean
    Private _newFC As Byte
    Private _newBC As Byte
    Private _newDC As Byte
    Private _newBL As Boolean

    Property X() As Long
        Get
            Return _X
        End Get
        Set(ByVal Value As Long)
            _X = Value
        End Set
    End Property

    Property Y() As Long
        Get
            Return _Y
        End Get
        Set(ByVal Value As Long)
            _Y = Value
        End Set
    End Property

    Property FC() As Byte
        Get
            Return _FC
        End Get
        Set(ByVal Value As Byte)
            _FC = Value
        End Set
    End Property

    Property BC() As Byte
        Get
            Return _BC
        End Get
        Set(ByVal Value As Byte)
            _BC = Value
        End Set
    End Property

    Property DC() As Byte
        Get
            Return _DC
        End Get
        Set(ByVal Value As Byte)
            _DC = Value
        End Set
    End Property

    Property BL() As Boolean
        Get
            Return _BL
        End Get
        Set(ByVal Value As Boolean)
            _BL = Value
        End Set
    End Property

    Public Sub New(ByVal x As Long, ByVal y As Long, ByVal sc As ScreenChar)
        _X = x
        _Y = y
        ' When the cell's last mutator changed it, the old values come from its backup; otherwise
        ' they equal the current values.
        If sc.hasChanged Then
            _FC = sc.BackupForeColor
            _BC = sc.BackupBackColor
            _DC = sc.BackupDosChar
            _BL = sc.BackupBlink
        Else
            _FC = sc.ForeColor
            _BC = sc.BackColor
            _DC = sc.DosChar
            _BL = sc.Blink
        End If
        ' The new values are always the cell's current values at construction and can be
        ' overwritten afterwards through the setters.
        _newFC = sc.ForeColor
        _newBC = sc.BackColor
        _newDC = sc.DosChar
        _newBL = sc.Blink
    End Sub

    Property newFC() As Byte
        Get
            Return _newFC
        End Get
        Set(ByVal Value As Byte)
            _newFC = Value
        End Set
    End Property

    Property newBC() As Byte
        Get
            Return _newBC
        End Get
        Set(ByVal Value As Byte)
            _newBC = Value
        End Set
    End Property

    Property newDC() As Byte
        Get
            Return _newDC
        End Get
        Set(ByVal Value As Byte)
            _newDC = Value
        End Set
    End Property

    Property newBL() As Boolean
        Get
            Return _newBL
        End Get
        Set(ByVal Value As Boolean)
            _newBL = Value
        End Set
    End Property
End Class
