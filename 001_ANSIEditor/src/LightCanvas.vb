' Implements the editor's canvas interface as a lightweight scrollable control that holds one page
' of character cells and draws single cells from font glyphs. The constructor takes the current
' font and palette from the font manager and builds the page through ResizePage. DrawChar then
' renders a cell from a cached bitmap for its character and colour combination, building and
' caching one on first use. The cache is the font manager's shared buffer unless the canvas has a
' custom font or palette, in which case a private buffer is used. Most other interface members
' hold plain values, return fixed results or do nothing.
Imports System.IO
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Imaging
Imports ANSI_Editor.Fonts

Public Class LightCanvas
    Inherits ScrollableControl
    Implements ISupportInitialize
    Implements ICanvas

    ''' <summary>
    ''' The page of cells behind this canvas. ResizePage creates, resizes or disposes it under a
    ''' lock on the canvas, and leaves it Nothing after a zero-area resize.
    ''' </summary>
    Private WithEvents _SCR As IScreenCharPage
    ''' <summary>
    ''' Private glyph cache. FntChrBuffer returns it only when _hasCustomFont or _hasCustomPalette
    ''' is set, and InitFontCharBuffer disposes and replaces it.
    ''' </summary>
    Private _FntChrBuffer As FontCharBuffer

    ''' <summary>
    ''' Pixel size of one cell, taken from the font's glyph width and height. DrawChar multiplies
    ''' cell coordinates by it to place a cell on the target surface.
    ''' </summary>
    Private _FontSize As IMySize

    ''' <summary>
    ''' Page size in cells, width by height. The Ansi* setters replace it without touching the
    ''' screen page, while the PageSize setter also calls ResizePage.
    ''' </summary>
    Private _PageSize As IMySize

    ''' <summary>
    ''' Palette used to clear a cell's background. DrawChar looks it up by background index.
    ''' </summary>
    Private _Palette As ColorPalette
    Private _hasCustomPalette As Boolean
    ''' <summary>
    ''' Font that supplies glyph images and glyph bounds, and whose hard-space code DrawChar checks.
    ''' </summary>
    Private _Font As FntMgr.SystemFont

    ''' <summary>
    ''' Together with _hasCustomPalette, decides whether glyphs are cached privately or in the
    ''' manager's shared buffer.
    ''' </summary>
    Private _hasCustomFont As Boolean

    ''' <summary>
    ''' One cell-sized rectangle at the origin. DrawChar uses it as the destination when composing a
    ''' cached cell bitmap, and as the source when copying that bitmap onto the target.
    ''' </summary>
    Private mCharRec As Rectangle

    Private mLineRec As Rectangle

    Private _ColumnsUsed As Integer
    Private _LinesUsed As Integer


    ''' <summary>
    ''' Backing store for oSauce. It is kept as the concrete SauceMeta type.
    ''' </summary>
    Private _oSauce As SauceMeta

    Private _FileName As String

    ''' <summary>
    ''' A page of w x h cells in the editor's current code-page font and palette.
    ''' </summary>
    Public Sub New(w As Integer, h As Integer)
        ' Font and palette are taken from the font manager here, at construction.
        _Font = Fonts.FntMgr.CurrFont
        _Palette = Fonts.FntMgr.Palette
        ' With an 8 by 16 font each cell is 8x16 pixels, so an 80 by 25 page spans 640 by 400
        ' pixels.
        _FontSize = New MySize(_Font.Width, _Font.Height)
        mCharRec = New Rectangle(0, 0, _Font.Width, _Font.Height)
        _PageSize = New MySize(w, h)
        ' Called with no argument, so the screen page is built from the _PageSize set on the line
        ' above.
        ResizePage()
    End Sub


    Public Sub DrawChar(g As Graphics, pos As Point, c As Byte, fc As Byte, bc As Byte) Implements ICanvas.DrawChar
        ' Target rectangle in pixels for the cell. With 8x16 cells, pos (10, 2) maps to x 80, y
        ' 32, width 8, height 16.
        Dim rcc As New Rectangle(pos.X * _FontSize.Width, pos.Y * _FontSize.Height, _FontSize.Width, _FontSize.Height)
        ' While hard spaces are shown, a cell holding the font's hard-space code is painted as a
        ' grey wave hatch over transparency, in place of its glyph and colours.
        If _ShowHardSpaces And c = _Font.Font.HardSpace Then
            Using hatch As New System.Drawing.Drawing2D.HatchBrush(Drawing2D.HatchStyle.Wave, Color.FromArgb(192, 128, 128, 128), Color.Transparent)
                g.FillRectangle(hatch, rcc)
                hatch.Dispose()
            End Using
        Else

            ' Cache key combining character code, foreground index and background index, so each
            ' combination needs rendering only once per buffer.
            Dim cid As Long = FontCharBuffer.CalcPosition(c, fc, bc)
            ' Read through the FntChrBuffer property, so this is the shared or the private cache
            ' depending on the custom font and palette flags.
            Dim bm As Bitmap = FntChrBuffer.BufferedChar(cid)
            Dim bNew As Boolean = False
            ' Cache miss: compose the cell bitmap from palette and glyph, then store a copy of it.
            If bm Is Nothing Then
                bNew = True
                Dim gs As Graphics
                ' A new 32-bit ARGB bitmap starts fully transparent, which is what remains
                ' wherever nothing is drawn over it.
                bm = New Bitmap(rcc.Size.Width, rcc.Size.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)
                gs = Graphics.FromImage(bm)
                ' Smoothing and pixel offset are turned off so that glyph pixels are copied one to
                ' one, with no blurring at cell edges.
                gs.CompositingMode = Drawing2D.CompositingMode.SourceOver
                gs.SmoothingMode = Drawing2D.SmoothingMode.None
                gs.PixelOffsetMode = Drawing2D.PixelOffsetMode.None
                gs.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
                ' A background index beyond the palette skips the clear, so such a cell keeps a
                ' transparent background under its glyph.
                If bc < _Palette.Entries.Count Then
                    gs.Clear(_Palette.Entries(bc))
                End If
                ' Copies glyph c, cut out by its source rectangle from the image the font returns
                ' for foreground index fc, into the cell-sized rectangle.
                gs.DrawImage(_Font.Item(fc), mCharRec, _Font.Bounds(c), GraphicsUnit.Pixel)
                gs.Dispose()
                ' The cache receives a clone, so the local bitmap can be drawn and then disposed
                ' below without affecting the cached copy.
                FntChrBuffer.BufferedChar(cid) = CType(bm.Clone, Bitmap)
            End If
            ' Copies the whole cell bitmap into the cell rectangle at its pixel size, with no
            ' scaling.
            g.DrawImage(bm, rcc, mCharRec, GraphicsUnit.Pixel)
            ' Only a freshly built bitmap is disposed here. A bitmap fetched from the cache stays
            ' owned by the buffer and must remain alive for later draws.
            If bNew Then
                bm.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resizes the screen page to newsize, or to _PageSize when no size is given. The argument
    ''' reaches only the screen page, and _PageSize itself is not changed by this method.
    ''' </summary>
    Public Sub ResizePage(Optional newsize As MySize = Nothing) Implements ICanvas.ResizePage
        If newsize Is Nothing Then
            newsize = CType(_PageSize, MySize)
        End If
        ' A zero area, for example 0 by 25, releases the screen page and sets _SCR to Nothing.
        ' ColumnsUsed and LinesUsed then have no page to query.
        If newsize.Area = 0 Then
            ' Page replacement and disposal run under a lock on the canvas, so they are serialised
            ' with any other code that locks the same object.
            SyncLock Me
                Dim scr As IScreenCharPage = _SCR
                If _SCR IsNot Nothing Then
                    _SCR.Dispose()
                End If
                _SCR = Nothing
            End SyncLock
        Else
            Dim dSize As New MySize
            Dim ottp As Integer = 0
            SyncLock Me
                ' An existing page is resized in place through its Size property. A new
                ' ScreenCharPage is created only when no page exists yet.
                If _SCR IsNot Nothing Then
                    _SCR.Size = CType(newsize, IMySize)
                Else
                    _SCR = New ScreenCharPage(newsize.Width, newsize.Height)
                End If
            End SyncLock
        End If
    End Sub

    <Browsable(False), [ReadOnly](True), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property FntChrBuffer As FontCharBuffer Implements ICanvas.FntChrBuffer
        Get
            ' Either custom flag selects the private buffer. Otherwise glyphs for this canvas
            ' would be cached and shared alongside those built from the manager's font and
            ' palette.
            If _hasCustomFont Or _hasCustomPalette Then
                Return _FntChrBuffer
            End If
            Return FntMgr.FntChrBuffer
        End Get
    End Property

    Private Sub InitFontCharBuffer()
        If _FntChrBuffer IsNot Nothing Then
            _FntChrBuffer.Dispose()
        End If
        ' The buffer is sized by the glyph count of the custom font, or of the manager's current
        ' font, and by the palette length, which is passed for both of the last two dimensions.
        _FntChrBuffer = New FontCharBuffer(CShort(If(_hasCustomFont, _Font.Count, FntMgr.CurrFont.Count)), CShort(If(_hasCustomPalette, _Palette.Entries.Length, FntMgr.Colors.Length)), CShort(If(_hasCustomPalette, _Palette.Entries.Length, FntMgr.Colors.Length)))
    End Sub

    Public Shadows Property AllowDrop As Boolean Implements ICanvas.AllowDrop
    Public Shadows Property AnsiHeight As Integer Implements ICanvas.AnsiHeight
        Get
            Return PageSize.Height
        End Get
        Set
            ' A new MySize is created only when the height actually changes. The width is kept,
            ' and the screen page is not resized here.
            If Not Value.Equals(PageSize.Height) Then
                _PageSize = New MySize(PageSize.Width, Value)
            End If
        End Set
    End Property

    Public Event AnsiResolutionChanged(sender As Object, e As EventArgs) Implements ICanvas.AnsiResolutionChanged
    ''' <summary>
    ''' Maps page size to a point with X as the width in cells and Y as the height.
    ''' </summary>
    Public Shadows Property AnsiSize As Point Implements ICanvas.AnsiSize
        Get
            Return New Point(PageSize.Width, PageSize.Height)
        End Get
        Set
            ' Replaces the page size from the point without calling ResizePage.
            _PageSize = New MySize(value)
        End Set
    End Property

    Public Shadows Property AnsiWidth As Integer Implements ICanvas.AnsiWidth
        Get
            Return PageSize.Width
        End Get
        Set
            ' A new MySize is created only when the width changes. The height is kept, and the
            ' screen page is not resized here.
            If Not Value.Equals(PageSize.Width) Then
                _PageSize = New MySize(Value, PageSize.Height)
            End If
        End Set
    End Property


    Public Shadows Property ASCIIMode As Boolean Implements ICanvas.ASCIIMode

    Public Shadows Property AutoScroll As Boolean Implements ICanvas.AutoScroll

    Public Shadows Property AutoScrollOff As Point Implements ICanvas.AutoScrollOff

    Public Shadows Property AutoScrollPos As Point Implements ICanvas.AutoScrollPos

    Public Shadows Property AutoSize As Boolean Implements ICanvas.AutoSize


    Public Shadows Property BackColor As Color Implements ICanvas.BackColor

    Public Sub BackSpaceDelete(bIsBS As Boolean) Implements ICanvas.BackSpaceDelete

    End Sub


    Public Property BaseLine As Integer Implements ICanvas.BaseLine

    Public Property bHasCustomFnt As Boolean Implements ICanvas.bHasCustomFnt

    Public Property bHasCustomPal As Boolean Implements ICanvas.bHasCustomPal

    Public Property BlinkCount As Long Implements ICanvas.BlinkCount

    Public Sub BreakNewLine() Implements ICanvas.BreakNewLine

    End Sub


    Public Sub CharAtCursorPosition(C As Byte, bAutoForward As Boolean) Implements ICanvas.CharAtCursorPosition

    End Sub

    Public Sub ClearLine(iLine As Integer) Implements ICanvas.ClearLine

    End Sub

    Public Sub ClearLineFromCursor(iLine As Integer, iPos As Integer) Implements ICanvas.ClearLineFromCursor
    End Sub

    Public Sub ClearLineToCursor(iLine As Integer, ipos As Integer) Implements ICanvas.ClearLineToCursor

    End Sub

    Public Sub ClearScreen() Implements ICanvas.ClearScreen

    End Sub


    Public Sub ColorReMap(map As List(Of IColorMapping)) Implements ICanvas.ColorReMap


    End Sub


    ''' <summary>
    ''' Passes bForceUpdate straight to the screen page, which computes the count.
    ''' </summary>
    Public Function ColumnsUsed(Optional bForceUpdate As Boolean = False) As Integer Implements ICanvas.ColumnsUsed
        Return _SCR.ColumnsUsed(bForceUpdate)
    End Function


    ''' <summary>
    ''' Builds a separate page of w by h cells without attaching it. _SCR on this canvas is left
    ''' unchanged.
    ''' </summary>
    Public Function CreateANewScreen(w As Integer, h As Integer) As Object Implements ICanvas.CreateANewScreen
        Return New ScreenCharPage(w, h)
    End Function


    Public Property CtrlType As eControlType Implements ICanvas.CtrlType


    Public Shadows Property Cursor As Cursor Implements ICanvas.Cursor

    Public Sub CursorBeginOfLine() Implements ICanvas.CursorBeginOfLine

    End Sub


    Public Sub CursorEnd() Implements ICanvas.CursorEnd

    End Sub

    Public Sub CursorEndOfLine() Implements ICanvas.CursorEndOfLine

    End Sub


    Public Sub CursorHome() Implements ICanvas.CursorHome

    End Sub


    Public Sub CursorLineDown(Optional num As Integer = 1) Implements ICanvas.CursorLineDown

    End Sub

    Public Sub CursorLineUp(Optional num As Integer = 1) Implements ICanvas.CursorLineUp

    End Sub


    Public Property CursorLocation As Point Implements ICanvas.CursorLocation
    Public Event CursorUpdated(sender As Object, pos As Point) Implements ICanvas.CursorUpdated

    Public Property CustomFont As ISystemFont Implements ICanvas.CustomFont

    Public Property CustomPal As Color() Implements ICanvas.CustomPal

    Public Sub DecrementCursorPosition(Optional pos As Integer = 1) Implements ICanvas.DecrementCursorPosition

    End Sub


    Public Sub DeleteColumn() Implements ICanvas.DeleteColumn

    End Sub


    Public Sub DeleteLine() Implements ICanvas.DeleteLine

    End Sub


    Public Shadows Property Dock As DockStyle Implements ICanvas.Dock
    Public Shadows Event DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Implements ICanvas.DragDrop
    Public Shadows Event DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Implements ICanvas.DragEnter
    Public Sub DrawCharFromFont(fnt As Object, c As Byte) Implements ICanvas.DrawCharFromFont

    End Sub


    Public Shadows Property Enabled As Boolean Implements ICanvas.Enabled

    Public Sub evt_FrameCreated(Sender As Object, Frame As Bitmap)

    End Sub

    ''' <summary>
    ''' A plain pass-through to _FileName, with no validation or side effects.
    ''' </summary>
    Public Shadows Property FileName As String Implements ICanvas.FileName
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value
        End Set
    End Property

    Public Shadows Sub Focus() Implements ICanvas.Focus

    End Sub


    ''' <summary>
    ''' Always reports no focus, whatever the control's real state.
    ''' </summary>
    Public Shadows ReadOnly Property Focused As Boolean Implements ICanvas.Focused
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Setting this replaces the cell pixel size used by DrawChar's placement, but mCharRec keeps
    ''' the size taken from the font at construction.
    ''' </summary>
    Public Property FontSize As IMySize Implements ICanvas.FontSize
        Get
            Return _FontSize
        End Get
        Set(value As IMySize)
            _FontSize = value
        End Set
    End Property


    Public Function GetVisibleRC() As Rectangle

    End Function

    Public Function GetVisibleRCAbs() As Rectangle

    End Function

    Public Event ImageUpdated(sender As Object, e As EventArgs) Implements ICanvas.ImageUpdated

    Public Sub IncrementCursorPosition(Optional pos As Integer = 1) Implements ICanvas.IncrementCursorPosition

    End Sub

    Public Sub Init() Implements ICanvas.Init

    End Sub


    Public Sub InsertColumn() Implements ICanvas.InsertColumn

    End Sub


    Public Sub InsertLine() Implements ICanvas.InsertLine

    End Sub


    Public Sub InsertText(t As String) Implements ICanvas.InsertText

    End Sub


    Public Shadows Sub Invalidate() Implements ICanvas.Invalidate

    End Sub


    Public Property isActiveCanvas As Boolean Implements ICanvas.isActiveCanvas

    Public Shadows Event KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Implements ICanvas.KeyDown

    Public Shadows Property Left As Integer Implements ICanvas.Left

    ''' <summary>
    ''' Like ColumnsUsed, this depends on the screen page and passes bForceUpdate through to it.
    ''' </summary>
    Public Function LinesUsed(Optional bForceUpdate As Boolean = False) As Long Implements ICanvas.LinesUsed
        Return _SCR.LinesUsed(bForceUpdate)
    End Function

    Public Sub LoadAteFont(fnt As Object)
    End Sub

    Public Event Loaded(sender As Object, sFile As String) Implements ICanvas.Loaded

    Public Sub LoadFromBytes(bte() As Byte, FileName As String, Optional typ As eFileTypes = eFileTypes.UNKNOWN) Implements ICanvas.LoadFromBytes

    End Sub


    Public Sub LoadFromFile(sFile As String) Implements ICanvas.LoadFromFile


    End Sub


    Public Shadows Property Location As Point Implements ICanvas.Location


    Public Shadows Property MinCanvasSize As IMySize Implements ICanvas.MinCanvasSize

    Public Event MousePositionChanged As ICanvas.MousePositionChangedEventHandler Implements ICanvas.MousePositionChanged

    Public Shadows Property Name As String Implements ICanvas.Name

    Public Property NeverSaved As Boolean Implements ICanvas.NeverSaved

    ''' <summary>
    ''' The getter hands back the stored SauceMeta as the interface type.
    ''' </summary>
    Public Property oSauce As ISauceMeta Implements ICanvas.oSauce
        Get
            Return CType(_oSauce, ISauceMeta)
        End Get
        Set(value As ISauceMeta)
            ' The value is cast to SauceMeta, so assigning any other implementation of ISauceMeta
            ' raises an InvalidCastException.
            _oSauce = CType(value, SauceMeta)
        End Set
    End Property

    ''' <summary>
    ''' Always Nothing, since this canvas exposes no rendered output image.
    ''' </summary>
    Public ReadOnly Property OutImage As Object Implements ICanvas.OutImage
        Get
            Return Nothing
        End Get
    End Property

    Public Sub PageDown() Implements ICanvas.PageDown

    End Sub


    ''' <summary>
    ''' Setting the page size also resizes or recreates the screen page, and a zero-area value
    ''' disposes it.
    ''' </summary>
    Public Property PageSize As IMySize Implements ICanvas.PageSize
        Get
            Return _PageSize
        End Get
        Set(value As IMySize)
            _PageSize = value
            ResizePage()
        End Set
    End Property

    Public Shadows Property PageSizeAbs As IMySize Implements ICanvas.PageSizeAbs

    Public Sub PageUp() Implements ICanvas.PageUp

    End Sub


    Public Sub PasteArea(Optional rc As IArea = Nothing) Implements ICanvas.PasteArea

    End Sub


    Public Property PauseTimer As Boolean Implements ICanvas.PauseTimer

    Public Shadows Sub PerformLayout() Implements ICanvas.PerformLayout

    End Sub


    Public Shadows Function PointToScreen(p As Point) As Point Implements ICanvas.PointToScreen

    End Function

    Public Property [ReadOnly] As Boolean Implements ICanvas.ReadOnly

    Public Sub ReDo() Implements ICanvas.ReDo

    End Sub


    ''' <summary>
    ''' Always reports zero redo steps, matching UndoCount.
    ''' </summary>
    Public ReadOnly Property RedoCount As Integer Implements ICanvas.RedoCount
        Get
            Return 0
        End Get
    End Property


    Public Sub RedrawCollection(lstUpdate As List(Of Point), cursorloc As Point) Implements ICanvas.RedrawCollection

    End Sub


    Public Sub RedrawImage() Implements ICanvas.RedrawImage

    End Sub


    Public Sub Reset(c As IScreenCharPage) Implements ICanvas.Reset


    End Sub


    Public Sub ResizeAnsi(w As Integer, h As Integer, Optional bReDraw As Boolean = False, Optional bAdjustDefDisplaySize As Boolean = False) Implements ICanvas.ResizeAnsi


    End Sub

    Public Sub ResumeControlLayout() Implements ICanvas.ResumeControlLayout

    End Sub


    Public Event Saved(sender As Object, sFile As String, sMessage As String, iResult As Integer) Implements ICanvas.Saved
    ''' <summary>
    ''' Writes nothing and always returns three empty strings, whatever file or overwrite options
    ''' are passed.
    ''' </summary>
    Public Function SaveToFile(sFile As String, Optional iOver As Integer = 0, Optional ForceOver As Boolean = True) As String() Implements ICanvas.SaveToFile
        Return New String() {"", "", ""}
    End Function

    ''' <summary>
    ''' May be Nothing after a zero-area resize, so callers should check it before use.
    ''' </summary>
    Public ReadOnly Property Scr As IScreenCharPage Implements ICanvas.Scr
        Get
            Return _SCR
        End Get
    End Property


    Public Shadows Property ShowBaseLine As Boolean Implements ICanvas.ShowBaseLine

    Public Shadows Property ShowGrid As Boolean Implements ICanvas.ShowGrid

    Public Shadows Property ShowHardSpaces As Boolean Implements ICanvas.ShowHardSpaces

    Public Shadows Property Size As System.Drawing.Size Implements ICanvas.Size

    ''' <summary>
    ''' Always returns Nothing, whatever text, colours or padding are given.
    ''' </summary>
    Public Shadows Function StringToImage(sText As String, Optional fc As Short = 7, Optional bc As Short = Nothing, Optional padding As Byte = 3) As Bitmap Implements ICanvas.StringToImage
        Return Nothing
    End Function

    Public Sub SuspendControlLayout() Implements ICanvas.SuspendControlLayout

    End Sub

    Public Function toANS(Optional opt As eANSIOption = eANSIOption.None) As Byte() Implements ICanvas.toANS
        ' Returns an empty byte array regardless of the option, as every to* export on this canvas
        ' does.
        Return {}
    End Function

    Public Function toASC() As Byte() Implements ICanvas.toASC
        Return {}
    End Function

    Public Function toAVT() As Byte() Implements ICanvas.toAVT
        Return {}
    End Function

    Public Function toBIN() As Byte() Implements ICanvas.toBIN
        Return {}
    End Function

    Public Function toHTML() As Byte() Implements ICanvas.toHTML
        Return {}
    End Function

    Public Shadows Property Top As Integer Implements ICanvas.Top


    Public Function toPCB() As Byte() Implements ICanvas.toPCB
        Return {}
    End Function

    Public Function toUni(Optional bUni16 As Boolean = True) As Byte() Implements ICanvas.toUni
        Return {}
    End Function

    Public Function toWC2() As Byte() Implements ICanvas.toWC2
        Return {}
    End Function

    Public Function toWC3() As Byte() Implements ICanvas.toWC3
        Return {}
    End Function

    Public Sub Undo() Implements ICanvas.Undo

    End Sub


    ''' <summary>
    ''' Always reports zero undo steps.
    ''' </summary>
    Public ReadOnly Property UndoCount As Integer Implements ICanvas.UndoCount
        Get
            Return 0
        End Get
    End Property

    Public Event UndoRedoCountsChanged(ByVal sender As Object, undocount As Integer, redocount As Integer) Implements ICanvas.UndoRedoCountsChanged
    Public Property UnsavedChanges As Boolean Implements ICanvas.UnsavedChanges
    Public Event UnsavedChangesChanged(ByVal sender As Object, ByVal HasChanges As Boolean) Implements ICanvas.UnsavedChangesChanged
    Public Shadows Property Visible As Boolean Implements ICanvas.Visible


    Public Sub BeginInit() Implements ISupportInitialize.BeginInit

    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit

    End Sub

    Public Function toADF() As Byte() Implements ICanvas.toADF
        Return {}
    End Function

    Public Function toIDF() As Byte() Implements ICanvas.toIDF
        Return {}
    End Function


    Public Function toTND() As Byte() Implements ICanvas.toTND
        Return {}
    End Function

    Public Function toXB() As Byte() Implements ICanvas.toXB
        Return {}
    End Function


    ''' <summary>
    ''' Always reports True for animation.
    ''' </summary>
    Public ReadOnly Property isAnimation As Boolean Implements ICanvas.isAnimation
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Always reports False for ASCII mode, independent of the ASCIIMode property.
    ''' </summary>
    Public ReadOnly Property isASCII As Boolean Implements ICanvas.isASCII
        Get
            Return False
        End Get
    End Property

    Public Property BlinkStatus As eBlinkStatus Implements ICanvas.BlinkStatus
    Public Property trapUndo As Boolean Implements ICanvas.trapUndo
    Public Property UndoStack As UndoCollection Implements ICanvas.UndoStack
    Public Property RedoStack As UndoCollection Implements ICanvas.RedoStack
    Public Property isLoading As Boolean Implements ICanvas.isLoading
    Public Property LoadingImage As Bitmap Implements ICanvas.LoadingImage
    Public Property oAnsi As FileTypeANS Implements ICanvas.oAnsi

    ''' <summary>
    ''' Loads nothing and always reports failure.
    ''' </summary>
    Public Function Open(Obj As Object, Typ As eFileTypes) As Boolean Implements ICanvas.Open
        Return False
    End Function

    ''' <summary>
    ''' Always returns Nothing, whatever width is requested.
    ''' </summary>
    Public Function CreateALine(Optional newwidth As Integer = -1) As ArrayList Implements ICanvas.CreateALine
        Return Nothing
    End Function

    Public Sub ConverttoAnsiCanvas(ans As FileTypeANS, ByRef scr As ICanvas) Implements ICanvas.ConverttoAnsiCanvas
    End Sub

    Public Sub UpdateScrollBars(pos As Point) Implements ICanvas.UpdateScrollBars
    End Sub

    ''' <summary>
    ''' Always reports the cursor as outside the visible area.
    ''' </summary>
    Public Function CursorInVisibleArea() As Boolean Implements ICanvas.CursorInVisibleArea
        Return False
    End Function

    ''' <summary>
    ''' Always returns Nothing rather than a table of colour usage.
    ''' </summary>
    Public Function ColorsUsed() As Byte(,) Implements ICanvas.ColorsUsed
        Return Nothing
    End Function

    ''' <summary>
    ''' Both CalcXSmush overloads ignore their arguments and return zero.
    ''' </summary>
    Public Function CalcXSmush(ByVal phSmush() As Fonts.ATEFont.CHAR_SMUSH, ByVal phOffset As Integer, ByVal phLen As Integer, ByVal chSmush() As Fonts.ATEFont.CHAR_SMUSH, ByVal chOffset As Integer, ByVal chLen As Integer, ByVal lspc As Integer) As Integer Implements ICanvas.CalcXSmush
        Return 0
    End Function

    Public Function CalcXSmush(ByVal phSmush() As Fonts.SmushPoint, ByVal chSmush() As Fonts.SmushPoint, ByVal lspc As Integer) As Integer Implements ICanvas.CalcXSmush
        Return 0
    End Function

End Class
