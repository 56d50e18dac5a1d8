' Contract for a whole page of screen cells, built from IScreenCharLine rows and carrying default
' character and colours plus hard-space and end-marker codes. The editing operations from
' ClearPage to ResetToStandardColors each take an optional cl object, matching the cl property
' kept on IUndoObject, and the page holds undo and redo stacks with counts and a trapUndo switch.
' Events announce size changes, cursor moves, redraw needs, unsaved-change state and undo/redo
' counts. Every export format has three overloads: defaults, a custom space byte, or explicit
' hard-space, end and space bytes.
Imports System.Drawing

Public Interface IScreenCharPage
    Inherits System.Runtime.Serialization.ISerializable

    ''' <summary>
    ''' The handler delegates are nested in the interface, so outside code names them as
    ''' IScreenCharPage.PageSizeChangedEventHandler and so on.
    ''' </summary>
    Delegate Sub PageSizeChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Delegate Sub UpdateCursorLocationEventHandler(ByVal Sender As Object, ByVal newpos As Point)
    Delegate Sub RefreshRedrawRequiredEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    Delegate Sub UnsavedChangesChangedEventHandler(ByVal Sender As Object, ByVal hasChanges As Boolean)
    ''' <summary>
    ''' Both counts arrive in one event, so a listener that shows undo and redo state needs only
    ''' this one.
    ''' </summary>
    Delegate Sub UndoRedoCountsChangedEventHandler(ByVal Sender As Object, ByVal UndoCount As Integer, ByVal RedoCount As Integer)

    Event PageSizeChanged As PageSizeChangedEventHandler
    Event UpdateCursorLocation As UpdateCursorLocationEventHandler
    Event RefreshRedrawRequired As RefreshRedrawRequiredEventHandler
    Event UnsavedChangesChanged As UnsavedChangesChangedEventHandler
    Event UndoRedoCountsChanged As UndoRedoCountsChangedEventHandler

    ''' <summary>
    ''' Cell lookups take the column x first, whereas the editing methods below take ypos before
    ''' xPos; swapping them addresses the wrong cell.
    ''' </summary>
    Property ScreenChar(ByVal x As Integer, ByVal y As Integer) As IScreenChar
    ReadOnly Property Count As Integer
    ''' <summary>
    ''' The same hard-space and end-marker roles appear as the hardspc and endchar arguments of the
    ''' three-argument export overloads.
    ''' </summary>
    Property HardSpace As Byte
    Property EndMarker As Byte
    Property DefaultChar As Byte
    Property DefaultForeColor As Byte
    Property DefaultBackColor As Byte

    Property UndoStack As IUndoCollection
    Property RedoStack As IUndoCollection
    ReadOnly Property RedoCount As Integer
    ReadOnly Property UndoCount As Integer
    Property trapUndo As Boolean

    Property NeverSaved As Boolean
    Property UnsavedChanges As Boolean

    ReadOnly Property Width As Integer
    ReadOnly Property Height As Integer
    Property Size As IMySize
    ''' <summary>
    ''' Two default properties are told apart by argument count: page(i) yields an Object, page(x,
    ''' y) an IScreenChar.
    ''' </summary>
    Default Property Item(ByVal index As Integer) As Object
    Default Property Item(ByVal x As Integer, ByVal y As Integer) As IScreenChar
    ReadOnly Property SyncMe As Object

    Sub PageSaved()
    Function ColorsUsed() As Byte(,)

    ''' <summary>
    ''' LinesUsed returns Long while ColumnsUsed returns Integer; both take bForceUpdate, which
    ''' defaults to False.
    ''' </summary>
    Function LinesUsed(Optional ByVal bForceUpdate As Boolean = False) As Long
    Function ColumnsUsed(Optional ByVal bForceUpdate As Boolean = False) As Integer

    Sub RequestCursorLocationUpdate(ByVal cl As Point)

    Sub Reset(ByVal o As IScreenCharPage, Optional ByVal minsize As IMySize = Nothing)
    Sub Undo()
    Sub Redo()
    Sub Refresh()
    Sub ClearPage(ByVal c As Byte, ByVal fc As Byte, ByVal bc As Byte, Optional ByVal cl As Object = Nothing)
    Sub ResetPage(Optional ByVal cl As Object = Nothing)
    Sub BackSpaceDelete(ByVal ypos As Integer, ByVal xPos As Integer, ByVal bIsBS As Boolean, Optional ByVal cl As Object = Nothing)
    Sub CharAtCursorPosition(ByVal ypos As Integer, ByVal xPos As Integer, ByVal C As Byte, ByVal fc As Byte, ByVal bc As Byte, ByVal blink As Boolean, Optional ByVal bInsertOn As Boolean = False, Optional ByVal cl As Object = Nothing)
    Sub BreakNewLine(ByVal ypos As Integer, Optional ByVal cl As Object = Nothing)
    Sub InsertColumn(ByVal xpos As Integer, Optional ByVal cl As Object = Nothing)
    Sub InsertLine(ByVal ypos As Integer, Optional ByVal cl As Object = Nothing)
    Sub DeleteColumn(ByVal xpos As Integer, Optional ByVal cl As Object = Nothing)

    Sub RedrawCollection(ByVal lst As List(Of Point), Optional ByVal cl As Object = Nothing)
    Sub DeleteLine(ByVal ypos As Integer, Optional ByVal cl As Object = Nothing)
    Sub ClearLine(ByVal ypos As Integer, Optional ByVal cl As Object = Nothing)
    Sub ClearLineFromCursor(ByVal ypos As Integer, ByVal xPos As Integer, Optional ByVal cl As Object = Nothing)
    Sub ClearLineToCursor(ByVal ypos As Integer, ByVal xPos As Integer, Optional ByVal cl As Object = Nothing)
    ''' <summary>
    ''' The map is a list of IColorMapping, the same type IUndoObject keeps in its map property.
    ''' </summary>
    Sub ColorReMap(ByVal map As List(Of IColorMapping), Optional ByVal cl As Object = Nothing)
    Sub ResetToStandardColors(Optional ByVal cl As Object = Nothing)

    Sub RemoveAt(ByVal index As Integer)
    Function Add(ByVal value As IScreenCharLine) As Integer
    Function CreateALine(Optional ByVal newwidth As Integer = -1) As IScreenCharLine
    Sub Dispose()
    Sub Clear()
    Function toAvt() As Byte()
    Function toAvt(ByVal spcchar As Byte) As Byte()
    Function toAvt(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte) As Byte()
    Function toBin() As Byte()
    Function toBin(ByVal spcchar As Byte) As Byte()
    Function toBin(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte) As Byte()
    Function toPCB() As Byte()
    Function toPCB(ByVal spcchar As Byte) As Byte()
    Function toPCB(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte) As Byte()
    Function toWC2() As Byte()
    Function toWC2(ByVal spcchar As Byte) As Byte()
    Function toWC2(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte) As Byte()
    Function toWC3() As Byte()
    Function toWC3(ByVal spcchar As Byte) As Byte()
    Function toWC3(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte) As Byte()
    Function toHTML() As Byte()
    Function toHTML(ByVal spcchar As Byte) As Byte()
    Function toHTML(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte) As Byte()
    Function toASC() As Byte()
    Function toASC(ByVal spcchar As Byte) As Byte()
    Function toASC(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte) As Byte()
    ''' <summary>
    ''' opt takes eANSIOption None, Home or Clear and defaults to None in all three overloads.
    ''' </summary>
    Function toANS(Optional ByVal opt As eANSIOption = eANSIOption.None) As Byte()
    Function toANS(ByVal spcchar As Byte, Optional ByVal opt As eANSIOption = eANSIOption.None) As Byte()
    Function toANS(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte, Optional ByVal opt As eANSIOption = eANSIOption.None) As Byte()
    ''' <summary>
    ''' bUni16 defaults to True in all three toUni overloads.
    ''' </summary>
    Function toUni(Optional ByVal bUni16 As Boolean = True) As Byte()
    Function toUni(ByVal spcchar As Byte, Optional ByVal bUni16 As Boolean = True) As Byte()
    Function toUni(ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte, Optional ByVal bUni16 As Boolean = True) As Byte()
End Interface
