''' <summary>
''' The editor's canvas, as the window, the file formats and the tools see it. Page implements it.
''' </summary>
Public Interface ICanvas

    ''' <summary>
    ''' Nested in the interface, so code names it as ICanvas.eDirection; no member of ICanvas takes
    ''' or returns it.
    ''' </summary>
    Enum eDirection
        Up
        Down
    End Enum

    Event AnsiResolutionChanged(sender As Object, e As EventArgs)
    ''' <summary>
    ''' CursorUpdated hands over only the new cursor position, whereas MousePositionChanged passes
    ''' both the previous and the current point.
    ''' </summary>
    Event CursorUpdated(sender As Object, pos As Point)
    Event ImageUpdated(sender As Object, e As EventArgs)
    Event Loaded(sender As Object, sFile As String)
    Event MousePositionChanged(sender As Object, oldp As Point, p As Point)
    ''' <summary>
    ''' Saved carries a file name, a message and an integer result. UndoRedoCountsChanged delivers
    ''' both counts in one call, the same pair UndoCount and RedoCount expose.
    ''' </summary>
    Event Saved(sender As Object, sFile As String, sMessage As String, iResult As Integer)
    Event UnsavedChangesChanged(sender As Object, hasChanges As Boolean)
    Event UndoRedoCountsChanged(sender As Object, undocount As Integer, redocount As Integer)
    Property BlinkStatus As eBlinkStatus
    ReadOnly Property isAnimation As Boolean
    ReadOnly Property isASCII As Boolean
    ReadOnly Property FntChrBuffer As FontCharBuffer
    ReadOnly Property Scr As IScreenCharPage
    Property [ReadOnly] As Boolean
    Property ShowBaseLine As Boolean
    Property BaseLine As Integer
    Property ShowGrid As Boolean
    Property ShowHardSpaces As Boolean
    Property ASCIIMode As Boolean
    ''' <summary>
    ''' These size members are typed IMySize, so callers get Width/Height along with X/Y and Area.
    ''' The Size property further down is a plain System.Drawing.Size.
    ''' </summary>
    Property MinCanvasSize As IMySize
    Property FontSize As IMySize
    Property PageSizeAbs As IMySize
    Property PageSize As IMySize
    Property AutoScrollOff As Point
    Property AutoScrollPos As Point
    Property CursorLocation As Point
    Property AnsiHeight As Integer
    Property AnsiSize As Point
    Property AnsiWidth As Integer
    Property isActiveCanvas As Boolean
    Property trapUndo As Boolean
    Property bHasCustomFnt As Boolean
    Property bHasCustomPal As Boolean
    Property BlinkCount As Long
    Property CustomFont As ISystemFont
    Property CustomPal As Color()
    Property FileName As String
    Property NeverSaved As Boolean
    Property oSauce As ISauceMeta
    ReadOnly Property OutImage As Object
    Property PauseTimer As Boolean
    Property UndoStack As UndoCollection
    Property RedoStack As UndoCollection
    ReadOnly Property RedoCount As Integer
    ReadOnly Property UndoCount As Integer
    Property UnsavedChanges As Boolean
    Property isLoading As Boolean
    Property LoadingImage As Bitmap
    Sub Init()
    Sub Reset(c As IScreenCharPage)
    Sub LoadFromFile(sFile As String)
    ''' <summary>
    ''' typ defaults to eFileTypes.UNKNOWN. Open instead takes its source as Object plus a required
    ''' type, and reports the outcome as a Boolean.
    ''' </summary>
    Sub LoadFromBytes(bte() As Byte, FileName As String, Optional typ As eFileTypes = eFileTypes.UNKNOWN)
    Property oAnsi As FileTypeANS
    Function [Open](Obj As Object, Typ As eFileTypes) As Boolean
    ''' <summary>
    ''' Returns a String array rather than a flag; iOver defaults to 0 and ForceOver to True.
    ''' </summary>
    Function SaveToFile(sFile As String, Optional iOver As Integer = 0, Optional ForceOver As Boolean = True) As String()
    ''' <summary>
    ''' CreateANewScreen hands back Object, so callers must cast it. CreateALine returns an untyped
    ''' ArrayList, with newwidth defaulting to -1 when not given.
    ''' </summary>
    Function CreateANewScreen(w As Integer, h As Integer) As Object
    Function CreateALine(Optional newwidth As Integer = -1) As ArrayList
    ''' <summary>
    ''' Takes the concrete MySize, not IMySize; when left out it is Nothing.
    ''' </summary>
    Sub ResizePage(Optional newsize As MySize = Nothing)
    Sub RedrawCollection(lstUpdate As List(Of Point), cursorloc As Point)
    Sub ConverttoAnsiCanvas(ans As FileTypeANS, ByRef scr As ICanvas)
    Sub RedrawImage()
    Sub ResizeAnsi(w As Integer, h As Integer, Optional bReDraw As Boolean = False, Optional bAdjustDefDisplaySize As Boolean = False)
    Sub ResumeControlLayout()
    Sub SuspendControlLayout()
    Sub UpdateScrollBars(pos As Point)
    Function CursorInVisibleArea() As Boolean
    Function ColorsUsed() As Byte(,)
    ''' <summary>
    ''' LinesUsed returns Long while ColumnsUsed returns Integer; both take bForceUpdate, which is
    ''' False when omitted.
    ''' </summary>
    Function LinesUsed(Optional bForceUpdate As Boolean = False) As Long
    Function ColumnsUsed(Optional bForceUpdate As Boolean = False) As Integer
    ''' <summary>
    ''' Both cursor-step methods default to one position; CursorLineDown and CursorLineUp likewise
    ''' default num to 1.
    ''' </summary>
    Sub IncrementCursorPosition(Optional ByVal pos As Integer = 1)
    Sub DecrementCursorPosition(Optional ByVal pos As Integer = 1)
    Sub CursorBeginOfLine()
    Sub CursorEnd()
    Sub CursorEndOfLine()
    Sub CursorHome()
    Sub CursorLineDown(Optional num As Integer = 1)
    Sub CursorLineUp(Optional num As Integer = 1)
    Sub PageDown()
    Sub PageUp()
    Sub Undo()
    Sub Redo()
    Sub BackSpaceDelete(ByVal bIsBS As Boolean)
    Sub BreakNewLine()
    Sub CharAtCursorPosition(ByVal C As Byte, bAutoForward As Boolean)
    Sub InsertColumn()
    Sub InsertLine()
    Sub DeleteColumn()
    Sub DeleteLine()
    Sub ClearLine(ByVal iLine As Integer)
    Sub ClearLineFromCursor(ByVal iLine As Integer, ByVal iPos As Integer)
    Sub ClearLineToCursor(ByVal iLine As Integer, ByVal ipos As Integer)
    Sub ClearScreen()
    Sub ColorReMap(map As List(Of IColorMapping))
    Sub PasteArea(Optional rc As IArea = Nothing)
    Sub InsertText(t As String)
    Sub DrawChar(g As Graphics, pos As Point, c As Byte, fc As Byte, bc As Byte)
    ''' <summary>
    ''' Two overloads. This one takes Fonts.ATEFont.CHAR_SMUSH arrays, each with an offset and a
    ''' length; the next takes whole Fonts.SmushPoint arrays with no offsets. Both take lspc and
    ''' return an Integer.
    ''' </summary>
    Function CalcXSmush(ByVal phSmush() As Fonts.ATEFont.CHAR_SMUSH, ByVal phOffset As Integer, ByVal phLen As Integer, ByVal chSmush() As Fonts.ATEFont.CHAR_SMUSH, ByVal chOffset As Integer, ByVal chLen As Integer, ByVal lspc As Integer) As Integer
    Function CalcXSmush(ByVal phSmush() As Fonts.SmushPoint, ByVal chSmush() As Fonts.SmushPoint, ByVal lspc As Integer) As Integer
    ''' <summary>
    ''' fc and bc are Short here, unlike DrawChar's Byte colours. In aColorNames order the defaults
    ''' 7 and 0 are Light Gray on Black, and padding defaults to 3.
    ''' </summary>
    Function StringToImage(sText As String, Optional fc As Short = 7, Optional bc As Short = 0, Optional padding As Byte = 3) As Bitmap
    ''' <summary>
    ''' Each export function returns a Byte array. Only toANS takes an option (default
    ''' eANSIOption.None), and only toUni takes a flag, bUni16, which is True when omitted.
    ''' </summary>
    Function toANS(Optional ByVal opt As eANSIOption = eANSIOption.None) As Byte()
    Function toASC() As Byte()
    Function toAVT() As Byte()
    Function toBIN() As Byte()
    Function toHTML() As Byte()
    Function toPCB() As Byte()
    Function toUni(Optional ByVal bUni16 As Boolean = True) As Byte()
    Function toWC2() As Byte()
    Function toWC3() As Byte()
    Function toADF() As Byte()
    Function toIDF() As Byte()
    Function toTND() As Byte()
    Function toXB() As Byte()
    ''' <summary>
    ''' From here on, these members carry the signatures of the Windows Forms Control members of the
    ''' same names, as do the KeyDown, DragDrop and DragEnter events at the end.
    ''' </summary>
    Sub Invalidate()
    Sub Focus()
    Sub PerformLayout()
    ReadOnly Property Focused As Boolean
    Property Top As Integer
    Property Left As Integer
    Property Size As Size
    Property Location As Point
    Property AutoScroll As Boolean
    Property AutoSize As Boolean
    Property BackColor As Color
    Property Name As String
    Property Dock As DockStyle
    Property AllowDrop As Boolean
    Property Enabled As Boolean
    Property Visible As Boolean
    Property Cursor As Cursor
    Property CtrlType As eControlType
    Function PointToScreen(p As Point) As Point
    Sub DrawCharFromFont(fnt As Object, c As Byte)
    Event KeyDown(sender As Object, e As KeyEventArgs)
    Event DragDrop(sender As Object, e As DragEventArgs)
    Event DragEnter(sender As Object, e As DragEventArgs)

End Interface
