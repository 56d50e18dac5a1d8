''' <summary>
''' Class Undo Collection, adds eventhandler to remove overflowing items
''' </summary>
Public Class UndoCollection
    Inherits ObjectModel.Collection(Of UndoObject)
    Implements IUndoCollection
    ''' <summary>
    ''' Upper bound on stored undo steps; InsertItem removes the item at index 0 once Count exceeds
    ''' it, so the collection settles at 500 entries.
    ''' </summary>
    Private MaxCount As Integer = 500

    ' event
    Public Event CountChanged(sender As Object, e As EventArgs) Implements IUndoCollection.CountChanged

    ''' <summary>
    ''' Clearing an empty collection raises no CountChanged, so listeners only hear of real changes.
    ''' </summary>
    Protected Overrides Sub ClearItems() Implements IUndoCollection.ClearItems
        If Count > 0 Then
            MyBase.ClearItems()
            RaiseEvent CountChanged(Me, EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Base removal behind Remove and RemoveAt; the event fires only after the base call succeeds,
    ''' so an out-of-range index throws without notifying anyone.
    ''' </summary>
    Protected Overrides Sub RemoveItem(index As Integer) Implements IUndoCollection.RemoveItem
        Try
            MyBase.RemoveItem(index)
            RaiseEvent CountChanged(Me, EventArgs.Empty)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Add arrives here with index equal to Count. Example: with 500 items, adding one gives 501
    ''' and CountChanged fires, then RemoveItem(0) drops the first item and fires again, leaving
    ''' 500. The item removed is the earliest one as long as items are only appended.
    ''' </summary>
    Protected Overrides Sub InsertItem(index As Integer, item As UndoObject)
        Try
            MyBase.InsertItem(index, item)
            RaiseEvent CountChanged(Me, EventArgs.Empty)
            If Count > MaxCount Then
                RemoveItem(0)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Lets callers that only know the interface insert entries; CType throws InvalidCastException
    ''' for an IUndoObject of another class.
    ''' </summary>
    Private Sub InsertUndoItem(index As Integer, item As IUndoObject) Implements IUndoCollection.InsertItem
        InsertItem(index, CType(item, UndoObject))
    End Sub
End Class


''' <summary>
''' Class to store a single undoaction
''' </summary>
Public Class UndoObject
    Implements IUndoObject
    ''' <summary>
    ''' Kept as the enum even though the public Action property exposes it as Integer.
    ''' </summary>
    Private _Action As eUndoAction = eUndoAction.Undefined

    ''' <summary>
    ''' Codes stored in Action; the constructors choose among them from their arguments, and
    ''' Undefined remains when none applies.
    ''' </summary>
    Public Enum eUndoAction
        Undefined = 0
        ScreenCharList = 1
        ClearScreen = 2
        InsertLine = 3
        DeleteLine = 4
        InsertColumn = 5
        DeleteColumn = 6
        RemapColors = 7
    End Enum


    ''' <summary>
    ''' type of undo action to perform
    ''' </summary>
    Public Property Action() As Integer Implements IUndoObject.Action
        Get
            Return _Action
        End Get
        Set(ByVal value As Integer)
            ' The Integer is converted to the enum on assignment, so any number is accepted, not
            ' only the listed codes.
            If Not value.Equals(_Action) Then
                _Action = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Caller data kept as given; every parameterised constructor stores its cl argument here.
    ''' </summary>
    Private _cl As Object
    ''' <summary>
    ''' custom undo data
    ''' </summary>
    Public Property cl() As Object Implements IUndoObject.cl
        Get
            Return _cl
        End Get
        Set(ByVal value As Object)
            _cl = value
        End Set
    End Property

    ''' <summary>
    ''' For column actions this holds the column number rather than a row; the default constructor's
    ''' -1 means no position.
    ''' </summary>
    Private _Row As Long
    ''' <summary>
    ''' if insert or delete line etc., then the affected row or column
    ''' </summary>
    Public Property Row() As Long Implements IUndoObject.Row
        Get
            Return _Row
        End Get
        Set(ByVal value As Long)
            _Row = value
        End Set
    End Property
    Private _Liste As List(Of IScreenCharObject)
    ''' <summary>
    ''' list of screenobjects to undo/redo
    ''' </summary>
    Public Property Liste() As List(Of IScreenCharObject) Implements IUndoObject.Liste
        Get
            Return _Liste
        End Get
        Set(ByVal value As List(Of IScreenCharObject))
            _Liste = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by the full-screen constructor; Nothing for every other kind of entry.
    ''' </summary>
    Private _Screen As IScreenCharPage
    ''' <summary>
    ''' undo previous screen
    ''' </summary>
    Public Property Screen() As IScreenCharPage Implements IUndoObject.Screen
        Get
            Return _Screen
        End Get
        Set(ByVal value As IScreenCharPage)
            _Screen = value
        End Set
    End Property


    ''' <summary>
    ''' Recorded from scr by the full-screen constructor; 0 otherwise.
    ''' </summary>
    Private _w As Integer
    ''' <summary>
    ''' width to undo previous screen
    ''' </summary>
    Public Property w() As Integer Implements IUndoObject.w
        Get
            Return _w
        End Get
        Set(ByVal value As Integer)
            _w = value
        End Set
    End Property

    Private _h As Integer
    ''' <summary>
    ''' height to undo previous screen
    ''' </summary>
    Public Property h() As Integer Implements IUndoObject.h
        Get
            Return _h
        End Get
        Set(ByVal value As Integer)
            _h = value
        End Set
    End Property

    ''' <summary>
    ''' Set only when the full-screen constructor builds a RemapColors entry.
    ''' </summary>
    Private _map As List(Of IColorMapping)
    ''' <summary>
    ''' color mappings for color remapping
    ''' </summary>
    Public Property map() As List(Of IColorMapping) Implements IUndoObject.map
        Get
            Return _map
        End Get
        Set(ByVal value As List(Of IColorMapping))
            _map = value
        End Set
    End Property


    ''' <summary>
    ''' Baseline that every other constructor calls first, so fields a constructor does not touch
    ''' keep these values.
    ''' </summary>
    Sub New()
        _Action = eUndoAction.Undefined
        _Row = -1
        _Liste = Nothing
        _Screen = Nothing
        _w = 0
        _h = 0
        _map = Nothing
    End Sub

    ''' <summary>
    ''' fullscreenundo
    ''' </summary>
    ''' <param name="scr">screen to stored to undo</param>
    Sub New(ByVal scr As IScreenCharPage, Optional bIsColRemap As Boolean = False, Optional map As List(Of IColorMapping) = Nothing, Optional cl As Object = Nothing)
        Me.New()
        Try
            ' bIsColRemap chooses a RemapColors entry that keeps map, or a ClearScreen entry, in
            ' which case map is ignored.
            If bIsColRemap Then
                _Action = eUndoAction.RemapColors
                _map = map
            Else
                _Action = eUndoAction.ClearScreen
            End If
            _cl = cl
            _w = scr.Width
            _h = scr.Height
            ' The snapshot is a new ScreenCharPage built from scr rather than scr itself.
            _Screen = New ScreenCharPage(scr)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' for insert or delete a line or Column
    ''' </summary>
    ''' <param name="y">y pos </param>
    ''' <remarks>x is n/a for this task</remarks>
    Sub New(ByVal y As Object, Optional cl As Object = Nothing)
        Me.New()
        Try
            _cl = cl
            ' Nothing stands for column 0, since 0 cannot be passed as a negative number to mark a
            ' column.
            If y Is Nothing Then
                _Action = eUndoAction.InsertColumn
                _Row = 0
                Exit Sub
            End If
            ' The sign selects line or column: y = 5 gives InsertLine with Row 5, y = -3 gives
            ' InsertColumn with Row 3. Any other type, such as Short, leaves Action Undefined and
            ' Row -1.
            If (TypeOf (y) Is Long) Or (TypeOf (y) Is Integer) Then
                If y < 0 Then
                    _Action = eUndoAction.InsertColumn
                    _Row = y * (-1)
                Else
                    _Action = eUndoAction.InsertLine
                    _Row = CLng(y)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' for deleting a screen charr for undo
    ''' </summary>
    ''' <param name="y">Y or X pos</param>
    ''' <param name="scrs">list of deleted screencharacgters</param>
    ''' <remarks>Ven can be either long (delete line) or integer (deletecolums)</remarks>
    Sub New(ByVal y As Object, ByVal scrs() As IScreenChar, Optional cl As Object = Nothing)
        Me.New()
        Try
            _cl = cl
            ' Same encoding as the insert constructor: Nothing is column 0, negative is a column,
            ' zero or positive is a line.
            If y Is Nothing Then
                _Action = eUndoAction.DeleteColumn
                _Row = 0
            ElseIf (TypeOf (y) Is Long) Or (TypeOf (y) Is Integer) Then
                If y < 0 Then
                    _Action = eUndoAction.DeleteColumn
                    _Row = y * (-1)
                Else
                    _Action = eUndoAction.DeleteLine
                    _Row = CLng(y)
                End If
            End If
            _Liste = New List(Of IScreenCharObject)
            For n = 0 To scrs.Count - 1
                Dim c As ScreenCharObject = Nothing
                If _Action = eUndoAction.DeleteColumn Then
                    c = New ScreenCharObject(_Row, n, scrs(n))
                ElseIf _Action = eUndoAction.DeleteLine Then
                    c = New ScreenCharObject(n, _Row, scrs(n))
                End If
                _Liste.Add(c)
                ' Foreground, background, character and blink are copied explicitly from the
                ' source cell onto the new entry.
                _Liste(_Liste.Count - 1).FC = scrs(n).ForeColor
                _Liste(_Liste.Count - 1).BC = scrs(n).BackColor
                _Liste(_Liste.Count - 1).DC = scrs(n).DosChar
                _Liste(_Liste.Count - 1).BL = scrs(n).Blink
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' undo for some block functions 
    ''' </summary>
    Sub New(ByVal scr As IScreenCharPage, ByVal pnts As List(Of Drawing.Point), Optional cl As Object = Nothing)
        Me.New()
        Try
            _cl = cl
            _Liste = New List(Of IScreenCharObject)
            _Action = eUndoAction.ScreenCharList
            Dim n As Integer = 0
            ' Only points whose cell reports hasChanged are recorded, so the list stays empty when
            ' nothing changed; scr is indexed by x first, then y.
            For n = 0 To pnts.Count - 1
                Dim p As Drawing.Point = pnts(n)
                Dim c As IScreenChar = scr(p.X, p.Y)
                If c.hasChanged Then
                    _Liste.Add(New ScreenCharObject(p.X, p.Y, c))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
