''' <summary>
''' Contract for an editable character canvas: a screen grid in oScreen sized by AnsiWidth and
''' AnsiHeight, a cursor position, an optional custom font and palette, and undo and redo counts. It
''' groups cursor moves, line and column edits and area transforms with exporters that each return
''' the whole canvas as a byte array in one format. The declared events let listeners follow image,
''' cursor, resolution, unsaved-change, save and load updates without polling the properties.
''' </summary>
Public Interface ICanvas

#Region "Properties"
    Property NeverSaved As Boolean
    Property UnsavedChanges As Boolean
    Property PauseTimer As Boolean
    Property bHasCustomFnt As Boolean
    Property bHasCustomPal As Boolean
    Property isSelecting As Boolean

    Property AnsiWidth As Integer
    Property AnsiHeight As Integer

    Property oSauce As SauceMeta
    Property BlinkCount As Long
    Property FileName As String   'The filename can actually be a path to an archive

    Property CursorLocation As Point
    Property AnsiSize As Point

    Property CustomFont As Fonts.FntMgr.FontImgSet
    Property CustomPal As Color()

    ''' <summary>
    ''' Untyped ArrayList, so the contract does not enforce the element type; CreateANewScreen
    ''' returns the same type, so its result can be assigned here.
    ''' </summary>
    Property oScreen As ArrayList
    ''' <summary>
    ''' Typed only as Object, so callers must cast it to the image type they expect.
    ''' </summary>
    ReadOnly Property OutImage As Object

    ReadOnly Property UndoCount As Integer
    ReadOnly Property RedoCount As Integer
#End Region

#Region "Methods"
    Sub SuspendControlLayout()
    Sub RedrawImage()
    Sub ResumeControlLayout()

    Sub Undo()
    Sub ReDo()

    'Screen Transforming Operations
#Region "Resize"
    ''' <summary>
    ''' Both flags default to False when a caller omits them.
    ''' </summary>
    Sub ResizeAnsi(w As Integer, h As Integer, Optional bReDraw As Boolean = False, Optional bAdjustDefDisplaySize As Boolean = False)
#End Region

#Region "Column/Line Operations"
    Sub BackSpaceDelete(bIsBS As Boolean)

    Sub InsertColumn()
    Sub DeleteColumn()

    Sub InsertLine()
    Sub DeleteLine()
#End Region

#Region "Screen Deletions"
    Sub ClearScreen()
    Sub ClearLine(iLine As Integer)
    Sub ClearLineToCursor(iLine As Integer, ipos As Integer)
    Sub ClearLineFromCursor(iLine As Integer, iPos As Integer)
#End Region

#Region "Text Input"
    Sub InsertText(t As String)
    Sub CharAtCursorPosition(c As Byte, bAutoForward As Boolean)
#End Region

#Region "Area Transforming Operations"
    Sub RedrawCollection(scs As List(Of Point))
    Sub ColorReMap(map As List(Of ColorMapping))

    Sub FillArea(rc As Area)
    Sub ClearArea(rc As Area)

    Sub PasteArea(rc As Area)
    Sub CopyArea(rc As Area)
    Sub CutArea(rc As Area)
    ''' <summary>
    ''' bSmart defaults to False here and in FlipVArea.
    ''' </summary>
    Sub FlipHArea(rc As Area, Optional bSmart As Boolean = False)
    Sub FlipVArea(rc As Area, Optional bSmart As Boolean = False)
#End Region

#End Region

#Region "Canvas Manipulation Routines"
#Region "Initialisation"
    Function CreateANewScreen(w As Integer, h As Integer) As ArrayList
#End Region

#Region "Cursor Moving"
#Region "Scaled Cursor Movement"
    Sub PageUp()
    Sub PageDown()
#End Region

    Sub CursorBeginOfLine()
    Sub CursorEndOfLine()
    Sub CursorHome()
    Sub CursorEnd()

    ''' <summary>
    ''' num defaults to 1, so a bare call asks for a single step; DecrementCursorPosition and
    ''' IncrementCursorPosition do the same with pos.
    ''' </summary>
    Sub CursorLineUp(Optional num As Integer = 1)
    Sub CursorLineDown(Optional num As Integer = 1)

    Sub DecrementCursorPosition(Optional pos As Integer = 1)
    Sub IncrementCursorPosition(Optional pos As Integer = 1)
#End Region

    Sub BreakNewLine()

    ''' <summary>
    ''' scr is passed ByRef, so an implementation may replace the caller's variable with a different
    ''' canvas instance.
    ''' </summary>
    Sub ConverttoAnsiCanvas(ans As FileTypeANS, ByRef scr As ICanvas)

    ''' <summary>
    ''' ColumnsUsed returns Integer while LinesUsed returns Long; in both, bForceUpdate defaults to
    ''' False.
    ''' </summary>
    Function ColumnsUsed(Optional bForceUpdate As Boolean = False) As Integer
    Function LinesUsed(Optional bForceUpdate As Boolean = False) As Long
#End Region

#Region "Export To Datafiles"
    Function toPCB() As Byte()
    Function toASC() As Byte()
    Function toHTML() As Byte()
    ''' <summary>
    ''' bUni16 defaults to True when omitted.
    ''' </summary>
    Function toUni(Optional bUni16 As Boolean = True) As Byte()
    ''' <summary>
    ''' opt defaults to eANSIOption.None; Home and Clear are the only other values.
    ''' </summary>
    Function toANS(Optional opt As eANSIOption = eANSIOption.None) As Byte()
    Function toAVT() As Byte()
    Function toBIN() As Byte()
    Function toWC2() As Byte()
    Function toWC3() As Byte()
#End Region

#Region "Events"
    Event ImageUpdated(Sender As Object, e As EventArgs)
    Event CursorUpdated(sender As Object, cpos As Point)

    Event UnsavedChangesChanged(Sender As Object, hasChanges As Boolean)
    ''' <summary>
    ''' Carries both the previous and the new position, so handlers need not track the old one
    ''' themselves.
    ''' </summary>
    Event MousePositionChanged(sender As Object, oldpos As Point, pos As Point)

    ''' <summary>
    ''' Beyond the file name, it passes a free-text message and an integer status for extra save
    ''' details.
    ''' </summary>
    Event Saved(Sender As Object, filename As String, ExtraMsg As String, ExtraStatus As Integer)
    Event Loaded(Sender As Object, Filename As String)
    Event AnsiResolutionChanged(Sender As Object, e As EventArgs)
#End Region

End Interface
