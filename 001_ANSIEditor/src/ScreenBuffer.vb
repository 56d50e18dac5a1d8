' Holds a text-mode screen as a list of rows, each row an array of ScreenChar cells carrying a
' character byte, fore and back color indices, and blink and reverse flags. Screen keeps every row
' the same width: the first row added after the screen empties fixes the width, and the Rows and
' Columns setters grow or trim rows and cells using blank cells. ScreenChar remembers its previous
' state whenever an Update, Reset or Clone actually changes it, and can render itself as @X color
' codes or ANSI escape sequences that carry only the attribute changes from the previous cell.
' ScreenCharObject pairs those previous and current values with a position, and UndoObject groups
' them, or a full snapshot, into one undoable action kept in the capped UndoCollection.
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.DirectX
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary

<Serializable()> _
Public Class Screen
    Inherits ArrayList
    ''' <summary>
    ''' True while the screen has no rows, so the next Add takes its row length as the width instead
    ''' of checking it; every removal override sets it back once the count reaches zero.
    ''' </summary>
    Public WidthNotDefinedYet As Boolean = True
    ''' <summary>
    ''' A smaller value drops rows from the end and trims capacity to match, and a larger value
    ''' appends blank rows of the current Columns width. Example: setting 30 on a 25-row screen adds
    ''' rows 25 to 29.
    ''' </summary>
    Public Overloads Property Rows() As Integer
        Get
            Return Count
        End Get
        Set(ByVal Value As Integer)
            If Not Value.Equals(Count) Then
                If Value < Count Then
                    MyBase.RemoveRange(Value, Count - Value)
                    Capacity = Value
                Else
                    Capacity = Value
                    For n As Integer = Count To Value - 1
                        AddNewLine()
                    Next
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts at 10 but is replaced by the length of the first row added while WidthNotDefinedYet
    ''' is set.
    ''' </summary>
    Private _Columns As Integer = 10
    ''' <summary>
    ''' Resizes row by row. ReDim Preserve keeps the leading cells and cuts any trailing ones. When
    ''' widening, the new cells are filled with blank ScreenChars, so going from 80 to 82 fills
    ''' indices 80 and 81. With no rows or a non-positive value, only the stored width changes.
    ''' </summary>
    Public Overloads Property Columns() As Integer
        Get
            Return _Columns
        End Get
        Set(ByVal value As Integer)
            If Not value = _Columns Then
                If Count > 0 And value > 0 Then
                    For l As Integer = 0 To Count - 1
                        ' The row is copied into a local variable so it can be resized; the
                        ' resized array is a different object, which is why it is written back
                        ' with Item(l) = i.
                        Dim i As Object = Item(l)
                        ReDim Preserve i(value - 1)
                        Item(l) = i
                        If value > _Columns Then
                            For k As Integer = _Columns To value - 1
                                Item(l)(k) = New ScreenChar
                            Next
                        End If
                    Next
                End If
                _Columns = value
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
    ''' Builds a row of _Columns blank cells (space, fore 7, back 0) and appends it through the
    ''' width-checking Add. Capacity grows by exactly one when full, rather than letting ArrayList
    ''' double it.
    ''' </summary>
    Public Shadows Sub AddNewLine()
        Dim screensLine(_Columns - 1) As ScreenChar
        For icolumn As Integer = 0 To _Columns - 1
            screensLine(icolumn) = New ScreenChar
        Next
        If Count = Capacity Then Capacity += 1
        Add(screensLine)
    End Sub
    ''' <summary>
    ''' Emptying the screen also frees the width, so the next row added may have any length.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
        WidthNotDefinedYet = True
    End Sub
    ''' <summary>
    ''' Each removal override frees the width only once the last row is gone; removing some rows
    ''' keeps the width.
    ''' </summary>
    Public Overrides Sub RemoveAt(ByVal index As Integer)
        MyBase.RemoveAt(index)
        If Count = 0 Then WidthNotDefinedYet = True
    End Sub
    Public Overrides Sub Remove(ByVal obj As Object)
        MyBase.Remove(obj)
        If Count = 0 Then WidthNotDefinedYet = True
    End Sub
    Public Overrides Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
        MyBase.RemoveRange(index, count)
        If Me.Count = 0 Then WidthNotDefinedYet = True
    End Sub

    ''' <summary>
    ''' Once a width is set, a row of any other length is rejected. Example: on an empty screen an
    ''' 80-cell row sets Columns to 80, and a 79-cell row afterwards throws
    ''' InvalidExpressionException. Shadows hides the base Add(Object), so only calls made through a
    ''' Screen reference get this check.
    ''' </summary>
    Public Shadows Function Add(ByVal value As ScreenChar()) As Integer
        If Not WidthNotDefinedYet And Not value.Length = _Columns Then Throw New InvalidExpressionException("Can't add a row of " & value.Length.ToString & " chars to a screen of width " & _Columns.ToString)
        If WidthNotDefinedYet Then
            _Columns = value.Length
            WidthNotDefinedYet = False
        End If
        Return MyBase.Add(value)
    End Function

    ''' <summary>
    ''' Puts the same row arrays into a new generic list; the rows are not copied, so editing a cell
    ''' through the list edits the screen.
    ''' </summary>
    Public Shared Narrowing Operator CType(ByVal d As Screen) As List(Of ScreenChar())
        Dim result As New List(Of ScreenChar())
        For l As Integer = 0 To d.Count - 1
            result.Add(d(l))
        Next
        Return result
    End Operator

End Class
''' <summary>
''' One cell. The defaults (character 32, fore 7, back 0, no blink, no reverse) are what
''' isInit(True) treats as blank.
''' </summary>
<Serializable()> _
Public Class ScreenChar
    ''' <summary>
    ''' Raised by the mutators below only when a value actually changes, after the backup has been
    ''' taken.
    ''' </summary>
    Event Changed(ByVal sc As ScreenChar)
    Private _ForeColor As Byte = 7
    Public ReadOnly Property ForeColor() As Byte
        Get
            Return _ForeColor
        End Get
    End Property
    Private _BackColor As Byte = 0
    Public ReadOnly Property BackColor() As Byte
        Get
            Return _BackColor
        End Get
    End Property
    Private _DosChar As Byte = 32
    Public ReadOnly Property DosChar() As Byte
        Get
            Return _DosChar
        End Get
    End Property
    ''' <summary>
    ''' The Backup fields hold the state before the most recent effective change; updates that
    ''' change nothing leave them untouched.
    ''' </summary>
    Private _BackupDosChar As Byte = 32
    Public ReadOnly Property BackupDosChar() As Byte
        Get
            Return _BackupDosChar
        End Get
    End Property
    Private _BackupForeColor As Byte = 7
    Public ReadOnly Property BackupForeColor() As Byte
        Get
            Return _BackupForeColor
        End Get
    End Property
    Private _BackupBackColor As Byte = 0
    Public ReadOnly Property BackupBackColor() As Byte
        Get
            Return _BackupBackColor
        End Get
    End Property
    Private _BackupBlink As Boolean = False
    Public ReadOnly Property BackupBlink() As Boolean
        Get
            Return _BackupBlink
        End Get
    End Property
    ''' <summary>
    ''' Tells whether the latest Update, Reset or Clone call changed the cell: Backup sets it, and a
    ''' call that finds nothing to change clears it. ScreenCharObject uses it to choose between
    ''' backup and current values.
    ''' </summary>
    Private _hasChanged As Boolean = False
    Public ReadOnly Property hasChanged() As Boolean
        Get
            Return _hasChanged
        End Get
    End Property
    Private _Blink As Boolean = False
    ''' <summary>
    ''' Setting Blink or Reversed directly neither takes a backup nor raises Changed.
    ''' </summary>
    Public Property Blink() As Boolean
        Get
            Return _Blink
        End Get
        Set(ByVal value As Boolean)
            _Blink = value
        End Set
    End Property
    Private _Reversed As Boolean = False
    Public Property Reversed() As Boolean
        Get
            Return _Reversed
        End Get
        Set(ByVal value As Boolean)
            _Reversed = value
        End Set
    End Property

    Sub New()
        _ForeColor = 7
        _BackColor = 0
        _Blink = False
        _DosChar = 32
        _Reversed = False
    End Sub
    Sub New(ByVal c As Byte, Optional ByVal fc As Byte = 7, Optional ByVal bc As Byte = 0, Optional ByVal bl As Boolean = False, Optional ByVal rev As Boolean = False)
        _DosChar = c
        _ForeColor = fc
        _BackColor = bc
        _Blink = bl
        _Reversed = rev
    End Sub

    ''' <summary>
    ''' Records the current character, colors and blink before they are overwritten and marks the
    ''' cell as changed; Reversed is not recorded.
    ''' </summary>
    Private Sub Backup()
        _BackupDosChar = _DosChar
        _BackupForeColor = _ForeColor
        _BackupBackColor = _BackColor
        _BackupBlink = _Blink
        _hasChanged = True
    End Sub
    ''' <summary>
    ''' Each Update overload compares only the values it is given. A call with identical values
    ''' clears hasChanged, so the flag describes the last call only.
    ''' </summary>
    Sub Update(ByVal c As Byte)
        If Not _DosChar.Equals(c) Then
            Backup()
            _DosChar = c
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub
    Sub Update(ByVal fc As Byte, ByVal bc As Byte)
        If Not _ForeColor.Equals(fc) Or Not _BackColor.Equals(bc) Then
            Backup()
            _ForeColor = fc : _BackColor = bc
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub
    Sub Update(ByVal c As Byte, ByVal fc As Byte, ByVal bc As Byte)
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
    ''' <summary>
    ''' Uses the strict blank test, so a blank with a non-default fore color is still reset. A cell
    ''' already at the defaults, or holding the end marker with default colors, is left as is and
    ''' reports no change.
    ''' </summary>
    Sub Reset()
        If Not isInit(True) Then
            Backup()
            _ForeColor = 7
            _BackColor = 0
            _Blink = False
            _DosChar = 32
            _Reversed = False
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub
    ''' <summary>
    ''' Copies another cell's attributes. The comparison covers back, fore, character and blink;
    ''' Reversed is copied along with them but does not by itself count as a difference.
    ''' </summary>
    Sub Clone(ByVal sc As ScreenChar)
        If Not _BackColor = sc.BackColor Or Not _ForeColor = sc.ForeColor Or Not _DosChar = sc.DosChar Or Not _Blink = sc.Blink Then
            Backup()
            _BackColor = sc.BackColor
            _ForeColor = sc.ForeColor
            _DosChar = sc.DosChar
            _Blink = sc.Blink
            _Reversed = sc.Reversed
            RaiseEvent Changed(Me)
        Else
            ' ScreenChar didn't change. No backup necessary.
            _hasChanged = False
        End If
    End Sub
    ''' <summary>
    ''' Besides a space, the Fonts.FntMgr.EndMarker character also counts as a blank character.
    ''' </summary>
    Function isInit(Optional ByVal bStrict As Boolean = False) As Boolean
        ' return if this screenchar is initialized with blanc space properties (if not strict, the fore color is ignored)
        If bStrict Then
            If (_DosChar = 32 Or _DosChar = Fonts.FntMgr.EndMarker) And _ForeColor = 7 And _BackColor = 0 And _Blink = False And _Reversed = False Then
                Return True
            Else
                Return False
            End If
        Else
            If (_DosChar = 32 Or _DosChar = Fonts.FntMgr.EndMarker) And _BackColor = 0 And _Blink = False And _Reversed = False Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Function toPCB(Optional ByVal previousSC As Object = Nothing) As String
        Dim result As String = ""
        Dim justColor As Byte = _ForeColor, BGC As Byte = _BackColor
        ' The background is folded into 0 to 7 so it fits one digit; a bright background 9 is
        ' written as 1.
        If BGC > 7 Then BGC = BGC - 8
        Dim lastFGC As Byte = 7, lastBGC As Byte = 0
        If Not previousSC Is Nothing AndAlso TypeOf previousSC Is Boolean Then
            result = result & "@X" & BGC.ToString & Hex(justColor).ToString.ToUpper
        Else
            If Not previousSC Is Nothing AndAlso TypeOf previousSC Is ScreenChar Then
                lastFGC = previousSC.ForeColor
                lastBGC = previousSC.BackColor
                If lastBGC > 7 Then lastBGC -= 8
            End If
            If BGC <> lastBGC Or justColor <> lastFGC Then result = result & "@X" & BGC.ToString & Hex(justColor).ToString.ToUpper
        End If
        result = result & Chr(DosChar)
        Return result
    End Function
    ''' <summary>
    ''' Builds an SGR escape ESC[...m in front of the character. Fore 8 to 15 becomes bold (1) plus
    ''' fore 0 to 7, and back 8 to 15 becomes blink (5) plus back 0 to 7. Color numbers come from
    ''' AnsiForeColors and AnsiBackColors. A Boolean previousSC writes all four parameters;
    ''' otherwise only what differs from the previous cell is written, or from the defaults when
    ''' none is given.
    ''' </summary>
    Function toANSI(Optional ByVal previousSC As Object = Nothing) As String
        Dim result As String = ""
        Dim justColor As Byte = _ForeColor, BGC As Byte = _BackColor, JustColorHasBold As Byte = IIf(justColor > 7, 1, 0)
        If JustColorHasBold = 1 Then justColor = justColor - 8
        Dim BlinkToANSI As Byte = IIf(Blink, 5, 0)
        If BGC > 7 Then BlinkToANSI = 5 : BGC = BGC - 8 'For bright bgs, the blink attrib is automatically set.
        Dim lastFGC As Byte = 7, lastBGC As Byte = 0, lastJustColorHasBold As Byte = 0, lastBTA As Byte = 0
        Dim sFirstColor As String = ""
        If Not previousSC Is Nothing AndAlso TypeOf previousSC Is Boolean Then
            ' Example: fore 12 on back 9 gives ESC[1;5; then AnsiForeColors(4), then
            ' AnsiBackColors(1), then m.
            result = Chr(27) & "[" & JustColorHasBold.ToString & ";" & BlinkToANSI.ToString & ";" & AnsiForeColors(justColor).ToString & ";" & AnsiBackColors(BGC).ToString & "m"
        Else
            ' The previous cell is split into the same bold, blink and base-color parts so the
            ' comparisons below are like for like.
            If Not previousSC Is Nothing AndAlso TypeOf previousSC Is ScreenChar Then
                lastFGC = previousSC.ForeColor
                lastBGC = previousSC.BackColor
                lastJustColorHasBold = IIf(lastFGC > 7, 1, 0)
                If lastJustColorHasBold = 1 Then lastFGC = lastFGC - 8
                lastBTA = IIf(previousSC.Blink, 5, 0)
                If lastBGC > 7 Then lastBTA = 5 : lastBGC = lastBGC - 8
            End If
            'a space on black background keeps the last fore color
            If DosChar = 32 And BGC = 0 Then lastFGC = justColor
            'if there's no change in colors, nothing should be done
            If Not justColor = lastFGC Or Not BGC = lastBGC Or Not JustColorHasBold = lastJustColorHasBold Or Not BlinkToANSI = lastBTA Then
                ' Worked case: previous fore 7 on back 0, current fore 15 on back 0. Bold goes
                ' from 0 to 1 and blink is unchanged, so only 1 is appended. The base fore 7 and
                ' back 0 both match, giving ESC[1m.
                result = Chr(27) & "["
                'default colors: do a color reset
                If BGC = 0 And justColor = 7 And JustColorHasBold = 0 And BlinkToANSI = 0 Then
                    result = result & sFirstColor & "0" : sFirstColor = ";"
                Else
                    ' Set whenever a 0 reset has been written: SGR 0 also clears the colors, so
                    ' both colors must then be re-sent even if they match the previous cell.
                    Dim ATypeErrorOccured As Boolean = False
                    If Not JustColorHasBold = lastJustColorHasBold Or Not BlinkToANSI = lastBTA Then
                        If Not BlinkToANSI = lastBTA And JustColorHasBold = lastJustColorHasBold Then
                            ' Blink going off is undone with a reset, so 0 is written and the bold
                            ' state is re-applied after it.
                            If BlinkToANSI = 0 Then
                                result = result & sFirstColor & "0;" & JustColorHasBold.ToString : sFirstColor = ";"
                                ATypeErrorOccured = True
                            Else
                                result = result & sFirstColor & BlinkToANSI.ToString : sFirstColor = ";"
                            End If
                        ElseIf BlinkToANSI = lastBTA And Not JustColorHasBold = lastJustColorHasBold Then
                            ' Bold going off writes JustColorHasBold itself, which is 0, the
                            ' reset; blink, if still on, is re-applied after it.
                            result = result & sFirstColor & JustColorHasBold.ToString : sFirstColor = ";"
                            If JustColorHasBold = 0 And Not BlinkToANSI = 0 Then
                                result = result & sFirstColor & BlinkToANSI.ToString : sFirstColor = ";"
                                ATypeErrorOccured = True
                            ElseIf JustColorHasBold = 0 AndAlso (Not justColor = 7 Or Not BGC = 0) Then
                                ATypeErrorOccured = True
                            End If
                        ElseIf JustColorHasBold = 0 And BlinkToANSI = 0 Then
                            ' Both flags went off, so a single reset covers both.
                            result = result & sFirstColor & "0" : sFirstColor = ";"
                            If Not justColor = 7 Or Not BGC = 0 Then ATypeErrorOccured = True
                        Else
                            ' Both flags changed and at least one is on: a reset first if a flag goes
                            ' off, then each flag that is on.
                            If BlinkToANSI = 0 Or JustColorHasBold = 0 Then result = result & sFirstColor & "0" : sFirstColor = ";" : ATypeErrorOccured = True
                            If JustColorHasBold = 1 Then result = result & sFirstColor & "1" : sFirstColor = ";"
                            If Not BlinkToANSI = 0 Then result = result & sFirstColor & BlinkToANSI.ToString : sFirstColor = ";"
                        End If
                    End If
                    ' Colors are written only if they differ or a reset cleared them.
                    If Not justColor = lastFGC Or ATypeErrorOccured Then
                        result = result & sFirstColor & AnsiForeColors(justColor).ToString : sFirstColor = ";"
                    End If
                    If Not BGC = lastBGC Or ATypeErrorOccured Then
                        result = result & sFirstColor & AnsiBackColors(BGC).ToString : sFirstColor = ";"
                    End If
                End If
                ' If no parameter followed ESC[, the sequence is dropped and only the character
                ' remains.
                If Not sFirstColor = "" Then
                    result = result & "m"
                Else : result = ""
                End If
            End If
        End If
        result = result & Chr(DosChar)
        Return result
    End Function
    ''' <summary>
    ''' Fixed 8-byte record: character, fore, back, blink and reversed as 0 or 1, then three zero
    ''' bytes. The backup state and hasChanged are not included.
    ''' </summary>
    Function toBytes() As Byte()
        Dim result As Byte() = New Byte(7) {}
        result(0) = _DosChar
        result(1) = _ForeColor
        result(2) = _BackColor
        result(3) = IIf(_Blink, 1, 0)
        result(4) = IIf(_Reversed, 1, 0)
        result(5) = 0
        result(6) = 0
        result(7) = 0
        Return result
    End Function
End Class

''' <summary>
''' Undo entry for one cell at column X and row Y: FC, BC, DC and BL are the values before the
''' change, and the new properties are the values after it.
''' </summary>
Public Class ScreenCharObject
    Private _X As Long
    Property X() As Long
        Get
            Return _X
        End Get
        Set(ByVal value As Long)
            _X = value
        End Set
    End Property
    Private _Y As Long
    Property Y() As Long
        Get
            Return _Y
        End Get
        Set(ByVal value As Long)
            _Y = value
        End Set
    End Property
    Private _FC As Byte
    Property FC() As Byte
        Get
            Return _FC
        End Get
        Set(ByVal value As Byte)
            _FC = value
        End Set
    End Property
    Private _BC As Byte
    Property BC() As Byte
        Get
            Return _BC
        End Get
        Set(ByVal value As Byte)
            _BC = value
        End Set
    End Property
    Private _DC As Byte
    Property DC() As Byte
        Get
            Return _DC
        End Get
        Set(ByVal value As Byte)
            _DC = value
        End Set
    End Property
    Private _BL As Boolean
    Property BL() As Boolean
        Get
            Return _BL
        End Get
        Set(ByVal value As Boolean)
            _BL = value
        End Set
    End Property
    Private _newFC As Byte
    Property newFC() As Byte
        Get
            Return _newFC
        End Get
        Set(ByVal value As Byte)
            _newFC = value
        End Set
    End Property
    Private _newBC As Byte
    Property newBC() As Byte
        Get
            Return _newBC
        End Get
        Set(ByVal value As Byte)
            _newBC = value
        End Set
    End Property
    Private _newDC As Byte
    Property newDC() As Byte
        Get
            Return _newDC
        End Get
        Set(ByVal value As Byte)
            _newDC = value
        End Set
    End Property
    Private _newBL As Boolean
    Property newBL() As Boolean
        Get
            Return _newBL
        End Get
        Set(ByVal value As Boolean)
            _newBL = value
        End Set
    End Property
    ''' <summary>
    ''' If the cell reports a change, the old values come from its backup; otherwise the old and new
    ''' values are the same current values.
    ''' </summary>
    Public Sub New(ByVal x As Long, ByVal y As Long, ByVal sc As ScreenChar)
        _X = x
        _Y = y
        If sc.hasChanged Then
            _FC = sc.BackupForeColor : _BC = sc.BackupBackColor : _DC = sc.BackupDosChar
            _BL = sc.BackupBlink
        Else
            _FC = sc.ForeColor : _BC = sc.BackColor : _DC = sc.DosChar : _BL = sc.Blink
        End If
        _newFC = sc.ForeColor : _newBC = sc.BackColor : _newDC = sc.DosChar
        _newBL = sc.Blink
    End Sub
End Class
''' <summary>
''' Undo history capped at 500 entries; CountChanged fires on every insert, remove or clear.
''' </summary>
Public Class UndoCollection
    Inherits ObjectModel.Collection(Of UndoObject)
    Private MaxCount As Integer = 500
    Event CountChanged(ByVal sender As Object, ByVal e As EventArgs)

    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
        RaiseEvent CountChanged(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        MyBase.RemoveItem(index)
        RaiseEvent CountChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Inserting past the cap removes the oldest entry at index 0, so a single add can raise
    ''' CountChanged twice.
    ''' </summary>
    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UndoObject)
        MyBase.InsertItem(index, item)
        RaiseEvent CountChanged(Me, EventArgs.Empty)
        If Me.Count > MaxCount Then RemoveItem(0)
    End Sub
End Class
''' <summary>
''' One undoable action. Which properties are filled depends on Action: Liste for cell lists and for
''' deleted lines or columns, Screen with w and h for snapshots, map for color remaps, and Row for
''' the index of an inserted or deleted line or column.
''' </summary>
Public Class UndoObject
    Public Enum eUndoAction
        Undefined = 0
        ScreenCharList = 1      ' multiple screenchars changed in one session (e.g. a tool applied with the mouse button from down to up)
        ClearScreen = 2         ' all screenchars cleared
        InsertLine = 3          ' a row was inserted
        DeleteLine = 4          ' a row was deleted
        InsertColumn = 5        ' a column was inserted
        DeleteColumn = 6        ' a column was deleted
        RemapColors = 7         ' the screen chars with specific colours were converted to other colors.
    End Enum
    Private _Action As eUndoAction = eUndoAction.Undefined
    Public Property Action() As eUndoAction
        Get
            Return _Action
        End Get
        Set(ByVal value As eUndoAction)
            _Action = value
        End Set
    End Property
    ''' <summary>
    ''' Stays -1 until a line or column constructor sets it.
    ''' </summary>
    Private _Row As Long = -1
    Public Property Row() As Long
        Get
            Return _Row
        End Get
        Set(ByVal value As Long)
            _Row = value
        End Set
    End Property
    Private _Liste As List(Of ScreenCharObject) = Nothing
    Public Property Liste() As List(Of ScreenCharObject)
        Get
            Return _Liste
        End Get
        Set(ByVal value As List(Of ScreenCharObject))
            _Liste = value
        End Set
    End Property
    Private _Screen As ArrayList = Nothing
    Public Property Screen() As ArrayList
        Get
            Return _Screen
        End Get
        Set(ByVal value As ArrayList)
            _Screen = value
        End Set
    End Property
    Private _w As Integer = 0
    Public Property w() As Integer
        Get
            Return _w
        End Get
        Set(ByVal value As Integer)
            _w = value
        End Set
    End Property
    Private _h As Integer = 0
    Public Property h() As Integer
        Get
            Return _h
        End Get
        Set(ByVal value As Integer)
            _h = value
        End Set
    End Property
    Private _map As List(Of ColorMapping) = Nothing
    Public Property map() As List(Of ColorMapping)
        Get
            Return _map
        End Get

        Set(ByVal value As List(Of ColorMapping))
            _map = value
        End Set
    End Property

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Snapshots the canvas's used area: lc columns from ColumnsUsed(True) and lr rows from
    ''' LinesUsed(False), copied as new ScreenChars with Reversed set to False. The action is
    ''' RemapColors with the given map when bIsColRemap is set, otherwise ClearScreen.
    ''' </summary>
    Public Sub New(ByVal canvas As AnsiCanvas, Optional ByVal bIsColRemap As Boolean = False, _
                   Optional ByVal map As List(Of ColorMapping) = Nothing)
        MyClass.New()
        If bIsColRemap Then
            _Action = eUndoAction.RemapColors
            _map = map
        Else
            _Action = eUndoAction.ClearScreen
        End If
        Dim lc As Long = canvas.ColumnsUsed(True), lr As Long = canvas.LinesUsed(False)
        _w = canvas.AnsiWidth : _h = canvas.AnsiHeight
        _Screen = New ArrayList(lr)
        Dim abuf() As ScreenChar
        For l As Long = 0 To lr - 1 ' line by line
            ' ReDim without Preserve allocates a fresh array for each row; reusing one array would
            ' make every row in the snapshot the same object.
            ReDim abuf(lc - 1)
            For l2 As Long = 0 To lc - 1 ' col by col
                ' clone from current screen
                abuf(l2) = New ScreenChar(CType(canvas.oScreen(l)(l2), ScreenChar).DosChar, CType(canvas.oScreen(l)(l2), ScreenChar).ForeColor, CType(canvas.oScreen(l)(l2), ScreenChar).BackColor, CType(canvas.oScreen(l)(l2), ScreenChar).Blink, False)
            Next
            _Screen.Add(abuf)
        Next
    End Sub
    ''' <summary>
    ''' The target is encoded in y: Nothing means column 0, a negative number means column -y, and
    ''' zero or more means line y. Example: -3 records InsertColumn at 3, while 0 records InsertLine
    ''' at 0, which is why column 0 needs Nothing. Any other type leaves the action Undefined.
    ''' </summary>
    Public Sub New(ByVal y As Object)
        MyClass.New()
        If y Is Nothing Then
            _Action = eUndoAction.InsertColumn
            _Row = 0
        ElseIf TypeOf y Is Long Or TypeOf y Is Integer Then
            If y < 0 Then
                _Action = eUndoAction.InsertColumn
                _Row = y * -1
            Else
                _Action = eUndoAction.InsertLine
                _Row = y
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same encoding of y as the insert constructor, here for a deleted line or column,
    ''' and keeps the removed cells in Liste.
    ''' </summary>
    Public Sub New(ByVal y As Object, ByVal scrs() As ScreenChar)
        MyClass.New()
        If y Is Nothing Then
            _Action = eUndoAction.DeleteColumn
            _Row = 0
        ElseIf TypeOf y Is Long Or TypeOf y Is Integer Then
            If y < 0 Then
                _Action = eUndoAction.DeleteColumn
                _Row = y * -1
            Else
                _Action = eUndoAction.DeleteLine
                _Row = y
            End If
        End If
        _Liste = New List(Of ScreenCharObject)
        For x As Integer = 0 To scrs.Length - 1
            Dim sco As ScreenCharObject = Nothing
            ' For a deleted column the cells run down it, so the index x is the row; for a deleted
            ' line, x is the column.
            If _Action = eUndoAction.DeleteColumn Then
                ' x-line was removed
                sco = New ScreenCharObject(_Row, x, scrs(x))
            ElseIf _Action = eUndoAction.DeleteLine Then
                ' a row was removed
                sco = New ScreenCharObject(x, _Row, scrs(x))
            End If
            _Liste.Add(sco)
            ' The old values are overwritten with the removed cells' current state, replacing any
            ' backup values the ScreenCharObject constructor chose.
            _Liste(_Liste.Count - 1).FC = scrs(x).ForeColor
            _Liste(_Liste.Count - 1).BC = scrs(x).BackColor
            _Liste(_Liste.Count - 1).DC = scrs(x).DosChar
            _Liste(_Liste.Count - 1).BL = scrs(x).Blink
        Next
    End Sub
    ''' <summary>
    ''' Records only the listed points whose cell reports hasChanged, so unchanged cells along a
    ''' tool's path are left out. scr is indexed by row (p.Y), then column (p.X).
    ''' </summary>
    Public Sub New(ByVal scr As ArrayList, ByVal pnts As List(Of Point))
        MyClass.New()
        _Liste = New List(Of ScreenCharObject)
        _Action = eUndoAction.ScreenCharList
        Dim i As Integer = 0, p As Point
        For i = 0 To pnts.Count - 1
            p = pnts(i)
            If CType(scr(p.Y)(p.X), ScreenChar).hasChanged Then _Liste.Add(New ScreenCharObject(p.X, p.Y, scr(p.Y)(p.X)))
        Next
    End Sub
End Class
