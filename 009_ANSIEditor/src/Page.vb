#Region " Imports "

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Linq
Imports System.Windows.Forms
Imports System.Drawing.Imaging

#End Region

Partial Public Class Page
    Inherits ScrollableControl
    Implements System.ComponentModel.ISupportInitialize,
                ICanvas


#Region " Events "


    ''' <summary>
    ''' Handles clauses bind to whatever instance this field holds. When ResizePage creates a
    ''' new ScreenCharPage, the redraw, undo/redo, cursor and unsaved-changes handlers follow it
    ''' automatically.
    ''' </summary>
    Private WithEvents _SCR As IScreenCharPage
    Private WithEvents BlinkTimer As Timer

    Public Event AnsiResolutionChanged As ICanvas.AnsiResolutionChangedEventHandler Implements ICanvas.AnsiResolutionChanged

    Public Event CursorUpdated As ICanvas.CursorUpdatedEventHandler Implements ICanvas.CursorUpdated

    Public Event ImageUpdated As ICanvas.ImageUpdatedEventHandler Implements ICanvas.ImageUpdated

    Public Event Loaded As ICanvas.LoadedEventHandler Implements ICanvas.Loaded

    Public Event MousePositionChanged As ICanvas.MousePositionChangedEventHandler Implements ICanvas.MousePositionChanged

    Public Event Saved As ICanvas.SavedEventHandler Implements ICanvas.Saved

    Public Event UnsavedChangesChanged As ICanvas.UnsavedChangesChangedEventHandler Implements ICanvas.UnsavedChangesChanged

    Public Event UndoRedoCountsChanged As ICanvas.UndoRedoCountsChangedEventHandler Implements ICanvas.UndoRedoCountsChanged

#End Region


#Region " Member Variables "

    Private GraphicManager As BufferedGraphicsContext
    Private ManagedBackBuffer As BufferedGraphics
    Private _FntChrBuffer As FontCharBuffer
    Private _FontSize As IMySize
    Private _PageSize As IMySize
    Private _CursorLocation As Point
    Private _ShowGrid As Boolean
    Private _ShowBaseLine As Boolean
    Private _BaseLine As Integer
    Private _Palette As ColorPalette
    Private _hasCustomPalette As Boolean
    Private _Font As Fonts.FntMgr.SystemFont
    Private _hasCustomFont As Boolean
    Private _isASCII As Boolean
    Private _Sauce As SauceMeta
    Private _BlinkStatus As eBlinkStatus
    Private _ShowHardSpaces As Boolean
    Private mCharRec As Rectangle
    Private mLineRec As Rectangle
    Private _FileName As String
    Private _isSelecting As Boolean
    Private _ColumnsUsed As Integer
    Private _LinesUsed As Integer
    Private _oSauce As SauceMeta
    Private _PauseTimer As Boolean
    Private _isSuspended As Boolean
    Private _ASCIIMode As Boolean
    Private _MinCanvasSize As IMySize
    Private _trapUndo As Boolean
    Private _isActiveCanvas As Boolean
    Private BackupCursor As Cursor
    Private _isLoading As Boolean
    Private _PreviousCharPositions As List(Of CharPosHistory)
    Private _CtrlType As eControlType
    Private _readOnly As Boolean
    Private bMouseAction As Boolean
    Private _OldMousePosition As Point
    Private _isAnimation As Boolean
    Public SelTabStop As Integer = 5
    Private bBeepOff As Boolean
    Private maxrowheight As Integer
    Private _BlinkCount As Integer

#End Region


#Region " Public Properties "

    <[ReadOnly](True), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property BlinkStatus As eBlinkStatus Implements ICanvas.BlinkStatus
        Get
            Return _BlinkStatus
        End Get
        Set(value As eBlinkStatus)
            _BlinkStatus = value
        End Set
    End Property

    <Browsable(False), [ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property isAnimation As Boolean Implements ICanvas.isAnimation
        Get
            Return _isAnimation
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False), [ReadOnly](True), EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property isASCII As Boolean Implements ICanvas.isASCII
        Get
            Return _isASCII
        End Get
    End Property

    <[ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public ReadOnly Property FntChrBuffer As FontCharBuffer Implements ICanvas.FntChrBuffer
        Get
            ' Pages with the stock font and palette share the global glyph cache. A page with
            ' its own font or palette needs a private cache, because its cell bitmaps differ
            ' for the same key.
            If _hasCustomFont Or _hasCustomPalette Then
                Return _FntChrBuffer
            Else
                Return Fonts.FntMgr.FntChrBuffer
            End If
        End Get
    End Property

    Private Sub InitFontCharBuffer()

        ' The old cache is disposed before it is replaced, so its cached bitmaps are released.
        If _FntChrBuffer IsNot Nothing Then _FntChrBuffer.Dispose()

        ' The three counts match the three keys CalcPosition takes: character, foreground and
        ' background. The palette length is passed twice for the two color keys.
        _FntChrBuffer = New FontCharBuffer(If(_hasCustomFont, _Font.Count, Fonts.FntMgr.CurrFont.Count),
                                 If(_hasCustomPalette, _Palette.Entries.Length, Fonts.FntMgr.Colors.Length),
                                 If(_hasCustomPalette, _Palette.Entries.Length, Fonts.FntMgr.Colors.Length))

    End Sub

    ''' <summary>
    ''' My screen characters instance for this page
    ''' </summary>
    ''' <returns></returns>
    '''
    <[ReadOnly](True), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property Scr As IScreenCharPage Implements ICanvas.Scr
        Get
            Return _SCR

        End Get
    End Property

    ''' <summary>
    ''' Property that will determin if a page can be changed and fully rendered <c>[True]</c>
    ''' or just display the canvas as is <c>False</c>
    ''' </summary>
    ''' <returns><c>True</c> if processing should be suspended, <c>False</c> otherwise</returns>
    ''' <remarks>The setting operation gets bypassed if the new value is the same
    '''  as the old one</remarks>
    '''
    Public Property [ReadOnly] As Boolean Implements ICanvas.ReadOnly
        Get
            Return _readOnly
        End Get
        Set(value As Boolean)
            If Not _readOnly.Equals(value) Then
                _readOnly = value
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Boolean value to determin if the baseline should be displayed
    ''' </summary>
    ''' <remarks>not exposed to property as we implement a custom editor</remarks>
    '''
    Public Property ShowBaseLine As Boolean Implements ICanvas.ShowBaseLine
        Get
            Return _ShowBaseLine
        End Get
        Set(value As Boolean)
            If Not Object.Equals(value, _ShowBaseLine) Then
                _ShowBaseLine = value
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The line that should be used as a baseline behind a letter
    ''' </summary>
    ''' <remarks>not exposed to property as we implement a custom editor</remarks>
    '''
    Public Property BaseLine As Integer Implements ICanvas.BaseLine
        Get
            Return _BaseLine
        End Get
        Set(value As Integer)
            If Not Object.Equals(value, _BaseLine) Then
                _BaseLine = value
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean value to determin if the grid should be painted in the background
    ''' </summary>
    ''' <remarks>not exposed to property as we implement a custom editor</remarks>
    '''
    Public Property ShowGrid As Boolean Implements ICanvas.ShowGrid
        Get
            Return _ShowGrid
        End Get
        Set(value As Boolean)
            If Not Object.Equals(value, _ShowGrid) Then
                _ShowGrid = value
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean value to determin if hard spaces (one to replace a 0xFF normal space) should be
    ''' painted on the screen or not
    ''' </summary>
    ''' <value><b><c>true</c></b> show hard spaces on screen, <c>false</c> do not show them.</value>
    ''' <remarks>not exposed to property as we implement a custom editor</remarks>
    '''
    Public Property ShowHardSpaces As Boolean Implements ICanvas.ShowHardSpaces
        Get
            Return _ShowHardSpaces
        End Get
        Set(value As Boolean)
            If Not Object.Equals(value, _ShowHardSpaces) Then
                _ShowHardSpaces = value
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean value to determine if the current page is in ASCII mode (no blinking colors and such)
    ''' </summary>
    ''' <remarks>not exposed to property as we implement a custom editor</remarks>
    '''
    Public Property ASCIIMode As Boolean Implements ICanvas.ASCIIMode
        Get
            Return _ASCIIMode
        End Get
        Set(value As Boolean)
            If Not value.Equals(_ASCIIMode) Then
                _ASCIIMode = value
                Invalidate()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Holds the minimum size this canvas can be resized to
    ''' </summary>
    ''' <remarks>not exposed to property as we implement a custom editor</remarks>
    '''
    <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
    Public Property MinCanvasSize As IMySize Implements ICanvas.MinCanvasSize
        Get
            Return _MinCanvasSize
        End Get
        Set(value As IMySize)
            If Not Object.Equals(value, _MinCanvasSize) Then
                _MinCanvasSize = value
                ' Minimum size in pixels is cells times font cell size. 80x25 cells with an
                ' 8x16 font gives 640x400. This reads FontSize, so the font must be set first.
                Dim minSize As New Point(_MinCanvasSize.Width * FontSize.Width, _MinCanvasSize.Height * FontSize.Height)
                MyBase.MinimumSize = CType(minSize, Size)
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hold the font size (in pixels) to use for displaying the ANSI
    ''' </summary>
    ''' <value>
    ''' New Size to use for font display
    ''' </value>
    <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
    Public Property FontSize As IMySize Implements ICanvas.FontSize
        Get
            Return _FontSize
        End Get
        Set(value As IMySize)
            _FontSize = value
            mCharRec = New Rectangle(0, 0, value.Width, value.Height)
            mLineRec = New Rectangle(0, 0, _PageSize.Width * value.Width, value.Height)
        End Set
    End Property

    ''' <summary>
    ''' Holds the size (in pixels) of the canvas currently in use for display
    ''' </summary>
    <RefreshProperties(RefreshProperties.All)>
    Public Property PageSizeAbs As IMySize Implements ICanvas.PageSizeAbs
        Get
            ' Pixel size is cells times font cell size. 80x25 with an 8x16 font gives 640x400.
            Return CType(_PageSize, MySize) * CType(_FontSize, MySize)
        End Get
        Set(value As IMySize)

            If Not Object.Equals(value, CType(_PageSize, MySize) * CType(_FontSize, MySize)) Then

                ' Pixels are divided back into cells. Equal pixel sizes are skipped so no
                ' resize happens.
                PageSize = CType(value, MySize) / CType(_FontSize, MySize)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the ansi pageSize (in ANSi Texel Size!)
    ''' </summary>
    ''' <remarks>Any setting of this property will be used as ANSi Texel Size!</remarks>
    <RefreshProperties(RefreshProperties.All)>
    Public Property PageSize As IMySize Implements ICanvas.PageSize
        Get
            Return _PageSize
        End Get
        Set(value As IMySize)
            ResizePage(New MySize(value.Width, value.Height))
        End Set
    End Property


    ''' <summary>
    ''' stores the real internal scrolling position scroll bars are seting to after a scroll operation
    ''' this corresponds to the normal canvas pixel scroll
    ''' </summary>
    ''' <remarks>not exposed to property as we implement a custom editor</remarks>
    '''
    <Browsable(False), [ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property AutoScrollOff As Point Implements ICanvas.AutoScrollOff
        Get
            Return AutoScrollOffset
        End Get

        Set(ByVal NewOffset As Point)
            AutoScrollOffset = NewOffset
        End Set
    End Property

    ''' <summary>
    ''' stores the real internal scrolling position scroll bars are seting to after a scroll operation
    ''' this corresponds to the scrolled canvas only.
    ''' </summary>
    ''' <value>current scroll position of the Canvas display area</value>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False), [ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AutoScrollPos As Point Implements ICanvas.AutoScrollPos
        Get
            Return AutoScrollPosition
        End Get

        Set(ByVal NewPosition As Point)
            AutoScrollPosition = NewPosition
        End Set
    End Property


    ''' <summary>
    ''' Holds te display cursor location (different from outprint cursor location!)
    ''' </summary>
    ''' <remarks></remarks>
    <NotifyParentProperty(True)>
    <RefreshProperties(RefreshProperties.All)>
    Public Property CursorLocation As Point Implements ICanvas.CursorLocation
        Get
            Return _CursorLocation
        End Get
        Set(value As Point)
            _CursorLocation = value
            RaiseEvent CursorUpdated(Me, value)
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     [ReadOnly](True), Browsable(False)>
    Public Property AnsiHeight As Integer Implements ICanvas.AnsiHeight
        Get
            Return PageSize.Height

        End Get
        Set(value As Integer)

            ' Need to make sure we dont go below max position!
            value = Math.Max(value, _MinCanvasSize.Height)

            ' An unchanged height returns without touching PageSize, so no resize or scroll
            ' reset happens.
            If Not value.Equals(PageSize.Height) Then

                PageSize = New MySize(PageSize.Width, value)

            End If

        End Set

    End Property

    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False), [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AnsiSize As Point Implements ICanvas.AnsiSize
        Get
            Return CType(CType(PageSize, MySize), Point)
        End Get
        Set(value As Point)
            PageSize = New MySize(value)

        End Set

    End Property

    <EditorBrowsable(EditorBrowsableState.Never), [ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     Browsable(False)>
    Public Property AnsiWidth As Integer Implements ICanvas.AnsiWidth
        Get
            Return PageSize.Width

        End Get
        Set(value As Integer)

            ' Need to make sure we dont go below max position!
            value = Math.Max(value, _MinCanvasSize.Width)

            ' An unchanged width returns without touching PageSize, so no resize or scroll
            ' reset happens.
            If Not value.Equals(PageSize.Width) Then

                PageSize = New MySize(value, PageSize.Height)

            End If

        End Set

    End Property


    ''' <summary>
    ''' Holds the current status wenever this page is the active canvas on the tab
    ''' </summary>
    <[ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Property isActiveCanvas As Boolean Implements ICanvas.isActiveCanvas
        Get
            Return _isActiveCanvas
        End Get
        Set(value As Boolean)
            _isActiveCanvas = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean switch with wich undo registration can be halted in order not to
    ''' have indoing lines on initial or special moves
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), [ReadOnly](True), EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Property trapUndo As Boolean Implements ICanvas.trapUndo
        Get
            Return _trapUndo
        End Get
        Set(value As Boolean)
            If Not Object.Equals(value, _trapUndo) Then
                _trapUndo = value
            End If
        End Set
    End Property

    <Browsable(False), [ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property bHasCustomFnt As Boolean Implements ICanvas.bHasCustomFnt
        Get
            Return _hasCustomFont
        End Get
        Set(value As Boolean)
            _hasCustomFont = value
        End Set
    End Property

    <Browsable(False), [ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property bHasCustomPal As Boolean Implements ICanvas.bHasCustomPal
        Get
            Return _hasCustomPalette
        End Get
        Set(value As Boolean)
            _hasCustomPalette = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), [ReadOnly](True), Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property PreviousCharPositions As List(Of CharPosHistory)
        Get
            Return _PreviousCharPositions
        End Get
        Set(value As List(Of CharPosHistory))
            _PreviousCharPositions = value
        End Set
    End Property

    ''' <summary>
    ''' Data values holding the information under which control type the timers location should be identifyed (Settings, Cursor or mouse)
    ''' </summary>
    ''' <value>a 3 bit values indicating 1 2 and 4 as the control type</value>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False), [ReadOnly](True), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property CtrlType As eControlType Implements ICanvas.CtrlType
        Get
            Return _CtrlType
        End Get
        Set(value As eControlType)
            _CtrlType = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the current blink count value (if CTRLType = eControlType.Timer)
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), [ReadOnly](True), Browsable(False)>
    Public Property BlinkCount As Long Implements ICanvas.BlinkCount
        Get
            Return _BlinkCount
        End Get
        Set(value As Long)
            ' Stored as Integer. CInt throws OverflowException for values outside the Int32
            ' range.
            _BlinkCount = CInt(value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), [ReadOnly](True)>
    Public Property CustomFont As ISystemFont Implements ICanvas.CustomFont
        Set(ByVal value As ISystemFont)
            ' _isSuspended stays True while Init rebuilds the font and cache, so no paint uses
            ' a half-built state. Finally clears it even when Init throws. Exceptions are not
            ' passed on.
            _isSuspended = True

            Try
                If value IsNot Nothing Then

                    If Not _hasCustomFont Then

                        _hasCustomFont = True

                        _Font = CType(value, Fonts.FntMgr.SystemFont)
                        Init()
                    Else
                        _Font = CType(value, Fonts.FntMgr.SystemFont)
                        Init()

                    End If
                Else

                    ' Nothing reverts to the global font: Init picks FntMgr.CurrFont because
                    ' the flag is now False.
                    _hasCustomFont = False
                    Init()

                End If
            Catch ex As Exception
            Finally

                _isSuspended = False

            End Try

        End Set
        Get
            Return _Font
        End Get
    End Property

    <[ReadOnly](True), Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CustomPal As Color() Implements ICanvas.CustomPal
        Set(value As Color())

            _isSuspended = True

            Try
                If value IsNot Nothing Then

                    Dim temp As Bitmap
                    Dim i As Integer

                    ' this is a custom font palette
                    _hasCustomPalette = True

                    ' to use as template ...
                    If value.Length > 16 Then

                        temp = New Bitmap(1, 1, PixelFormat.Format8bppIndexed)
                        _Palette = temp.Palette
                        temp.Dispose()

                    Else

                        temp = New Bitmap(1, 1, PixelFormat.Format4bppIndexed)
                        _Palette = temp.Palette
                        temp.Dispose()

                    End If

                    ' fill in the colors ...
                    For i = 0 To value.Length - 1

                        ' Colors beyond the template length are dropped. With 20 colors on the
                        ' 8bpp template, entries 20 and up keep their template values.
                        If i < _Palette.Entries.Length Then

                            _Palette.Entries(i) = value(i)

                        End If

                    Next


                    Init()

                Else

                    ' Nothing restores the 4bpp template palette and clears the custom flag
                    ' before Init.
                    Dim vtemp As New Bitmap(1, 1, PixelFormat.Format4bppIndexed)

                    _hasCustomPalette = False
                    _Palette = vtemp.Palette
                    vtemp.Dispose()

                    Init()

                End If
            Catch ex As Exception
            Finally

                _isSuspended = False

            End Try

        End Set

        Get
            Return _Palette.Entries
        End Get
    End Property

    Public Property FileName As String Implements ICanvas.FileName
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the information if this page has never been saved.
    ''' </summary>
    ''' <remarks>Mainly used to be compared against a potential underlieing page
    ''' which would unset/set the property before launching a save</remarks>
    <[ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property NeverSaved As Boolean Implements ICanvas.NeverSaved
        Get
            ' With no screen page this reads False, and writes are ignored.
            Return If(_SCR IsNot Nothing, _SCR.NeverSaved, False)
        End Get
        Set(value As Boolean)
            If _SCR IsNot Nothing Then _SCR.NeverSaved = value
        End Set
    End Property


    ''' <summary>
    ''' Data values holding SAFE sauce meta information (from a loaded file in case an edited file needs to be saved again)
    ''' </summary>
    ''' <value>structure containing sauce meta data</value>
    ''' <remarks></remarks>
    '''
    <Browsable(False),
     [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
    Public Property oSauce As ISauceMeta Implements ICanvas.oSauce
        Get
            Return _oSauce
        End Get
        Set(value As ISauceMeta)
            _oSauce = CType(value, SauceMeta)
        End Set
    End Property


    ''' <summary>
    ''' Holds a raw output of the current drawing canvas
    ''' </summary>
    ''' <value>a structure containing the current image</value>
    ''' <returns>a Image structure holing the current image</returns>
    ''' <remarks></remarks>
    '''
    <Browsable(False),
     [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property OutImage As Object Implements ICanvas.OutImage
        Get
            ' A new bitmap is allocated on every read, at the control's full size. The caller
            ' owns it.
            Dim oImage As New Bitmap(Width, Height)
            DrawToBitmap(oImage, New Rectangle(0, 0, Width, Height))
            Return oImage
        End Get
    End Property

    ''' <summary>
    ''' pause the internal timer for non time related operations
    ''' </summary>
    ''' <value><c>true</c> pauses the timer , <c>false</c> starts the timer</value>
    ''' <remarks>Paused timers can be used in animations</remarks>
    <Browsable(False),
     [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
    Public Property PauseTimer As Boolean Implements ICanvas.PauseTimer
        Get
            Return _PauseTimer
        End Get
        Set(value As Boolean)
            _PauseTimer = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a collection of last operations done - last is first (push-pop)
    ''' If more then a predetermined number of operations is reached, the 
    ''' bottom most instructions will go out period
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '''
    <Browsable(False),
     [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
    Public Property UndoStack As UndoCollection Implements ICanvas.UndoStack
        Get
            Return CType(If(_SCR IsNot Nothing, _SCR.UndoStack, Nothing), UndoCollection)
        End Get

        Set(value As UndoCollection)
            If _SCR IsNot Nothing Then _SCR.UndoStack = CType(value, IUndoCollection)
        End Set
    End Property


    ''' <summary>
    ''' Holds a collection of last doueing operations - first is first (redoing only ) till the undo stack is
    ''' hit with first ... basicly not added to the undo stack for registration. That means once another call
    ''' is sent to the page, redo needs to be cleared
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '''
    <Browsable(False),
     [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
    Public Property RedoStack As UndoCollection Implements ICanvas.RedoStack
        Get
            Return CType(If(_SCR IsNot Nothing, _SCR.RedoStack, Nothing), UndoCollection)
        End Get
        Set(value As UndoCollection)

            If _SCR IsNot Nothing Then _SCR.RedoStack = CType(value, IUndoCollection)
        End Set
    End Property

    <Browsable(False),
     [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property RedoCount As Integer Implements ICanvas.RedoCount
        Get
            If _SCR Is Nothing Then
                Return 0
            Else
                Return _SCR.RedoCount
            End If

        End Get

    End Property

    <Browsable(False),
     [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property UndoCount As Integer Implements ICanvas.UndoCount
        Get
            If _SCR Is Nothing Then
                Return 0
            Else
                Return _SCR.UndoCount
            End If

        End Get

    End Property


    ''' <summary>
    ''' Returns the status if this canvas has any unsaved changes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Exposed always - when in a ReadOnly status does NOT have unsaved changes by definition (no changes allowed)</remarks>
    '''
    <Browsable(False),
     [ReadOnly](True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
    Public Property UnsavedChanges As Boolean Implements ICanvas.UnsavedChanges
        Get
            ' Read-only pages always report no unsaved changes, whatever the screen page
            ' holds.
            If [ReadOnly] = True Then

                Return False

            Else

                Return If(_SCR IsNot Nothing, _SCR.UnsavedChanges, False)

            End If

        End Get
        Set(value As Boolean)

            If _SCR IsNot Nothing Then _SCR.UnsavedChanges = value

        End Set
    End Property


    ''' <summary>
    ''' Holds the information if the control is loadiung data into the canvas
    ''' </summary>
    ''' <remarks>Canvases should NOT be resized/repainted as long as thei setting is <c>True</c></remarks>
    '''
    <[ReadOnly](True), EditorBrowsable(EditorBrowsableState.Never), RefreshProperties(RefreshProperties.All),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     Browsable(False)>
    Public Property isLoading As Boolean Implements ICanvas.isLoading
        Get
            Return _isLoading
        End Get
        Set(ByVal Value As Boolean)

            ' Skipping unchanged values avoids a forced synchronous repaint.
            If Value = _isLoading Then Return

            _isLoading = Value

            ' The loading text is painted straight onto the window before the caller starts a
            ' load that blocks the message loop. A queued paint alone might not show until the
            ' load ends.
            If _isLoading Then PaintLoading_CustomDrawControlGraphics()

            Invalidate()
            ' Refresh paints synchronously; Invalidate alone only queues a paint.
            Refresh()

        End Set
    End Property

    Public Overloads Property Cursor As Cursor Implements ICanvas.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(value As Cursor)
            MyBase.Cursor = value
        End Set
    End Property

    <[ReadOnly](True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Property LoadingImage As Bitmap Implements ICanvas.LoadingImage
        Get
            Return _LoadingImage
        End Get
        Set(value As Bitmap)
            ' While this holds an image, OnPaint shows only that image instead of the cells.
            _LoadingImage = value
            Invalidate()
        End Set
    End Property

#Region " Delegates "
#End Region


#Region " Event Maintenance "

    ''' <summary>
    ''' Event called by the memory layer that a redraw is required
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Scr_RefreshRedrawRequired(Sender As Object, e As EventArgs) Handles _SCR.RefreshRedrawRequired

        Invalidate()

    End Sub

    ''' <summary>
    ''' Event to pass on changed undo and redo counts
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="UndoCount"></param>
    ''' <param name="RedoCount"></param>
    ''' <remarks></remarks>
    Private Sub Scr_UndoRedoCountsChanged(Sender As Object, UndoCount As Integer, RedoCount As Integer) Handles _SCR.UndoRedoCountsChanged

        RaiseEvent UndoRedoCountsChanged(Me, UndoCount, RedoCount)

        Invalidate()

    End Sub

    Private Sub SCR_UpdateCursorLocation(sender As Object, pos As Point) Handles _SCR.UpdateCursorLocation

        CursorLocation = pos

    End Sub

    ''' <summary>
    ''' Event to pass on a changed unsaved changes state
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="bVal"></param>
    ''' <remarks></remarks>
    Private Sub Scr_UnsavedChangesChanged(sender As Object, bVal As Boolean) Handles _SCR.UnsavedChangesChanged

        RaiseEvent UnsavedChangesChanged(Me, bVal)

        Invalidate()

    End Sub

#End Region


#Region " Private Functions, Subroutines "


#Region " Event Data Handling "

    ''' <summary>
    ''' Flips the blink phase that DrawAnsi passes to ScreenChar.ForeColor when picking each
    ''' cell's foreground.
    ''' </summary>
    Private Sub Blinktimer_tick(sender As Object, e As EventArgs)
        If _BlinkStatus = eBlinkStatus.On Then
            _BlinkStatus = eBlinkStatus.Off
        Else
            _BlinkStatus = eBlinkStatus.On
        End If
        Invalidate()
    End Sub

#End Region

#End Region


#Region " Public Functions, Subroutines "


#Region " Initialization init and Reset "

#Region " Behavior stub (ISupportInitialize Implementation) "

    ''' <summary>
    ''' Empty on purpose: the designer calls these, but there is no batched setup to defer.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

#End Region

    ''' <summary>
    ''' Initializes normal canvas size.
    ''' </summary>
    '''
    Public Overloads Sub Init() Implements ICanvas.Init

        ' This SuspendLayout overload also sets _isSuspended. Invalidate calls made during
        ' Init are therefore dropped until ResumeLayout clears it.
        SuspendLayout()

        ' Every Init overwrites ShowGrid from the global paint settings. The field is set
        ' directly, so the property's Invalidate does not fire here.
        _ShowGrid = GlobalSupport.GlobalSupport_Variables.oPaintSettings.ShowGrid

        ' allways initialize a font if not global to use
        Dim bRequiresNewBuffer As Boolean = False

        ' The global font is used unless a custom font is both flagged and present. A custom
        ' flag with no font also falls back to the global font.
        If (Not _hasCustomFont) Or (_Font Is Nothing) Then

            _Font = Fonts.FntMgr.CurrFont

        Else

            bRequiresNewBuffer = True

        End If

        ' FontSize must be set before any pixel size is computed, because every cell-to-pixel
        ' conversion multiplies by it.
        FontSize = New MySize(CInt(_Font.Width), CInt(_Font.Height))


        If Not _hasCustomPalette Then

            ' The global colors are copied into _Palette, which must hold at least
            ' FntMgr.Colors.Length entries or the index fails.
            For i = 0 To Fonts.FntMgr.Colors.Length - 1

                _Palette.Entries(i) = Fonts.FntMgr.Colors(i)

            Next

        Else

            ' With a custom palette, the font is rebuilt from its charset with CustomPal, so
            ' the glyph images come out in the page's colors.
            _Font = New Fonts.FntMgr.SystemFont(CType(_Font.Font, Fonts.FntMgr_FontCharSet), False, CustomPal)
            bRequiresNewBuffer = True

        End If

        ' A private cache is built only for a custom font or palette. Otherwise FntChrBuffer
        ' returns the global cache and _FntChrBuffer is not used.
        If bRequiresNewBuffer Then
            ' dispose old buffers
            If _FntChrBuffer IsNot Nothing Then _FntChrBuffer.Dispose()

            'create new range
            Dim TempColInt = If(_hasCustomPalette, _Palette.Entries.Length, Fonts.FntMgr.Colors.Length)

            _FntChrBuffer = New FontCharBuffer(_Font.Count, TempColInt, TempColInt)

        End If


        ' avoid any unsavedchanges
        UnsavedChanges = False

        ' ResumeLayout goes through ResumeControlLayout, which clears _isSuspended and
        ' _PauseTimer and repaints.
        ResumeLayout(True)
        Invalidate()

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Page"/> page class.
    ''' </summary>
    ''' <remarks>this sub will NOT automaticly call init() or canvas beside basic setup!</remarks>
    Private Sub NewPage()

        AutoSize = False
        AutoScroll = True
        BackColor = SystemColors.Control

        Padding = New Padding(0)
        Margin = New Padding(0)


        _PageSize.SetMin(New MySize(0, 0))  ' just to make shure
        ' UserPaint with AllPaintingInWmPaint skips background erasing, so OnPaint draws
        ' everything. ResizeRedraw repaints on every resize.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        UpdateStyles()

        ' set some defaults
        UnsavedChanges = False
        PauseTimer = False
        CursorLocation = New Point(0, 0)

        ' initialize the canvas screen size
        ResizePage(CType(_PageSize, MySize))

        ' Graphics buffer device context
        GraphicManager = New BufferedGraphicsContext()

        ' The buffer is made without the window handle (OnPaint renders it to the screen): Mono
        ' never shows a page whose handle was made before it had a parent, once it was hidden.
        Using bmpTarget As New Bitmap(1, 1), MyGraphic As Graphics = Graphics.FromImage(bmpTarget)

            ' The back buffer is sized to the current control size. OnSizeChanged allocates a
            ' new one whenever the size changes.
            ManagedBackBuffer = GraphicManager.Allocate(MyGraphic, New Rectangle(New Point(0, 0), Size))

        End Using

        ' Get the default palette based on system 
        Dim tmpbmp As New Bitmap(1, 1, PixelFormat.Format4bppIndexed)
        ' The default palette comes from a 4bpp template, so it has 16 entries.
        _Palette = tmpbmp.Palette
        tmpbmp.Dispose()

        ' setup the blink timer
        BlinkTimer.Interval = 500
        ' The Tick handler is attached with AddHandler, not Handles. NewPage must run only
        ' once per instance, or every tick would toggle the blink state twice. The interval is
        ' 500 ms, so a full on/off cycle takes one second.
        AddHandler BlinkTimer.Tick, AddressOf Blinktimer_tick
        ' The timer starts off. DrawAnsi turns it on only when blinking cells are visible.
        BlinkTimer.Enabled = False

    End Sub

    ''' <summary>
    ''' The screen page is reset first, then the custom flags are cleared before Init, so Init
    ''' reloads the global font and palette.
    ''' </summary>
    Public Sub Reset(c As IScreenCharPage) Implements ICanvas.Reset

        _SCR.ResetPage(c)
        bHasCustomFnt = False
        bHasCustomPal = False
        _isAnimation = False
        _isASCII = False
        _isSuspended = False
        _isSelecting = False
        _isLoading = False
        _oSauce = Nothing
        _ASCIIMode = False
        _FileName = ""

        Init()

    End Sub

#End Region


#Region " File and URL Handeling "


#Region " HTTP URL handeling "

    Private WithEvents winhttp As WinHttp.WinHttpRequest

    ''' <summary>
    ''' A new regex is built on every call. Plain Windows paths never match, and neither do file
    ''' URLs with an empty host, since a word character must follow the slashes.
    ''' </summary>
    Public Shared Function isAbsoluteURI(sURL As String) As Boolean

        Dim tmpRegEx As New System.Text.RegularExpressions.Regex(AbsoluteURITestPattern)

        Return tmpRegEx.IsMatch(sURL)

    End Function

    Public Const AbsoluteURITestPattern As String =
                     "^(http|ftp|https|file):\/\/[\w\-_]+(\.[\w\-_]+)+([\w\-\.,@?^=%&amp;:/~\+#]*[\w\-\@?^=%&amp;/~\+#])?$"

    Public Const WinHttpRequestOption_UserAgentString As Integer = 0
    Public Const WinHttpRequestOption_URL As Integer = 1
    Public Const WinHttpRequestOption_URLCodePage As Integer = 2
    Public Const WinHttpRequestOption_EscapePercentInURL As Integer = 3
    Public Const WinHttpRequestOption_SslErrorIgnoreFlags As Integer = 4
    Public Const WinHttpRequestOption_SelectCertificate As Integer = 5
    Public Const WinHttpRequestOption_EnableRedirects As Integer = 6
    Public Const WinHttpRequestOption_UrlEscapeDisable As Integer = 7
    Public Const WinHttpRequestOption_UrlEscapeDisableQuery As Integer = 8
    Public Const WinHttpRequestOption_SecureProtocols As Integer = 9
    Public Const WinHttpRequestOption_EnableTracing As Integer = 10
    Public Const WinHttpRequestOption_RevertImpersonationOverSsl As Integer = 11
    Public Const WinHttpRequestOption_EnableHttpsToHttpRedirects As Integer = 12
    Public Const WinHttpRequestOption_EnablePassportAuthentication As Integer = 13
    Public Const WinHttpRequestOption_MaxAutomaticRedirects As Integer = 14
    Public Const WinHttpRequestOption_MaxResponseHeaderSize As Integer = 15
    Public Const WinHttpRequestOption_MaxResponseDrainSize As Integer = 16
    Public Const WinHttpRequestOption_EnableHttp1_1 As Integer = 17
    Public Const WinHttpRequestOption_EnableCertificateRevocationCheck As Integer = 18
    Public Const HTTPREQUEST_PROXYSETTING_DEFAULT As Integer = 0
    Public Const HTTPREQUEST_PROXYSETTING_PRECONFIG As Integer = 0
    Public Const HTTPREQUEST_PROXYSETTING_DIRECT As Integer = 1
    Public Const HTTPREQUEST_PROXYSETTING_PROXY As Integer = 2
    Public Const HTTPREQUEST_SETCREDENTIALS_FOR_SERVER As Integer = 0
    Public Const HTTPREQUEST_SETCREDENTIALS_FOR_PROXY As Integer = 1
    Public Const ERROR_WINHTTP_TIMEOUT As Integer = &H2EE2
    Private RequestURL As String

    <System.Runtime.InteropServices.DispId(1)>
    Private Sub winhttp_OnResponseDataAvailable(ByRef Data As Array)

        Dim FileTypes As New FileExtensions
        Dim ftyp As eFileTypes
        Dim sEndPoint As String = RequestURL

        ' Here the type comes from the request URL's extension alone, with no escape-byte
        ' check and no /download trimming.
        ftyp = eFileTypes.UNKNOWN

        If FileTypes.ContainsKey(IO.Path.GetExtension(sEndPoint)) Then

            ftyp = FileTypes(IO.Path.GetExtension(sEndPoint))

        End If

        If Not Visible Then

            Visible = True

        End If

        Open(Data, ftyp)

    End Sub

    <System.Runtime.InteropServices.DispId(2)>
    Private Sub winhttp_OnResponseFinished()

        FileName = IO.Path.GetFileName(RequestURL)

        If oSauce IsNot Nothing Then oSauce.Exists = True

        _SCR.NeverSaved = False

        ColumnsUsed(True)

        isLoading = False

        Invalidate()

        ' Loaded is raised before RequestURL is cleared, so the event carries the requested
        ' address.
        RaiseEvent Loaded(Me, RequestURL)

        RequestURL = ""
        winhttp = Nothing

    End Sub

    <System.Runtime.InteropServices.DispId(3)>
    Private Sub winhttp_OnError(ErrNum As Integer, ErrDesc As String)

        isLoading = False

        Invalidate()

        ' Failures also raise Loaded with the requested address, so the event alone does not
        ' signal success.
        RaiseEvent Loaded(Me, RequestURL)

        RequestURL = ""
        winhttp = Nothing

    End Sub

#End Region


    Private WithEvents _oAnsi As FileTypeANS

    Protected _LoadingImage As Bitmap
    Protected FrameCount As Integer
    Protected imgrec As Object

    ''' <summary>
    ''' Calls a secure redirected URL to try load a URL to the canvas
    ''' </summary>
    ''' <param name="sURL">The url as string</param>
    ''' <remarks>
    ''' The Download is always assumed as zip data. If zip data is not returned, content typ and file do not match
    ''' </remarks>
    Public Sub GetURL(sURL As String, Optional timeout As Integer = 0)

        ' The request runs synchronously on the calling thread, so the UI blocks until Send
        ' returns.
        winhttp = New WinHttp.WinHttpRequest

        RequestURL = sURL

        Dim status As Integer = 0
        Dim sReturn As String = ""

        With winhttp

            .[Option](WinHttp.WinHttpRequestOption.WinHttpRequestOption_EnableRedirects) = True
            ' Up to 25 redirects are followed, including redirects from HTTPS to HTTP.
            .[Option](WinHttp.WinHttpRequestOption.WinHttpRequestOption_MaxAutomaticRedirects) = 25
            .[Option](WinHttp.WinHttpRequestOption.WinHttpRequestOption_EnableHttpsToHttpRedirects) = True

            .[Option](WinHttp.WinHttpRequestOption.WinHttpRequestOption_EnableHttp1_1) = True

            ' Resolve, connect, send and receive timeouts in milliseconds. With timeout 0
            ' these are 20, 50, 50 and 30 seconds; with timeout 1000 they are 21, 51, 51 and
            ' 31 seconds.
            .SetTimeouts(20000 + timeout, 50000 + timeout, 50000 + timeout, 30000 + timeout)

            ' The proxy configuration is bypassed and the host is contacted directly.
            .SetProxy(HTTPREQUEST_PROXYSETTING_DIRECT)
            .Open("GET", sURL)
            .SetRequestHeader("Content-Type", "application/zip")

            Try

                ' Any exception during Send is turned into status -1.
                .Send("")
                status = .Status
                sReturn = .GetAllResponseHeaders()

            Catch ex As Exception

                status = -1

            End Try


            ' Only status 200 loads anything. Any other status, or a failed send, leaves the
            ' canvas untouched and raises no Loaded event.
            If status = 200 Then

                ' Return the raw response
                Dim bytes As Byte() = CType(.ResponseBody, Byte())

                Dim FileTypes As New FileExtensions

                Dim sEndPoint = sURL

                ' check it the url ends in "/download so it is a Github url and might spoof the REAL file types
                ' so we need to keep the path to check for exe and dlls

                If Strings.Right(sEndPoint, 9).ToLower = "/download" Then sEndPoint = Strings.Left(sEndPoint, sEndPoint.Length - 9)

                ' After trimming, a URL ending in pic.ans/download yields the extension .ans.
                ' Untrimmed, it would yield none.
                Dim ftyp As eFileTypes = eFileTypes.UNKNOWN

                If FileTypes.ContainsKey(IO.Path.GetExtension(sEndPoint)) Then

                    ftyp = FileTypes(IO.Path.GetExtension(sEndPoint))

                End If

                ' TEXT becomes ANSI when any ESC byte (27) is present. FindLastIndex returns
                ' -1 only when there is none.
                If ftyp = eFileTypes.TEXT Then

                    ' That will be for ASCII default. Now we go to ANSI
                    If Array.FindLastIndex(bytes, Function(b As Byte) b = 27) <> -1 Then

                        ftyp = eFileTypes.ANSI

                    End If

                End If

                If Not Me.Visible Then

                    Me.Visible = True

                End If

                Open(bytes, ftyp)
                ' FileName comes from the untrimmed URL, so a URL ending in /download is named
                ' "download".
                FileName = IO.Path.GetFileName(sURL)

                If oSauce IsNot Nothing Then oSauce.Exists = True

                _SCR.NeverSaved = False

                ' Forces a fresh count of used columns for the newly loaded content.
                ColumnsUsed(True)

                isLoading = False

                Invalidate()

                RaiseEvent Loaded(Me, sURL)

            End If

        End With

    End Sub

    ''' <summary>
    ''' Loads a file to the ANSI canvas
    ''' </summary>
    ''' <param name="sFile">the file to load to the canvas</param>
    ''' <remarks>If the file does not exist, no change of current canvas will occur</remarks>
    Public Sub LoadFromFile(sFile As String) Implements ICanvas.LoadFromFile

        ' An empty name, or a load already in progress, returns without raising Loaded.
        If sFile = "" Or isLoading Then Exit Sub

        ' Setting isLoading paints the loading text at once, before the blocking steps below.
        isLoading = True

        Try
            ' Pending input is pumped only when GetInputState reports some. The Sleep then
            ' blocks the UI thread for one second on every load.
            If Win32Imports.GetInputState() <> 0 Then
                Application.DoEvents()
            End If

            Threading.Thread.Sleep(1000)

            If Win32Imports.GetInputState() <> 0 Then
                Application.DoEvents()
            End If

            ' The screen page is marked saved and unchanged before the new content arrives; a
            ' missing file leaves it as it is.
            If isAbsoluteURI(sFile) OrElse IO.File.Exists(sFile) Then
                UnsavedChanges = False
                _SCR.PageSaved()
            End If

            If Win32Imports.GetInputState() <> 0 Then
                Application.DoEvents()
            End If

            Dim bNotFound As Boolean = False

            ' The URL branch returns from inside the Try. Finally still clears isLoading, but
            ' the Invalidate and Loaded below are skipped; GetURL raises Loaded itself on
            ' success.
            If isAbsoluteURI(sFile) Then

                GetURL(sFile, 0)

                Return

            ElseIf IO.File.Exists(sFile) Then

                ' analyze high Abit

                Dim FileTypes As New FileExtensions


                Dim ftyp As eFileTypes = eFileTypes.UNKNOWN

                ' The extension is read from the upper-cased name, so ".ans" is looked up as
                ' ".ANS".
                If FileTypes.ContainsKey(IO.Path.GetExtension(sFile.ToUpper)) Then

                    ftyp = FileTypes(IO.Path.GetExtension(sFile.ToUpper))

                End If

                ' The whole file is read a second time as text, and any ESC character turns
                ' TEXT into ANSI.
                If ftyp = eFileTypes.TEXT Then

                    ' That will be for ASCII default. Now we go to ANSI
                    If InStr(IO.File.ReadAllText(sFile), Chr(27)) > 0 Then
                        ftyp = eFileTypes.ANSI
                    End If

                End If

                Me.Open(sFile, ftyp)

            Else

                ' For a missing file the canvas, its name and its saved state are left as they
                ' were. Loaded is still raised with the requested name.
                bNotFound = True

            End If

            If Not bNotFound Then FileName = sFile Else Exit Try

            If oSauce IsNot Nothing Then oSauce.Exists = True

            _SCR.NeverSaved = False

            ColumnsUsed(True)

        Catch ex As Exception

            ' Exceptions are only written to the console. isLoading is still cleared and
            ' Loaded still raised.
            Console.WriteLine(ex.Message & vbCr & vbLf & ex.StackTrace)

        Finally


            isLoading = False

        End Try

        Invalidate()

        RaiseEvent Loaded(Me, sFile)

    End Sub

    ''' <summary>
    ''' Loads a stream of bytes to the canvas
    ''' </summary>
    ''' <param name="bte">Stream of bytes to be loaded</param>
    ''' <param name="FileName">filname to be used for transfer</param>
    ''' <param name="typ"></param>
    ''' <remarks>Loading from Binary requires a filename</remarks>
    Public Sub LoadFromBytes(bte() As Byte, FileName As String, Optional typ As eFileTypes = eFileTypes.UNKNOWN) Implements ICanvas.LoadFromBytes

        isLoading = True

        Try

            If Win32Imports.GetInputState() <> 0 Then
                Application.DoEvents()
            End If

            Threading.Thread.Sleep(1000)

            If Win32Imports.GetInputState() <> 0 Then
                Application.DoEvents()
            End If

            UnsavedChanges = False
            _SCR.PageSaved()

            If Win32Imports.GetInputState() <> 0 Then
                Application.DoEvents()
            End If

            Dim FileTypes As New FileExtensions

            Dim ftyp As eFileTypes = eFileTypes.UNKNOWN

            ' The name serves only for its extension and must not be Nothing. An unknown extension
            ' falls through to the ANSI parser in Open.
            If FileTypes.ContainsKey(IO.Path.GetExtension(FileName.ToUpper)) Then

                ftyp = FileTypes(IO.Path.GetExtension(FileName.ToUpper))

            End If

            If ftyp = eFileTypes.TEXT Then

                ' That will be for ASCII default. Now we go to ANSI
                If Array.FindLastIndex(bte, Function(b As Byte) b = 27) <> -1 Then

                    ftyp = eFileTypes.ANSI

                End If

            End If

            Me.Open(bte, ftyp)
            ' Me. is needed because the parameter has the same name as the property.
            Me.FileName = FileName

            If oSauce IsNot Nothing Then oSauce.Exists = True

            _SCR.NeverSaved = False
            ColumnsUsed(True)

        ' A loader's exception still reaches the caller, but only after isLoading is cleared.
        Finally

            isLoading = False

        End Try

        Invalidate()

        RaiseEvent Loaded(Me, FileName)

    End Sub

    ''' <summary>
    ''' Holds the reference to the interpreted character maps
    ''' </summary>
    ''' <value><see cref="FileTypeANS"/> data class</value>
    ''' <returns>a <see cref="FileTypeANS"/> object holding mapped characters or Nothing</returns>
    '''
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    <[ReadOnly](True)>
    Property oAnsi As FileTypeANS Implements ICanvas.oAnsi
        Get
            Return _oAnsi
        End Get
        Set(value As FileTypeANS)
            _oAnsi = value
        End Set
    End Property


#Region " File related functions "

    ''' <summary>
    ''' Opens a file from stream or byte 
    ''' </summary>
    ''' <param name="Obj">stream / file path</param>
    ''' <param name="Typ">File type</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' 
    Public Function [Open](Obj As Object, Typ As eFileTypes) As Boolean Implements ICanvas.Open

        If TypeOf Obj Is String Then

            Dim sTmp As String = CType(Obj, String)

            ' A string that is empty or names no existing file returns False, and the canvas
            ' is unchanged.
            If sTmp = "" Or Not IO.File.Exists(sTmp) Then Exit Function

        End If

        ' Both flags are reset before a loader runs, so a failed ANSI load leaves them False.
        _isAnimation = False
        _isASCII = False

        Select Case Typ

            Case eFileTypes.ARTWORX

                Dim oFile As New FileTypeADF

                oFile.Load(Me, Obj)

                Return True

            Case eFileTypes.AVATAR

                Dim oFile As New FileTypeAVT(AnsiWidth)

                oFile.Load(Me, Obj)

                Return True

            Case eFileTypes.BINARY

                ' Binary input is always laid out 160 columns wide. The height is kept.
                ResizeAnsi(160, AnsiHeight)

                Dim oFile As New FileTypeBIN(160)

                oFile.Load(Me, Obj)

                Return True

            Case eFileTypes.ICEDRAW

                Dim oFile As New FileTypeIDF

                oFile.Load(Me, Obj)

                Return True

            Case eFileTypes.PCBOARD, eFileTypes.WILDCAT3

                Dim oFile As New FileTypePCB(AnsiWidth)

                oFile.Load(Me, Obj)

                Return True

            Case eFileTypes.TEXT

                Dim oFile As New FileTypeASC(80)

                oFile.Load(Me, Obj)

                ' _isASCII is set only after a successful text load.
                _isASCII = True

                Return True

            Case eFileTypes.TUNDRADRAW

                Dim oFile As New FileTypeTND

                oFile.Load(Me, Obj)

                Return True

            Case eFileTypes.WILDCAT2

                Dim oFile As New FileTypeWC2(AnsiWidth)

                oFile.Load(Me, Obj)

                Return True

            Case eFileTypes.XBINARY

                Dim oFile As New FileTypeXBIN

                oFile.Load(Me, Obj)

                Return True

            Case eFileTypes.HTML

                Dim oFile As New FileTypeHTML

                oFile.Load(Me, Obj)

                Return True


            ' ANSI and UNKNOWN both end up here. Assigning oAnsi first wires its FrameCreated
            ' event, so animation frames reach this page during Load.
            Case Else
                ' Try ANSI Loading

                Try

                    oAnsi = New FileTypeANS(AnsiWidth)

                    oAnsi.Load(Me, Obj)

                    ' Read after Load, because the parser knows only then whether the file
                    ' animates.
                    _isAnimation = oAnsi.bisAnim

                    ' Parser exceptions are dropped and the function returns False. The other
                    ' loaders return True and let their exceptions propagate.
                    Return True

                Catch ex As Exception

                End Try

        End Select

    End Function

    ''' <summary>
    ''' Loads a font file or font object to the canvas
    ''' </summary>
    ''' <param name="fntfile">a file name, an AnsiFont or an ATEFont</param>
    Public Sub LoadAteFont(fntfile As Object)

        Dim bSuccess As Boolean = False

        ' Does this file exist?
        If TypeOf fntfile Is String Then

            If fntfile <> "" Then

                If IO.File.Exists(fntfile) Then

                    ' It is a filename - read it...
                    Dim oFilename As String = CType(fntfile, String)


                    ' fntfile is replaced by a new font object and read late-bound. A failed
                    ' read loads nothing, silently.
                    fntfile = New Fonts.ATEFont

                    If fntfile.ReadFontFile(oFilename) Then bSuccess = True

                End If

            End If

        Else

            ' Objects other than AnsiFont or ATEFont are ignored.
            If (TypeOf fntfile Is Fonts.AnsiFont) Or (TypeOf fntfile Is Fonts.ATEFont) Then bSuccess = True

        End If

        If bSuccess Then

            Try

                If TypeOf fntfile Is Fonts.AnsiFont Then

                    ' Fonts loaded through this path are always shown read-only.
                    LoadAnsiFont(CType(fntfile, Fonts.AnsiFont), True)

                ElseIf TypeOf fntfile Is Fonts.ATEFont Then

                    LoadAteFont(CType(fntfile, Fonts.ATEFont), True)
                End If

            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Loads and converts a set of ats font images to the current ans canvas
    ''' </summary>
    ''' <param name="fnt">The ateFont to convert and load</param>
    ''' <param name="rdonly">Sets the read regime of the ansi Page ( False: ReadWrite, True: ReadOnly )</param>
    ''' <remarks></remarks>
    '''
    Public Sub LoadAteFont(fnt As Fonts.ATEFont, rdonly As Boolean)

        [ReadOnly] = rdonly

        Dim i As Integer
        Dim chr As Fonts.ATEFont.AFNT_CHAR
        Dim ichr, sf, ef, sl, el, minLine, maxLine As Integer
        Dim bDefined As Boolean
        Dim LineSize As Integer = 0
        Dim Chr8, bb, fntcolor As Byte
        Dim bUseFONTColors As Boolean = True

        fntcolor = 7
        Chr8 = 0
        bb = 0

        If bUseFONTColors Then
            fntcolor = GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor
            bb = GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor
        End If

        ' Undo registration is halted while the font sheet is written. It is set to True
        ' afterwards, whatever it was before.
        _trapUndo = False


        'Clear the screen first
        ClearScreen()


        LineSize = GlobalSupport.GlobalSupport_Media.DetermineImageHeight(fnt, 640)

        ' The page is pre-sized to 80 columns so every write below lands on an existing cell.
        _SCR.Size = New MySize(80, LineSize)

        ' LineSize is reused from here on. It starts at -1 and tracks the lowest row written.
        LineSize = -1
        minLine = fnt.EmptyLineHeight
        ichr = 0
        maxLine = 0
        chr = Nothing
        sf = 0
        ef = 93
        bDefined = True
        Chr8 = 0

        'get the Start and End char positions
        For i = sf To ef


            bDefined = Bin.BinFunctions.ConvertIntegerToBoolean(fnt.Characters(i).DEFINED)


            ' With UpperEqLower set, one of two 26-slot ranges, 32 slots apart, is skipped, so
            ' each letter pair is laid out once.
            If fnt.UpperEqLower Then

                Select Case fnt.AllCase

                    Case eLetterCase.UpperCase

                        If (i >= 64 And i <= 89) Then

                            bDefined = False

                        End If

                    Case eLetterCase.LowerCase

                        If (i >= 32 And i <= 57) Then

                            bDefined = False

                        End If


                    Case Else

                End Select

            End If


            If bDefined Then

                chr = fnt.Characters(i)

                'Handle line spacing if reaching end of line
                If (ichr + chr.MAXWIDTH + fnt.LetterSpacing) > (_SCR.Width - 1) Then

                    ' When room is left, an end marker is written down the next column for
                    ' rows maxLine to maxLine + minLine, leaving maxLine on the last marked
                    ' row. Otherwise maxLine advances by minLine.
                    If ichr < (_SCR.Width - 1) Then

                        ichr += 1

                        Chr8 = Fonts.FntMgr.EndMarker

                        For el = maxLine To maxLine + minLine

                            maxLine = el
                            _SCR(ichr, maxLine).Update(Chr8)

                        Next


                    Else

                        maxLine += minLine

                    End If

                    maxLine += fnt.LineSpacing

                    If maxLine > LineSize Then

                        LineSize = maxLine

                    End If

                    ichr = 0
                    ' The row height restarts at EmptyLineHeight and grows to the tallest
                    ' glyph placed in the row.
                    minLine = fnt.EmptyLineHeight
                End If

                If minLine < chr.MAXHEIGHT Then

                    minLine = chr.MAXHEIGHT

                End If

                For sl = 0 To chr.MAXHEIGHT - 1

                    For el = 0 To chr.MAXWIDTH - 1

                        If chr.DEFINED Then

                            If fnt.FontType = eAnsiFontTypes.AnsiFont Then

                                fntcolor = fnt.CharItem(CByte(i), el, sl).FORECOLOR
                                bb = fnt.CharItem(CByte(i), el, sl).BACKCOLOR

                            Else

                                If bUseFONTColors Then


                                    fntcolor = GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor
                                    bb = GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor

                                Else

                                    fntcolor = 7
                                    bb = 0

                                End If


                            End If

                            'Set the postorn
                            ef = ichr + el
                            ' sf and ef were the bounds of the outer For loop. VB evaluates
                            ' For bounds once, so reusing them here as cell row and column
                            ' does not change the scan over glyph slots 0 to 93.
                            sf = maxLine + sl

                            If sf > LineSize Then


                                LineSize = sf

                            End If

                            Chr8 = fnt.CharItem(CByte(i), el, sl).CHARVALUE


                            'create the Ansi map record with given values
                            _SCR(ef, sf).Update(Chr8, fntcolor, bb, False)

                        Else

                            ' Setting el past the width makes Next end the column loop for an
                            ' undefined glyph.
                            el = chr.MAXWIDTH + 1

                        End If


                    Next


                Next

                ichr += (chr.MAXWIDTH) + fnt.LetterSpacing

            End If 'defined

        Next

        ' The lowest row index plus one gives the row count, plus one extra blank row. Lowest
        ' row 30 gives 32 rows.
        LineSize += 2

        PageSize = New MySize(80, LineSize)
        ' Init runs after PageSize so FontSize and the cache match the new page.
        Init()

        _trapUndo = True

        Invalidate()

    End Sub

    Public Sub LoadAnsiFont(fnt As Fonts.AnsiFont, rdonly As Boolean)

        [ReadOnly] = rdonly

        Dim i As Integer
        Dim chr As Fonts.AnsiFontCharacter
        Dim ichr, sf, ef, sl, el, minLine, maxLine As Integer
        Dim bDefined As Boolean
        Dim LineSize As Integer = 0
        Dim Chr8, bb, fntcolor As Byte
        Dim bUseFONTColors As Boolean = True

        fntcolor = 7
        Chr8 = 0
        bb = 0

        If bUseFONTColors Then
            fntcolor = GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor
            bb = GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor
        End If

        _trapUndo = False


        'Clear the screen first
        ClearScreen()


        LineSize = GlobalSupport.GlobalSupport_Media.DetermineImageHeight(fnt, 640)

        _SCR.Size = New MySize(80, LineSize)

        LineSize = -1
        minLine = fnt.EmptyLineHeight
        ichr = 0
        maxLine = 0
        chr = Nothing
        sf = 0
        ef = 93
        bDefined = True
        Chr8 = 0

        'get the Start and End char positions
        For i = sf To ef


            bDefined = fnt.Characters(i).Defined

            If fnt.UpperEqLower Then

                Select Case fnt.AllCase

                    Case eLetterCase.LowerCase

                        If (i >= 32 And i <= 57) Then

                            bDefined = False

                        End If


                    Case eLetterCase.UpperCase


                        If (i >= 64 And i <= 89) Then

                            bDefined = False

                        End If

                    Case Else

                End Select

            End If


            If bDefined Then

                chr = fnt.Characters(i)

                'Handle line spacing if reaching end of line
                If (ichr + chr.MaxWidth + fnt.LetterSpacing) > (_SCR.Width - 1) Then

                    If ichr < (_SCR.Width - 1) Then

                        ichr += 1

                        Chr8 = Fonts.FntMgr.EndMarker

                        For el = maxLine To maxLine + minLine

                            maxLine = el
                            _SCR(ichr, maxLine).Update(Chr8)

                        Next


                    Else

                        maxLine += minLine

                    End If

                    maxLine += fnt.LineSpacing

                    If maxLine > LineSize Then

                        LineSize = maxLine

                    End If

                    ichr = 0
                    minLine = fnt.EmptyLineHeight
                End If

                If minLine < chr.MaxHeight Then

                    minLine = chr.MaxHeight

                End If

                For sl = 0 To chr.MaxHeight - 1

                    For el = 0 To chr.MaxWidth - 1

                        If chr.Defined Then

                            If fnt.FontType = eAnsiFontTypes.AnsiFont Then
                                ' Same layout as the ATEFont overload. Here cell data is
                                ' indexed by row first, then column.
                                fntcolor = chr.CharData(sl)(el).ForeColor
                                bb = chr.CharData(sl)(el).BackColor
                            Else

                                If bUseFONTColors Then


                                    fntcolor = GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor
                                    bb = GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor

                                Else

                                    fntcolor = 7
                                    bb = 0

                                End If


                            End If

                            'Set the postorn
                            ef = ichr + el
                            sf = maxLine + sl

                            If sf > LineSize Then


                                LineSize = sf

                            End If

                            ' sf and ef are again reused as the cell row and column; the For
                            ' bounds above were already fixed at loop start.
                            Chr8 = chr.CharData(sl)(el).DosChar

                            'create the Ansi map record with given values
                            _SCR(ef, sf).Update(Chr8, fntcolor, bb, False)

                        Else

                            el = chr.MaxWidth + 1

                        End If


                    Next


                Next

                ichr += (chr.MaxWidth + fnt.LetterSpacing)

            End If 'defined

        Next

        LineSize += 2

        PageSize = New MySize(80, LineSize)
        Init()

        ' Undo registration is set to True after the layout, whatever it was before.
        _trapUndo = True

        Invalidate()

    End Sub

    ''' <summary>
    ''' files the current ANSI canvas out to certain file
    ''' </summary>
    ''' <param name="sFile">the file to save the canvas under</param>
    ''' <remarks>this sub will possibly lead to data losing. Check for errors may be a good idea
    ''' ( 1. file does not exist or file format is supported 2. extension changes in saving, etc.</remarks>
    Public Overloads Function SaveToFile(sFile As String, Optional iOver As Integer = 0, Optional ForceOver As Boolean = True) As String() Implements ICanvas.SaveToFile


        Dim result(2) As String

        result = GlobalSupport.GlobalSupport_Files.SaveFile(Me, sFile, iOver, ForceOver)

        ' Any status other than "-4" counts as written: the page is marked saved, FileName
        ' takes result(1), and Saved is raised with the numeric status. CInt throws if the
        ' status is not numeric.
        If result(0) <> "-4" Then

            _SCR.PageSaved()
            FileName = result(1)
            RaiseEvent Saved(Me, result(1), result(2), CInt(result(0)))

        End If

        Return result

    End Function


    ''' <summary>
    ''' Returns the page size of a stream or object
    ''' </summary>
    ''' <param name="s">the object to get the screen size copiedTo</param>
    ''' <returns>a positionobject with screen size (WidhtxHeight) </returns>
    ''' <remarks>Performs a best effort operation to retrieve the size or returns an empty object cause detection failed</remarks>
    Public Shared Function GetPageSize(s As Object) As MySize

        Dim screenSize As New MySize

        If s IsNot Nothing Then

            Dim iHeight, iWidth As Integer

            iWidth = 0
            iHeight = 0

            ' Height comes from the outer count and width from the first row only. Nothing, or
            ' an empty list, gives a default size.
            If TypeOf s Is ArrayList Then

                iHeight = s.Count

            ElseIf TypeOf s Is Object() Then

                iHeight = s.Length

            End If

            If iHeight > 0 Then

                If s(0) IsNot Nothing Then

                    If TypeOf s(0) Is ArrayList Then

                        iWidth = s(0).count

                    ElseIf TypeOf s Is Object() Or TypeOf s(0) Is ScreenChar() Then

                        iWidth = s(0).length

                    End If

                End If

            End If

            screenSize = New MySize(iWidth, iHeight)

        End If

        Return screenSize

    End Function

    ''' <summary>
    ''' Creates a new full screen data for Canvasdata class
    ''' </summary>
    ''' <param name="w">width in number of chars of the line</param>
    ''' <param name="h">return an ArrayList holding the lines</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' 
    Public Shared Function CreateNewScreen(w As Integer, h As Integer) As ArrayList

        Dim objans As New ArrayList(h)

        ' For 0 To h - 1 runs no times for h of 0 or less, giving an empty list. CreateLine
        ' behaves the same for widths below 1.
        For i As Integer = 0 To h - 1

            objans.Add(CreateLine(w))

        Next

        Return objans

    End Function

    ''' <summary>
    ''' Creates a new loine of screen data for Canvasdata class
    ''' </summary>
    ''' <param name="newwidth">width in number of chars of the line</param>
    ''' <returns>an arraylist holding ANSI data</returns>
    ''' <remarks>The Sub fills new lines with ANSI Bin values as ws blank</remarks>
    ''' 
    Public Shared Function CreateLine(newwidth As Integer) As ArrayList

        Dim line As New ArrayList(newwidth)

        For i As Integer = 1 To newwidth

            line.Add(New ScreenChar)

        Next

        Return line

    End Function


    Public Function CreateANewScreen(w As Integer, h As Integer) As Object Implements ICanvas.CreateANewScreen

        Return New ScreenCharPage(w, h)

    End Function

    Public Function CreateALine(Optional newwidth As Integer = -1) As ArrayList Implements ICanvas.CreateALine

        ' If no width supplied, just use the optimized page width
        If newwidth = -1 Then newwidth = _PageSize.Width

        Return CreateLine(newwidth)

    End Function


#End Region


#Region " Page setup and Control stuff "


    Private Sub AdjustWorkAreaSize()

        ' use the page pixel size not the autoscroll values
        AutoScrollMinSize = CType(CType(CType(PageSizeAbs, MySize), Point), Size)

        ' Every resize resets the view to the top-left corner.
        AdjustFormScrollbars(True)

        SetDisplayRectLocation(0, 0)

    End Sub

    ''' <summary>
    ''' Resizes the canvas layout to "width" and "height"
    ''' </summary>
    ''' <param name="newsize">new width and height - height can be 0</param>
    ''' <remarks>Mainly used to cutt the number of lines</remarks>
    ''' 
    Public Sub ResizePage(Optional newsize As MySize = Nothing) Implements ICanvas.ResizePage

        ' Passing Nothing reapplies the current size, which only enforces the minimum and
        ' refreshes the scroll area.
        If newsize Is Nothing Then newsize = CType(_PageSize, MySize)

        ' check new size
        If newsize.Width < _MinCanvasSize.Width Or newsize.Height < _MinCanvasSize.Height Then

            ' at least full minimum screen!
            newsize = New MySize(Math.Max(newsize.Width, _MinCanvasSize.Width),
                                 Math.Max(newsize.Height, _MinCanvasSize.Height))

        End If


        ' Building a new correct row size and content screen
        If newsize.Area = 0 Then

            ' A zero area is reachable only when the minimum size allows it. The screen page
            ' is then disposed and set to Nothing, and the scroll area is not updated.
            SyncLock Me

                _SCR.Dispose()

                _SCR = Nothing

            End SyncLock

        Else

            SyncLock Me

                If _SCR IsNot Nothing Then


                    ' An existing page is resized in place, so its undo and redo stacks and
                    ' its event wiring stay.
                    _SCR.Size = newsize


                Else

                    _SCR = New ScreenCharPage(newsize.Width, newsize.Height)

                End If

            End SyncLock

            ' injected to normalize optima all the same
            AdjustWorkAreaSize()

        End If

    End Sub

    Public Overloads Function GetVisibleRCAbs() As Rectangle

        Dim newrec As Rectangle = GetVisibleRC()

        ' Converts the 1-based cell rectangle back to pixels. (21, 21, 80, 20) with an 8x16
        ' font gives (160, 320, 640, 320).
        Dim newrecabs As New Rectangle((newrec.Left - 1) * _FontSize.Width, (newrec.Top - 1) * _FontSize.Height,
                                       (newrec.Width) * _FontSize.Width, (newrec.Height) * _FontSize.Height)


        Return newrecabs

    End Function

    Public Overloads Function GetVisibleRC() As Rectangle

        Dim rc As Rectangle
        Dim xl, xh As Integer

        Dim xscr As Double
        Dim yscr As Double

        ' The scroll position is negative, so negating it gives the pixel offset. For example,
        ' scrolled 160 px right and 320 px down with an 8x16 font gives xscr 20 and yscr 20.
        xscr = (0 - AutoScrollPosition.X) / _FontSize.Width
        yscr = (0 - AutoScrollPosition.Y) / _FontSize.Height

        ' Cells that fit the client area, rounded by CInt. A 640 px width with 8 px cells
        ' gives 80.
        xh = CInt(Me.ClientRectangle.Width / _FontSize.Width)

        ' The count is trimmed so the visible range never passes the page end. For example, 25
        ' visible rows from row 20 on a 40-row page become 20.
        If xh + xscr > PageSize.Width Then

            xh -= xh + xscr - PageSize.Width

        End If

        xl = CInt(Me.ClientRectangle.Height / _FontSize.Height)

        If xl + yscr > PageSize.Height Then

            xl -= xl + yscr - PageSize.Height

        End If

        ' The result is 1-based: X and Y are the first visible column and row plus 1. The
        ' example above yields (21, 21, 80, 20). Every consumer subtracts 1 again.
        rc = New Rectangle(CInt(xscr + 1), CInt(yscr + 1), xh, xl)

        Return rc

    End Function

    ''' <summary>
    ''' Draws a char at the specified positions characters to the screen.
    ''' </summary>
    ''' <param name="g">the canvas graphic device to draw on</param>
    ''' <param name="pos"> the position where to draw the char</param>
    ''' <param name="c">DOS Character as byte to display</param>
    ''' <param name="fc">the foreground color (Attribute)</param>
    ''' <param name="bc">the background color (Attribute)</param>
    ''' <remarks>Getting the color values from the Font class will convert the color values automaticly</remarks>
    Public Sub DrawChar(g As Graphics, pos As Point, c As Byte, fc As Byte, bc As Byte) Implements ICanvas.DrawChar

        Dim R As New Rectangle(pos.X * _FontSize.Width, pos.Y * _FontSize.Height, _FontSize.Width, _FontSize.Height)

        ' Hard spaces are drawn as a hatch instead of the glyph while ShowHardSpaces is on.
        If _ShowHardSpaces And c = _Font.Font.HardSpace Then

            Using MyBrush As New HatchBrush(HatchStyle.Wave, Color.FromArgb(192, 128, 128, 128), Color.Transparent)

                g.FillRectangle(MyBrush, R)
                MyBrush.Dispose()

            End Using

        Else

            Dim CI As Long = FontCharBuffer.CalcPosition(c, fc, bc)
            Dim chrbuff As Bitmap = FntChrBuffer(CI)

            If chrbuff Is Nothing Then

                chrbuff = New Bitmap(R.Size.Width, R.Size.Height, PixelFormat.Format32bppArgb)

                Dim g2 As Graphics = Graphics.FromImage(chrbuff)

                g2.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceOver
                g2.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
                g2.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.None
                g2.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighSpeed

                If bc < _Palette.Entries.Count Then

                    g2.Clear(_Palette.Entries(bc))

                End If

                ' _Font(fc) is the glyph sheet for one foreground color, and Bounds(c) is the
                ' glyph's source rectangle in it.
                g2.DrawImage(_Font(fc), mCharRec, _Font.Bounds(c), GraphicsUnit.Pixel)

                g2.Dispose()

                FntChrBuffer(CI) = CType(chrbuff.Clone(), Bitmap)

            End If


            g.DrawImage(chrbuff, R, mCharRec, GraphicsUnit.Pixel)

        End If

    End Sub


    Private Sub DrawAnsi(g As Graphics, visibleRec As Rectangle, visibleRecAbs As Rectangle)


        ' While suspended nothing is drawn and the blink timer is left in its current state.
        If _isSuspended Then Exit Sub

        Using MyBrush As New SolidBrush(Color.Black)

            ' Coordinates here are relative to the viewport, not to the scrolled page, so the
            ' fill always starts at 0,0.
            g.FillRectangle(MyBrush, New Rectangle(0, 0, visibleRecAbs.Width, visibleRecAbs.Height))

        End Using

        ' find blink status turn on or off
        Dim blinkCount As Long = 0

        If (GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing) AndAlso
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.UseIceColors Then

            ' With UseIceColors the blink phase is pinned Off, so no cell alternates.
            _BlinkStatus = eBlinkStatus.Off

        End If

        If _Font Is Nothing Then

            _Font = Fonts.FntMgr.CurrFont

        End If

        If (_Font IsNot Nothing) AndAlso (_SCR IsNot Nothing) Then

            Dim ix As Integer = 0
            Dim iy As Integer = 0

            ' Converts the 1-based visibleRec to 0-based rows. Top 21 with Height 20 paints
            ' rows 20 to 39.
            For winY = visibleRec.Top - 1 To visibleRec.Top + visibleRec.Height - 2

                ' Rows past the end of the screen page are skipped, but iy still advances, so
                ' later rows keep their pixel positions.
                If winY < _SCR.Height Then

                    ' Each row is composed into its own bitmap and then copied to the back
                    ' buffer in one DrawImage call.
                    Dim LineBMP As New Bitmap(mLineRec.Size.Width, mLineRec.Size.Height, PixelFormat.Format32bppArgb)
                    Dim gl As Graphics = Graphics.FromImage(LineBMP)

                    gl.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceOver
                    gl.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
                    gl.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.None
                    gl.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighSpeed

                    Dim srcLine As ScreenChar

                    For winX = visibleRec.Left - 1 To visibleRec.Left + visibleRec.Width - 2

                        srcLine = CType(Scr(winX, winY), ScreenChar)

                        Dim dstrec As New Rectangle(ix, 0, CInt(_Font.Bounds(srcLine.DosChar).Width),
                                                    CInt(_Font.Bounds(srcLine.DosChar).Height))

                        If _ShowHardSpaces And srcLine.DosChar = _Font.Font.HardSpace Then

                            Using MyBrush As New HatchBrush(HatchStyle.Wave, Color.FromArgb(192, 128, 128, 128),
                                                            Color.Transparent)

                                gl.FillRectangle(MyBrush, dstrec)
                                MyBrush.Dispose()

                            End Using

                        Else

                            ' blinkon is 0 when there are no paint settings or ice colors are
                            ' on, so blinking cells then never start the timer.
                            Dim blinkon As Integer = If(GlobalSupport.GlobalSupport_Variables.oPaintSettings Is Nothing OrElse
                                                     GlobalSupport.GlobalSupport_Variables.oPaintSettings.UseIceColors = True, 0, 1)

                            ' Counts the visible cells that have the blink attribute. The And
                            ' is a bitwise And of two 0/1 Integers.
                            If (blinkon And (If(srcLine.Blink, 1, 0))) Then blinkCount += 1

                            Dim BC As Byte = CByte(srcLine.BackColor)
                            Dim FC As Byte = CByte(srcLine.ForeColor((_BlinkStatus = eBlinkStatus.On And
                                                                      (Not ASCIIMode))))

                            ' In ASCII mode every cell is drawn as foreground 7 on background
                            ' 0, whatever its stored attributes.
                            If ASCIIMode Then BC = 0 : FC = 7

                            ' The cache key combines character, foreground and background. A
                            ' cell bitmap is rendered once per combination and reused for
                            ' every later cell with the same key.
                            Dim ci As Long = FontCharBuffer.CalcPosition(srcLine.DosChar, FC, BC)

                            Dim chrbuff As Bitmap = FntChrBuffer(ci)

                            If chrbuff Is Nothing Then

                                chrbuff = New Bitmap(dstrec.Size.Width, dstrec.Size.Height, PixelFormat.Format32bppArgb)

                                Dim g2 As Graphics = Graphics.FromImage(chrbuff)

                                g2.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceOver
                                g2.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
                                g2.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.None
                                g2.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighSpeed

                                ' A background index outside the palette leaves the cell
                                ' bitmap transparent, so the black fill shows through.
                                If BC < _Palette.Entries.Count Then

                                    g2.Clear(_Palette.Entries(BC))

                                End If

                                g2.DrawImage(_Font(FC), mCharRec, _Font.Bounds(srcLine.DosChar), GraphicsUnit.Pixel)

                                g2.Dispose()

                                ' The cache keeps a clone. The local bitmap is only used to
                                ' draw this cell.
                                FntChrBuffer(ci) = CType(chrbuff.Clone(), Bitmap)

                            End If

                            gl.DrawImage(chrbuff, dstrec, mCharRec, GraphicsUnit.Pixel)


                        End If

                        ' Columns advance by the font cell width, even though dstrec takes its
                        ' size from the glyph bounds.
                        ix += _FontSize.Width

                    Next

                    gl.Dispose()

                    Dim mLine As New Rectangle(0, iy, visibleRecAbs.Width, mLineRec.Height)
                    g.DrawImage(LineBMP, mLine, New Rectangle(0, 0, visibleRecAbs.Width, mLine.Height),
                                GraphicsUnit.Pixel)
                    LineBMP.Dispose()

                End If

                ix = 0
                iy += _FontSize.Height

            Next

            ' The blink timer runs only while at least one blinking cell is in view. After
            ' scrolling them out, the next paint stops it.
            If blinkCount > 0 Then

                BlinkTimer.Enabled = True

            Else

                BlinkTimer.Enabled = False

            End If

        End If


    End Sub


    Private Sub DrawGrid(g As Graphics, visibleRec As Rectangle, visibleRecAbs As Rectangle)

        ' The grid, baseline and cursor are never drawn on read-only pages.
        If [ReadOnly] Or _isSuspended Then Exit Sub

        Using p As New Pen(New SolidBrush(Color.FromArgb(128, 128, 128, 128)), 1)

            Dim lx As Integer
            Dim ly As Integer

            ' The inclusive loop draws Width + 1 lines, so the right edge of the last column
            ' also gets a line.
            For lx = 0 To visibleRec.Width
                g.DrawLine(p, New Point(lx * _FontSize.Width, 0), New Point(lx * _FontSize.Width, visibleRecAbs.Height))
            Next

            For ly = 0 To visibleRec.Height
                g.DrawLine(p, New Point(0, ly * _FontSize.Height), New Point(visibleRecAbs.Width, ly * _FontSize.Height))
            Next

        End Using

    End Sub

    ''' <summary>
    ''' Draws a baseline into the canvas
    ''' </summary>
    ''' <param name="g">The canvas grapichcs device</param>
    ''' <param name="visibleRec">the record to draw in</param>
    ''' <param name="visibleRecAbs">the posible overflow in real pixels</param>
    ''' <remarks>Mainly used to indicate a line position for proper editing of characters.
    ''' Works simmilarely to Gridlines
    ''' </remarks>
    Private Sub DrawBaseLine(g As Graphics, visibleRec As Rectangle, visibleRecAbs As Rectangle)

        If [ReadOnly] Or _isSuspended Then Exit Sub


        ' test or baseline is in visible area
        If visibleRec.Contains(New Point(visibleRec.X, _BaseLine)) Then

            ' Baseline color nad end position
            Using p As New Pen(New SolidBrush(Color.FromArgb(164, 164, 164, 192)), 1)

                ' Pixel row of the baseline relative to the viewport. Baseline 30 with Top 21
                ' and a 16 px font gives (30 - 20) x 16 = 160.
                Dim lx As Integer = (_BaseLine - (visibleRec.Top - 1)) * _FontSize.Height

                ' draw the baseline
                g.DrawLine(p, New Point(0, lx), New Point(visibleRecAbs.Width, lx))

            End Using

        End If


    End Sub


    Private Sub DrawCursor(g As Graphics, visibleRec As Rectangle, visibleRecAbs As Rectangle)

        If [ReadOnly] Or _isSuspended Then Exit Sub

        'Convert the cursor location to the display location
        Dim p As New Point((CursorLocation.X - (visibleRec.Left - 1)) * _FontSize.Width,
                           (CursorLocation.Y - (visibleRec.Top - 1)) * _FontSize.Height)

        ' to make drawing easier
        Using MyBrush As New SolidBrush(Color.FromArgb(96, 0, 0, 0))


            Using MyPen As New Pen(MyBrush, 1)

                g.DrawRectangle(MyPen, New Rectangle(p, CType(CType(_FontSize, MySize), Size)))

                MyPen.Dispose()

            End Using

            MyBrush.Dispose()

        End Using


        Using mybrush As New SolidBrush(Color.FromArgb(192, 255, 255, 255))

            Using mypen As New Pen(mybrush, 3)

                ' A 3-pixel light bar 3 pixels above the cell bottom, drawn over the dark cell
                ' outline.
                g.DrawLine(mypen, New Point(p.X, p.Y + _FontSize.Height - 3),
                           New Point(p.X + _FontSize.Width, p.Y + _FontSize.Height - 3))

                mypen.Dispose()

            End Using

            mybrush.Dispose()

        End Using

    End Sub

    Public Sub evt_FrameCreated(Sender As Object, Frame As Bitmap)

        FrameCreated(Sender, Frame)

    End Sub

    Private Sub FrameCreated(Sender As Object, Frame As Bitmap) Handles _oAnsi.FrameCreated

        ' Each animation frame replaces LoadingImage. imgrec is taken from the first frame
        ' only, so later frames are drawn within that rectangle.
        LoadingImage = Frame

        If LoadingImage IsNot Nothing Then

            If imgrec Is Nothing Then

                imgrec = New Rectangle(0, 0, LoadingImage.Width, LoadingImage.Height)

            End If

        End If

        Invalidate()

        Dim oHwnd As IntPtr = Win32Imports.GetWindowDC(Handle)

        Win32Imports.SendMessage(Handle, eMessages.WM_PAINT, CType(oHwnd, Integer), 0)

        Win32Imports.ReleaseDC(Handle, oHwnd)
        ' Pumps messages so the frame can paint while the loader is still running on this
        ' thread.
        Application.DoEvents()

        RaiseEvent ImageUpdated(Me, EventArgs.Empty)

        BlinkTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' eventhadler to handle drawing operations on the canvas
    ''' </summary>
    ''' <param name="pe">general paint event handler</param>
    ''' <remarks>Drawing is a layered call and invokes from the background to the foreground</remarks>
    Protected Overrides Sub OnPaint(pe As PaintEventArgs)

        ' Paint precedence: the loading image, then the loading text, then the canvas.
        ' Everything goes to the back buffer and is copied to the screen once.
        If LoadingImage IsNot Nothing Then

            ManagedBackBuffer.Graphics.Clear(BackColor)

            ' imgrec is both source and destination, so the frame is drawn 1:1 at the top-left
            ' corner.
            ManagedBackBuffer.Graphics.DrawImage(LoadingImage, If(imgrec Is Nothing, Nothing, CType(imgrec, Rectangle)),
                                                 If(imgrec Is Nothing, Nothing, CType(imgrec, Rectangle)),
                                                 GraphicsUnit.Pixel)

        ElseIf _isLoading Then

            Using oFont As New Font("Courier New", 25, FontStyle.Bold, GraphicsUnit.Pixel)

                Dim drawarea As Rectangle = GetVisibleRCAbs()

                ManagedBackBuffer.Graphics.Clear(BackColor)

                Using MyBrush As New SolidBrush(Color.Black)

                    ManagedBackBuffer.Graphics.FillRectangle(MyBrush, drawarea)

                End Using

                TextRenderer.DrawText(ManagedBackBuffer.Graphics, "Loading ...", oFont,
                                      New Rectangle(20, 20, drawarea.Width - 20, drawarea.Height - 20), Color.Yellow)

            End Using


        Else

            ManagedBackBuffer.Graphics.CompositingMode = CompositingMode.SourceOver
            ManagedBackBuffer.Graphics.CompositingQuality = CompositingQuality.HighSpeed
            ManagedBackBuffer.Graphics.PixelOffsetMode = PixelOffsetMode.None
            ManagedBackBuffer.Graphics.SmoothingMode = SmoothingMode.None
            ManagedBackBuffer.Graphics.TextContrast = 0

            ManagedBackBuffer.Graphics.Clear(BackColor)

            Dim drawarea As Rectangle = GetVisibleRC()
            Dim drawareaabs As Rectangle = GetVisibleRCAbs()


            ' The layers are drawn back to front: cells, grid, baseline, cursor, then the
            ' active tool's overlay.
            DrawAnsi(ManagedBackBuffer.Graphics, drawarea, drawareaabs)

            If _ShowGrid Then DrawGrid(ManagedBackBuffer.Graphics, drawarea, drawareaabs)

            ' draw the baseline object
            If (_ShowBaseLine) And (_BaseLine > 0) Then DrawBaseLine(ManagedBackBuffer.Graphics, drawarea, drawareaabs)

            If CursorInVisibleArea() Then DrawCursor(ManagedBackBuffer.Graphics, drawarea, drawareaabs)


            If (GlobalSupport.GlobalSupport_Variables.oEditTools IsNot Nothing) AndAlso
                (GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing) Then

                Dim Tool As IEditTool = GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(
                    GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool)

                If Tool IsNot Nothing Then

                    Tool.PaintEventHandler(Me, GlobalSupport.GlobalSupport_Variables.oPaintSettings,
                                           ManagedBackBuffer.Graphics, drawarea, drawareaabs)

                End If

            End If

        End If

        Try

            ' A failure while copying the back buffer to the screen is ignored; the next paint
            ' draws again.
            ManagedBackBuffer.Render(pe.Graphics)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Resumes any layout stuff previously outstanding
    ''' </summary>
    ''' <param name="perflayout"></param>
    ''' <remarks></remarks>
    '''
    Public Overloads Sub ResumeLayout(Optional perflayout As Boolean = False)

        ' This overload also clears _isSuspended. Since that is a single flag, not a count, an
        ' inner ResumeLayout re-enables painting even while an outer suspension is still open.
        ResumeControlLayout()
        MyBase.ResumeLayout(perflayout)

    End Sub

    ''' <summary>
    ''' stopps any layout operration
    ''' </summary>
    ''' <remarks></remarks>
    '''
    Public Overloads Sub SuspendLayout()

        ' Sets _isSuspended and _PauseTimer before the base suspension, so Invalidate becomes
        ' a no-op from here on.
        SuspendControlLayout()
        MyBase.SuspendLayout()

    End Sub

    Public Sub RedrawCollection(lstUpdate As List(Of Point), cursorloc As Point) Implements ICanvas.RedrawCollection

        ' An empty list changes nothing and does not mark the page as changed.
        If lstUpdate.Count > 0 Then

            UnsavedChanges = True

            _SCR.RedrawCollection(lstUpdate, cursorloc)

            Invalidate()

        End If

    End Sub

    Protected Overrides Sub OnScroll(se As ScrollEventArgs)

        If se.OldValue <> se.NewValue Then

            If se.ScrollOrientation = System.Windows.Forms.ScrollOrientation.VerticalScroll Then

                Dim scrrest As Integer = se.NewValue Mod _FontSize.Height

                If scrrest <> 0 Then

                    ' Scrolling up subtracts the remainder, so 37 pixels with 16-pixel cells
                    ' becomes 32, the top of a whole row; scrolling down adds the rest of the
                    ' row, so 37 becomes 48.
                    If se.OldValue > se.NewValue Then
                        se.NewValue -= scrrest
                    Else
                        se.NewValue += _FontSize.Height - scrrest
                    End If

                    ' The AutoScrollPosition getter returns negative offsets, but the setter
                    ' takes positive ones. The other axis is therefore passed as 0 minus its
                    ' current value to keep it where it is.
                    AutoScrollPosition = New Point(0 - AutoScrollPosition.X, se.NewValue)
                    Invalidate()

                End If

            ElseIf se.ScrollOrientation = System.Windows.Forms.ScrollOrientation.HorizontalScroll Then

                Dim scrrest As Integer = se.NewValue Mod _FontSize.Width

                If scrrest <> 0 Then

                    If se.OldValue > se.NewValue Then
                        se.NewValue -= scrrest
                    Else
                        se.NewValue += _FontSize.Width - scrrest
                    End If

                    AutoScrollPosition = New Point(se.NewValue, 0 - AutoScrollPosition.Y)
                    Invalidate()

                End If


            End If

        End If


    End Sub

    ''' <summary>
    ''' eventhandler to control up changes and "adjustment" of the display to adjust canvas to next font size borders
    ''' </summary>
    ''' <param name="e">event argument for general size changes</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnSizeChanged(e As EventArgs)

        Dim h As Integer = Height
        Dim w As Integer = Width


        ' When the page is taller than the client area, a vertical scroll bar appears, and its
        ' width is reserved before snapping.
        If (CType(_PageSize, MySize) * CType(_FontSize, MySize)).Height > ClientRectangle.Height Then

            ' show scrolled so chx has scrollbar
            w -= SystemInformation.VerticalScrollBarWidth

        End If

        If (CType(_PageSize, MySize) * CType(_FontSize, MySize)).Width > ClientRectangle.Width Then

            h -= SystemInformation.HorizontalScrollBarHeight

        End If

        ' Snaps to whole cells by rounding. A 410 px height with a 16 px font gives 26 x 16 =
        ' 416.
        h = _FontSize.Height * CInt(h / _FontSize.Height)
        w = _FontSize.Width * CInt(w / _FontSize.Width)

        ' now DoubleCheck for full sizing data again
        Dim vborder As Integer = (CType(_PageSize, MySize) * CType(_FontSize, MySize)).Height - ClientRectangle.Height

        ' vborder is page pixel height minus client height. A positive value means scrolling
        ' is needed, so the scroll bar width is added back.
        If vborder > 0 Then

            ' show scrolled so chx has scrollbar
            w = w + SystemInformation.VerticalScrollBarWidth

        ElseIf vborder < 0 - _FontSize.Height Then

            ' we are over big one line!
            Dim vLine As Integer = CInt(Math.Floor(Math.Abs(vborder / _FontSize.Height)) + _PageSize.Height)

            ResizePage(New MySize(_PageSize.Width, vLine))

        End If


        If (CType(_PageSize, MySize) * CType(_FontSize, MySize)).Width > ClientRectangle.Width Then

            h += SystemInformation.HorizontalScrollBarHeight


        End If

        ' only change the size when it has done .. A docked page keeps the size its dock gives it.
        If (Width <> w Or Height <> h) AndAlso Dock = DockStyle.None Then

            ' Setting Size raises OnSizeChanged again. The second pass finds the size already
            ' snapped and reaches the base handler.
            Size = CType(New Point(w, h), Size)

        Else

            MyBase.OnSizeChanged(e)

        End If

        ' buffered device context
        If ManagedBackBuffer IsNot Nothing Then ManagedBackBuffer.Dispose()


        ' A new buffer context and back buffer are created on every size change, so the buffer
        ' always matches Size.
        GraphicManager = New BufferedGraphicsContext()

        ' A page laid out to no size yet (a hidden or tiny docked page) gets its buffer once it
        ' has one: Mono's GDI+ makes no 0-pixel bitmap.
        If Width > 0 AndAlso Height > 0 Then
            Using bmpTarget As New Bitmap(1, 1), MyGraphic As Graphics = Graphics.FromImage(bmpTarget)

                ManagedBackBuffer = GraphicManager.Allocate(MyGraphic, New Rectangle(New Point(0, 0), Size))

            End Using
        End If


    End Sub

    ''' <summary>
    ''' Four Integers in the order left, top, right, bottom, so it can be marshalled to and from
    ''' the rectangle in the sizing message. VB structures use sequential layout by default.
    ''' </summary>
    Public Structure Rect
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' For message &H214 on this window, LParam points to a Rect in screen pixels. Its
        ' height and width are snapped to whole cells and written back, so the window can only
        ' be dragged to sizes that fit full characters.
        If (m.Msg = &H214) And m.HWnd.Equals(Me.Handle) Then

            Dim r As Rect = CType(System.Runtime.InteropServices.Marshal.PtrToStructure(m.LParam, GetType(Rect)),
                                  Rect)
            Dim w, h As Integer

            h = r.bottom - r.top
            w = r.right - r.left

            h = _FontSize.Height * CInt(h / _FontSize.Height)
            w = _FontSize.Width * CInt(w / _FontSize.Width)

            ' For WParam 3, 4 or 5 the top edge moves and the bottom stays put; for any other
            ' value the bottom edge moves. For example, a 410-pixel drag with a 16-pixel font
            ' becomes 416 (25.625 rounds to 26 cells).
            If (m.WParam.ToInt32 = 3) Or (m.WParam.ToInt32 = 4) Or (m.WParam.ToInt32 = 5) Then
                r.top = r.bottom - h
            Else
                r.bottom = r.top + h
            End If

            ' For WParam 1, 4 or 7 the left edge moves and the right stays put; for any other
            ' value the right edge moves. CInt rounds half to even, so 12.5 cells becomes 12.
            If (m.WParam.ToInt32 = 1) Or (m.WParam.ToInt32 = 4) Or (m.WParam.ToInt32 = 7) Then
                r.left = r.right - w
            Else
                r.right = r.left + w
            End If

            ' The snapped Rect is copied back into the same LParam buffer before the base
            ' WndProc runs, so the base handling sees the adjusted bounds.
            System.Runtime.InteropServices.Marshal.StructureToPtr(r, m.LParam, True)

        End If

        MyBase.WndProc(m)

    End Sub

    Public Shadows Function PointToScreen(p As Point) As Point Implements ICanvas.PointToScreen

        Return MyBase.PointToScreen(p)

    End Function
    ''' <summary>
    ''' Disposes the Page
    ''' </summary>
    ''' <param name="disposing"></param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)

        If disposing Then

            ' graphic manager only used by Canvas
            Try

                If ManagedBackBuffer IsNot Nothing Then ManagedBackBuffer.Dispose()

            Catch ex As Exception

            End Try

        End If

        Try

        Finally

            MyBase.Dispose(disposing)

        End Try


    End Sub

    Private Sub PaintLoading_CustomDrawControlGraphics()

        ' The window DC covers the whole window, including the non-client area. It is released
        ' right after drawing.
        Dim oHwnd As IntPtr = Win32Imports.GetWindowDC(Handle)
        Using g As Graphics = Graphics.FromHdc(oHwnd)

            Using oFont As New Font("Courier New", 25, FontStyle.Bold, GraphicsUnit.Pixel)

                g.Clear(Color.Black)
                TextRenderer.DrawText(g, "Loading ...", oFont,
                                      New Rectangle(ClientRectangle.X + 20, ClientRectangle.Y + 20, ClientRectangle.Width - 20,
                                                    ClientRectangle.Height - 20), Color.Yellow)

            End Using

        End Using

        Win32Imports.ReleaseDC(Handle, oHwnd)

    End Sub

#End Region


#Region " Convert helper functions "

    ''' <summary>
    ''' Forwards to the shared toAnsiCanvas; scr receives the resized page.
    ''' </summary>
    Public Overloads Sub ConverttoAnsiCanvas(ans As FileTypeANS, ByRef scr As ICanvas) Implements ICanvas.ConverttoAnsiCanvas

        toAnsiCanvas(ans, scr)

    End Sub

    Public Shared Sub toAnsiCanvas(ans As FileTypeANS, ByRef scr As ICanvas)

        ' The source is indexed (row)(column) while Scr takes (column, row). The canvas is
        ' resized to the source first, so every target cell exists. An empty source leaves the
        ' canvas unchanged.
        Dim ansHeight = ans.ScreenCanvas.Height
        Dim ansWidth = ans.ScreenCanvas.Width

        ' actually depicted and drawable
        If (ansHeight > 0 AndAlso ansWidth > 0) Then

            scr.ResizeAnsi(ansWidth, ansHeight)

            For l = 0 To ansHeight - 1

                For c = 0 To ansWidth - 1

                    scr.Scr(c, l).Clone(ans.ScreenCanvas(l)(c))

                Next

            Next

        End If

    End Sub

    ''' <summary>
    ''' redraws the image data directly on control from buffer
    ''' </summary>
    ''' <remarks>Drawing full control needs usually a repaint</remarks>
    ''' 
    Public Sub RedrawImage() Implements ICanvas.RedrawImage

    End Sub

    ''' <summary>
    ''' Resises the canvas layout to "width" and "height"
    ''' </summary>
    ''' <param name="w">therequired number of chars / width</param>
    ''' <param name="h">the required lines / height</param>
    ''' <param name="bReDraw">internal used parameter to force redrawing image data on a character based semi graphic screen</param>
    ''' <param name="bAdjustDefDisplaySize">indicator, if the resizing operation should also resize the font so the right value will appear on screen
    ''' or the lines per screen initially defined by _ScreenSize.Height</param>
    ''' <remarks></remarks>
    ''' 
    Public Sub ResizeAnsi(w As Integer, h As Integer, Optional bReDraw As Boolean = False,
                          Optional bAdjustDefDisplaySize As Boolean = False) _
        Implements ICanvas.ResizeAnsi

        ResizePage(New MySize(w, h))

    End Sub

    ''' <summary>
    ''' Resumes the current layout enforcing resumption of all painting functions
    ''' </summary>
    Public Sub ResumeControlLayout() Implements ICanvas.ResumeControlLayout

        ' _PauseTimer is cleared together with the suspension, so a paused timer also resumes
        ' here.
        _isSuspended = False
        _PauseTimer = False

        Invalidate()

    End Sub

    ''' <summary>
    ''' Suspend all operations until layout is receiving calls to resume ( see <c>Sub ResumeLayout</c> )
    ''' </summary>
    Public Sub SuspendControlLayout() Implements ICanvas.SuspendControlLayout

        _PauseTimer = True
        _isSuspended = True

    End Sub

    ''' <summary>
    ''' Sets the scroll positions of the underlying Scrollcontrol Bars to the indicated values
    ''' </summary>
    ''' <param name="pos">The Scroll values to be set to the formesrpective Scrollbars</param>
    ''' <remarks>events may call subroutines with NO impact as scroll positions are already in sch state</remarks>
    Public Sub UpdateScrollBars(pos As Point) Implements ICanvas.UpdateScrollBars

        AutoScrollPosition = pos

        Invalidate()

        ' Runs the snapping in OnScroll after the position is set directly.
        OnScroll(New ScrollEventArgs(ScrollEventType.ThumbPosition, 0))

    End Sub

    ''' <summary>
    ''' Returns whether the cursor is inside the current viewable area
    ''' </summary>
    ''' <returns>True if its inside the current viewable area, False otherwise</returns>
    Public Function CursorInVisibleArea() As Boolean Implements ICanvas.CursorInVisibleArea

        Dim visibleAreaRect As Rectangle = GetVisibleRC()
        ' The cursor is 0-based while GetVisibleRC is 1-based, hence the +1. Cursor (20, 20)
        ' is inside a visible rectangle starting at (21, 21).
        Dim cursorPoint = New Point(_CursorLocation.X + 1, _CursorLocation.Y + 1)

        If visibleAreaRect.Contains(cursorPoint) = True Then
            Return True

        Else
            Return False

        End If

    End Function

    Public Overloads Function ColorsUsed() As Byte(,) Implements ICanvas.ColorsUsed

        Return _SCR.ColorsUsed()

    End Function

    Public Overloads Function LinesUsed(Optional bForceUpdate As Boolean = False) _
        As Long Implements ICanvas.LinesUsed

        Return _SCR.LinesUsed(bForceUpdate)

    End Function

    Public Overloads Function ColumnsUsed(
        Optional bForceUpdate As Boolean = False) As Integer Implements ICanvas.ColumnsUsed

        Return _SCR.ColumnsUsed(bForceUpdate)

    End Function

#End Region


#Region " Controls upakte functions "

    '''<summary>
    ''' Handles the MouseLeave <paramref name="e">event</paramref>.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)

        MyBase.OnMouseLeave(e)


        ' The default cursor is restored on leave, so a tool cursor does not stay over other
        ' controls.
        Cursor = Cursors.Default

        If (GlobalSupport.GlobalSupport_Variables.oEditTools Is Nothing) Or
            (GlobalSupport.GlobalSupport_Variables.oPaintSettings Is Nothing) Then
            Exit Sub

        End If

        Dim Tool As IEditTool = GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool)

        If Tool IsNot Nothing Then

            ' The tool's event code is 6 here, 5 on enter, 2 on mouse down, 4 on move and 3 on
            ' mouse up. Mouse leave is passed on even for read-only pages.
            Tool.MouseEventHandler(Me, 6, New Point(0, 0), MouseButtons.None, _SCR,
                                   GlobalSupport.GlobalSupport_Variables.oPaintSettings)

        End If

    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)

        MyBase.OnMouseEnter(e)

        If [ReadOnly] Then Exit Sub


        If (GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing) AndAlso
            (Not Object.Equals(GlobalSupport.GlobalSupport_Variables.oPaintSettings.GlobalCursor, Cursor) And
            (GlobalSupport.GlobalSupport_Variables.oPaintSettings.GlobalCursor IsNot Nothing)) Then

            ' The global tool cursor is applied only when it is set and differs from the
            ' current one.
            Cursor = GlobalSupport.GlobalSupport_Variables.oPaintSettings.GlobalCursor

        End If


        CtrlType = eControlType.Mouse

        If (GlobalSupport.GlobalSupport_Variables.oEditTools Is Nothing) Or
            (GlobalSupport.GlobalSupport_Variables.oPaintSettings Is Nothing) Then
            Exit Sub
        End If

        Dim Tool As IEditTool = GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool)

        If Tool IsNot Nothing Then

            Tool.MouseEventHandler(Me, 5, New Point(0, 0), MouseButtons.None, _SCR,
                                   GlobalSupport.GlobalSupport_Variables.oPaintSettings)

        End If

    End Sub

    ''' <summary>
    ''' Handles the <paramref name="e">MouseWheel</paramref> event.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)

        ' Delta is 120 per wheel notch. One notch down with 3 lines per notch gives -120 x 3 /
        ' 120 = 3 rows, which is 48 px with a 16 px font.
        Dim iTopScroll = CInt((0 - e.Delta) * SystemInformation.MouseWheelScrollLines / 120)
        Dim iScroll = iTopScroll * _FontSize.Height

        If iScroll <> 0 Then

            CtrlType = eControlType.Mouse

            ' The vertical offset is clamped at 0. MyBase.OnMouseWheel is not called, so the
            ' built-in wheel scrolling does not also move the view.
            AutoScrollPosition = New Point(0 - AutoScrollPosition.X, Math.Max(0 - AutoScrollPosition.Y + iScroll, 0))

            Invalidate()

        End If
    End Sub

    ''' <summary>
    ''' Handles the MouseDown <paramref name="e">event</paramref>.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)

        If [ReadOnly] Then Exit Sub


        ' Any click marks this page active and focuses it before the tool handles the click.
        If Not isActiveCanvas Then isActiveCanvas = True
        If Not Focused Then Focus()

        CtrlType = eControlType.Mouse

        If Me.ClientRectangle.Contains(e.Location) Then

            If (GlobalSupport.GlobalSupport_Variables.oEditTools Is Nothing) Or
                (GlobalSupport.GlobalSupport_Variables.oPaintSettings Is Nothing) Then
                Exit Sub
            End If

            Dim Tool As IEditTool = GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(
                GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool)

            If Tool IsNot Nothing AndAlso isOnCells(e.Location) Then

                bMouseAction = True
                Tool.MouseEventHandler(Me, 2, e.Location, e.Button, _SCR,
                                       GlobalSupport.GlobalSupport_Variables.oPaintSettings)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles the <paramref name="e">MouseMove</paramref>
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)

        If [ReadOnly] Then Exit Sub


        If Not isActiveCanvas Then

            isActiveCanvas = True

        End If

        ' Repeated move messages at the same point are ignored, so tools see each position
        ' only once.
        If e.Location.Equals(_OldMousePosition) = False Then

            _OldMousePosition = e.Location

            ' only call if other as last call
            CtrlType = eControlType.Mouse

            If Me.ClientRectangle.Contains(e.Location) Then

                If (GlobalSupport.GlobalSupport_Variables.oEditTools Is Nothing) Or
                    (GlobalSupport.GlobalSupport_Variables.oPaintSettings Is Nothing) Then
                    Exit Sub
                End If

                Dim Tool As IEditTool = GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(
                    GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool)

                If Tool IsNot Nothing AndAlso (bMouseAction OrElse isOnCells(e.Location)) Then

                    Tool.MouseEventHandler(Me, 4, OnCells(e.Location), e.Button, _SCR,
                                           GlobalSupport.GlobalSupport_Variables.oPaintSettings)

                End If

            Else

                Console.WriteLine("Mouse outside client rec: " & e.Location.ToString & " / " &
                                  ClientRectangle.ToString)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles the MouseClick <paramref name="e">event</paramref>: the tool gets code 1.
    ''' </summary>
    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)

        MyBase.OnMouseClick(e)

        If [ReadOnly] Then Exit Sub

        If (GlobalSupport.GlobalSupport_Variables.oEditTools Is Nothing) Or
            (GlobalSupport.GlobalSupport_Variables.oPaintSettings Is Nothing) Then
            Exit Sub
        End If

        Dim Tool As IEditTool = GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool)

        If Tool IsNot Nothing AndAlso isOnCells(e.Location) Then

            Tool.MouseEventHandler(Me, 1, e.Location, e.Button, _SCR,
                                   GlobalSupport.GlobalSupport_Variables.oPaintSettings)

        End If

    End Sub

    ''' <summary>
    ''' Handles the MouseUp <paramref name="e">event</paramref>.
    ''' </summary>
    '''
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)

        If [ReadOnly] Then Exit Sub


        If Not isActiveCanvas Then isActiveCanvas = True

        If Me.ClientRectangle.Contains(e.Location) Then

            If (GlobalSupport.GlobalSupport_Variables.oEditTools Is Nothing) Or
                (GlobalSupport.GlobalSupport_Variables.oPaintSettings Is Nothing) Then
                Exit Sub
            End If

            Dim Tool As IEditTool = GlobalSupport.GlobalSupport_Variables.oEditTools.ToolByID(
                GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool)

            If Tool IsNot Nothing AndAlso (bMouseAction OrElse isOnCells(e.Location)) Then

                Tool.MouseEventHandler(Me, 3, OnCells(e.Location), e.Button, _SCR,
                                       GlobalSupport.GlobalSupport_Variables.oPaintSettings)

            End If
            bMouseAction = False

        End If

    End Sub

    ''' <summary>
    ''' True where the point lies on the page's cells: a press or click outside the page reaches no tool.
    ''' </summary>
    Private Function isOnCells(pt As Point) As Boolean
        Return OnCells(pt) = pt
    End Function

    ''' <summary>
    ''' The point on the nearest cell: a drag that leaves the page moves and ends at its edge.
    ''' </summary>
    Private Function OnCells(pt As Point) As Point
        Dim r As New Rectangle(AutoScrollPosition, CType(CType(CType(PageSizeAbs, MySize), Point), Size))
        Return New Point(Math.Max(r.Left, Math.Min(pt.X, r.Right - 1)), Math.Max(r.Top, Math.Min(pt.Y, r.Bottom - 1)))
    End Function

    ''' <summary>
    ''' Mouse input of a picture laid on the page (AnsiPicture), handled as the page's own.
    ''' </summary>
    Friend Sub canvas_Click(ByVal sender As Object, ByVal e As MouseEventArgs)
        OnMouseClick(e)
    End Sub

    Friend Sub canvas_mousedown(ByVal sender As Object, ByVal e As MouseEventArgs)
        OnMouseDown(e)
    End Sub

    Friend Sub canvas_Mouseup(ByVal sender As Object, ByVal e As MouseEventArgs)
        OnMouseUp(e)
    End Sub

    Friend Sub canvas_Mousemove(ByVal sender As Object, ByVal e As MouseEventArgs)
        OnMouseMove(e)
    End Sub

#End Region


#Region " Cursor handeling "

    Public Sub IncrementCursorPosition(Optional ByVal pos As Integer = 1) Implements ICanvas.IncrementCursorPosition

        Dim pt As Point = CursorLocation

        pt = New Point(pt.X + pos, pt.Y) ' Move By


        ' Only a single-step advance wraps to the next line. Larger steps stop at the last
        ' column: from column 77 with pos 5 on an 80-wide page, the cursor lands on 79.
        If pt.X > (PageSize.Width - 1) Then
            If pos = 1 Then ' forward by 1 only
                pt.X = 0 ' pos To Line start
                pt.Y += 1 ' Next line

                ' Stepping past the last cell of the last row grows the page by one row, so
                ' the cursor always sits on an existing cell.
                If pt.Y > (PageSize.Height - 1) Then
                    ' Resize screen

                    ResizePage(New MySize(PageSize.Width, PageSize.Height + 1))
                End If
            Else
                pt.X = PageSize.Width - 1
            End If
        End If

        CursorLocation = pt

    End Sub

    Public Sub DecrementCursorPosition(Optional ByVal pos As Integer = 1) Implements ICanvas.DecrementCursorPosition

        Dim pt As Point = _CursorLocation

        ' Underflow on row 0 does nothing. On later rows, pos 1 wraps to the last column of
        ' the previous row, and larger steps go to column 0 of the same row.
        If (pt.X - pos) < 0 Then

            If pt.Y <> 0 Then
                CursorLocation = If(pos = 1, New Point(PageSize.Width - 1, pt.Y - 1), New Point(0, pt.Y))
            End If

        Else
            CursorLocation = New Point(pt.X - pos, pt.Y)
        End If

    End Sub

    ''' <summary>
    ''' Sets the cursor position to the beginning of a line
    ''' </summary>
    '''
    Public Sub CursorBeginOfLine() Implements ICanvas.CursorBeginOfLine

        CursorLocation = New Point(0, _CursorLocation.Y)

    End Sub

    ''' <summary>
    ''' Sets the cursor position to the end of screen data
    ''' </summary>
    '''
    Public Sub CursorEnd() Implements ICanvas.CursorEnd

        CursorLocation = New Point(PageSize.Width - 1, PageSize.Height - 1)

    End Sub

    ''' <summary>
    ''' Sets the cursor position to the end of a line
    ''' </summary>
    '''
    Public Sub CursorEndOfLine() Implements ICanvas.CursorEndOfLine

        CursorLocation = New Point(PageSize.Width - 1, _CursorLocation.Y)

    End Sub

    ''' <summary>
    ''' Sets the cursor position to the first line and column of the screen data or the first column - current line to edit
    ''' </summary>
    '''
    Public Sub CursorHome() Implements ICanvas.CursorHome

        CursorLocation = New Point(0, 0)

    End Sub

    ''' <summary>
    ''' Moves the cursor down 1 or several lines back - resizes the data array if nessessary to store cursor information
    ''' </summary>
    ''' <param name="num">The number of lines to go forward</param>
    '''
    Public Sub CursorLineDown(Optional num As Integer = 1) Implements ICanvas.CursorLineDown

        Dim pt As Point = _CursorLocation

        If pt.Y <> (PageSize.Height - 1) Then

            ' The cursor is clamped to the last row; the page is not resized here.
            If (pt.Y + num) > (PageSize.Height - 1) Then

                CursorLocation = New Point(pt.X, PageSize.Height - 1)

            Else

                CursorLocation = New Point(pt.X, pt.Y + num)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves the cursor up 1 or several lines back -
    ''' </summary>
    ''' <param name="num">The number of lines to go back</param>
    '''
    Public Sub CursorLineUp(Optional num As Integer = 1) Implements ICanvas.CursorLineUp

        Dim pt As Point = _CursorLocation

        If pt.Y <> 0 Then

            CursorLocation = If((pt.Y - num) < 0, New Point(pt.X, 0), New Point(pt.X, pt.Y - num))

        End If

    End Sub

    ''' <summary>
    ''' Moves the cursor down 1 screen height - resizes the data array if nessessary to store cursor information
    ''' </summary>
    ''' <remarks>Goes down no more than 1 screen height or to the end of lines</remarks>
    ''' 
    Public Sub PageDown() Implements ICanvas.PageDown

        Dim iLines As Integer = PageSize.Height - 1
        ' Rows per screen minus one, rounded by CInt. A 400 px client with a 16 px font gives
        ' 24, so a page jump moves 25 rows.
        Dim LinesperScreen As Integer = CInt((ClientRectangle.Height / FontSize.Height) - 1)

        If CursorLocation.Y <> (PageSize.Height - 1) Then

            If (CursorLocation.Y + LinesperScreen + 1) >= PageSize.Height - 1 Then

                iLines = PageSize.Height - 1

            Else

                iLines = CursorLocation.Y + LinesperScreen + 1

            End If

        Else

            ' On the last row the page grows by a full screen first. With 100 rows and the
            ' cursor on row 99, the page becomes 125 rows and the cursor moves to 124.
            ResizePage(New MySize(PageSize.Width, PageSize.Height + LinesperScreen + 1))

            iLines = _CursorLocation.Y + LinesperScreen + 1

        End If

        If iLines <> _CursorLocation.Y Then CursorLocation = New Point(_CursorLocation.X, iLines)

    End Sub

    ''' <summary>
    ''' Moves the cursor up 1 screen height - resizes the data array if nessessary to store cursor information
    ''' </summary>
    ''' <remarks>Goes up no more than 1 screen height or to line 0</remarks>
    ''' 
    Public Sub PageUp() Implements ICanvas.PageUp

        If CursorLocation.Y <> 0 Then

            Dim iLine As Integer
            Dim LinesperScreen As Integer = CInt((ClientRectangle.Height / FontSize.Height) - 1)

            iLine = CursorLocation.Y - (LinesperScreen + 1)

            ' The cursor is clamped to row 0 rather than moving by less than a screen height
            ' in steps.
            If iLine < 0 Then iLine = 0

            CursorLocation = New Point(_CursorLocation.X, iLine)

        End If

    End Sub

#End Region


#Region " Integration function to our method name overall "

    ''' <summary>
    ''' Does an undo
    ''' </summary>
    Public Sub Undo() Implements ICanvas.Undo

        _SCR.Undo()

    End Sub

    ''' <summary>
    ''' Does a redo
    ''' </summary>
    ''' 
    Public Sub ReDo() Implements ICanvas.Redo

        _SCR.Redo()

    End Sub

#End Region


#Region " Data handilng function to modify screen data "

    Public Sub BackSpaceDelete(ByVal bIsBS As Boolean) Implements ICanvas.BackSpaceDelete

        ' initiates a basiclilly undoable cursor right movement And takeover
        Dim pt As Point = CursorLocation

        _SCR.BackSpaceDelete(pt.Y, pt.X, bIsBS, CursorLocation)

        'these adjustments do not need to be redone !
        If bIsBS And (pt.X > 0) Then

            CursorLocation = New Point(pt.X - 1, pt.Y)

        End If

    End Sub

    Public Sub BreakNewLine() Implements ICanvas.BreakNewLine

        _SCR.BreakNewLine(_CursorLocation.Y, CursorLocation)

        CursorLocation = New Point(0, _CursorLocation.Y + 1)

    End Sub

    Public Sub CharAtCursorPosition(ByVal C As Byte, bAutoForward As Boolean) _
        Implements ICanvas.CharAtCursorPosition

        Dim pt As Point = CursorLocation

        ' oPaintSettings must be set. Its colors, blink and insert mode apply to the typed
        ' character.
        _SCR.CharAtCursorPosition(pt.Y, pt.X, C, CByte(GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor),
                                  CByte(GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor),
                                  GlobalSupport.GlobalSupport_Variables.oPaintSettings.BlinkOn,
                                  GlobalSupport.GlobalSupport_Variables.oPaintSettings.InsertModeOn, pt)

        If bAutoForward Then

            IncrementCursorPosition()

        End If

        Invalidate()

    End Sub

    Public Sub InsertColumn() Implements ICanvas.InsertColumn

        _SCR.InsertColumn(_CursorLocation.X, CursorLocation)

    End Sub

    Public Sub InsertLine() Implements ICanvas.InsertLine

        _SCR.InsertLine(_CursorLocation.Y, CursorLocation)

    End Sub

    Public Sub DeleteColumn() Implements ICanvas.DeleteColumn

        _SCR.DeleteColumn(_CursorLocation.X, CursorLocation)

        Dim newCurLocation = New Point(_CursorLocation.X, _CursorLocation.Y)

        ' When the cursor was on the last column, it steps one column left after the delete.
        If _CursorLocation.X = PageSize.Width - 1 Then

            newCurLocation.X -= 1
            CursorLocation = newCurLocation

        End If

    End Sub

    Public Sub DeleteLine() Implements ICanvas.DeleteLine

        _SCR.DeleteLine(_CursorLocation.Y, CursorLocation)

    End Sub

    Public Sub ClearLine(ByVal iLine As Integer) Implements ICanvas.ClearLine

        _SCR.ClearLine(iLine, CursorLocation)

    End Sub

    Public Sub ClearLineFromCursor(ByVal iLine As Integer, ByVal iPos As Integer) Implements ICanvas.ClearLineFromCursor

        _SCR.ClearLineFromCursor(iLine, iPos, CursorLocation)

    End Sub

    Public Sub ClearLineToCursor(ByVal iLine As Integer, ByVal ipos As Integer) Implements ICanvas.ClearLineToCursor

        _SCR.ClearLineToCursor(iLine, ipos, CursorLocation)

    End Sub

    Public Sub ClearScreen() Implements ICanvas.ClearScreen

        _SCR.ResetPage(CursorLocation)

    End Sub

    Public Sub ColorReMap(map As List(Of IColorMapping)) Implements ICanvas.ColorReMap

        _SCR.ColorReMap(map, CursorLocation)

    End Sub


    ''' <summary>
    ''' Pastes the saved area screenbuffer into the current
    ''' screenbuffer at the current cursor position
    ''' </summary>
    ''' <param name="rc">The Canvas Area to be pasted from</param>
    ''' <remarks></remarks>
    Public Sub PasteArea(Optional rc As IArea = Nothing) Implements ICanvas.PasteArea

        Try

            ' Is it semitransparent?
            Dim bTransparent As Boolean = False

            ' With nothing saved, no prompt appears and the canvas is unchanged. Otherwise the
            ' transparency question is asked on every paste.
            If GlobalSupport.GlobalSupport_Variables.oPaintSettings.SavedAreaData IsNot Nothing Then

                Dim oMB As New NorviVio.ModalMessage("Paste with current background color as transparent color for spaces?",
                                                        "Paste Transparent?", NorviVio.ModalMessage.eButtonPanel.YesNo,
                                                        NorviVio.ModalMessage.eIcon.Question)

                If oMB.ShowDialog() = DialogResult.Yes Then bTransparent = True

                Dim mychar As New List(Of Point)

                ' Need to calculate the pasting in another way, if rc is nothing ...
                If rc Is Nothing Then

                    If GlobalSupport.GlobalSupport_Variables.oPaintSettings.SavedAreaData.Size.Area > 0 Then

                        Dim iPasteHeight As Integer = GlobalSupport.GlobalSupport_Variables.oPaintSettings.SavedAreaData.Height - 1
                        Dim iPasteWidth As Integer = GlobalSupport.GlobalSupport_Variables.oPaintSettings.SavedAreaData.Width - 1
                        Dim ix, iy As Integer

                        ix = _CursorLocation.X
                        iy = _CursorLocation.Y

                        Dim scrd As IScreenChar

                        For y = 0 To iPasteHeight

                            For x = 0 To iPasteWidth

                                scrd = GlobalSupport.GlobalSupport_Variables.oPaintSettings.SavedAreaData(x, y)

                                ' When transparent, cells that are a space (32) on the current
                                ' paint background are skipped, so the target shows through.
                                If (Not bTransparent) Or
                                   (bTransparent And ((scrd.DosChar <> 32) Or (scrd.BackColor <> GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor))) Then

                                    Scr(ix + x, iy + y).Clone(scrd)
                                    mychar.Add(New Point(ix + x, iy + y))

                                End If

                                ' Pasting at the cursor is clipped at the right and bottom
                                ' page edges. The edge cell is written, and then the loop
                                ' exits.
                                If (ix + x) = (PageSize.Width - 1) Then Exit For

                            Next x

                            If (iy + y) = (PageSize.Height - 1) Then Exit For

                        Next y

                    End If

                Else


                    Dim ixc, iyc As Integer

                    ixc = 0
                    iyc = 0

                    ' rx walks rows Y1 to Y2 and ry walks columns X1 to X2. The copy also
                    ' stops at the saved area's size: a 3x2 saved area into an 11-column
                    ' selection pastes only 3 columns.
                    For rx = rc.Y1 To rc.Y2

                        ixc = 0

                        For ry = rc.X1 To rc.X2

                            Dim scrd As IScreenChar = GlobalSupport.GlobalSupport_Variables.oPaintSettings.SavedAreaData(ixc, iyc)

                            If (Not bTransparent) Or
                               (bTransparent And ((scrd.DosChar <> 32) Or (scrd.BackColor <> GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor))) Then

                                Scr(ry, rx).Clone(scrd)
                                mychar.Add(New Point(ry, rx))

                            End If

                            ixc += 1

                            If ixc = GlobalSupport.GlobalSupport_Variables.oPaintSettings.SavedAreaData.Width Then

                                ' Setting the For variable past its end makes Next exit the
                                ' loop.
                                ry = rc.X2 + 1

                            End If

                        Next ry

                        iyc += 1

                        If iyc = GlobalSupport.GlobalSupport_Variables.oPaintSettings.SavedAreaData.Height Then

                            rx = rc.Y2 + 1

                        End If

                    Next rx

                End If

                ' Only the cells actually written are handed to RedrawCollection.
                _SCR.RedrawCollection(mychar, CursorLocation)

            End If

        Catch ex As Exception

            ' A bare Throw passes the exception on with its stack trace kept.
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' InserText into the current ansi screen stream at cursorposition
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks>Indented approach will al least update the position in the next version</remarks>
    Public Sub InsertText(t As String) Implements ICanvas.InsertText

        ' trash all the other stuff
        ' ONLY copy as seb-matrix into the canvas at current position

        t = StringExtensions.Replace(t, vbCrLf, vbLf, 1, -1, CompareMethod.Binary)
        ' CRLF and CR first become LF, then every LF becomes CRLF, so any mix of line endings
        ' splits cleanly on CRLF.
        t = StringExtensions.Replace(t, vbCr, vbLf, 1, -1, CompareMethod.Binary)
        t = StringExtensions.Replace(t, vbLf, vbCrLf, 1, -1, CompareMethod.Binary)
        ' Each tab becomes SelTabStop spaces. With SelTabStop 0, tabs disappear.
        t = StringExtensions.Replace(t, vbTab, Space(SelTabStop), 1, -1, CompareMethod.Binary)
        Dim oText() As String = Split(t, vbCrLf)
        Dim curPos As Point
        Dim lastupdatedRow, lastupdatedCol, x, y As Integer

        Dim lstRedraw As New List(Of Point)

        curPos = _CursorLocation
        lastupdatedRow = curPos.Y
        lastupdatedCol = curPos.X

        For i = 0 To oText.Length - 1

            For j = 0 To oText(i).Length - 1

                ' Asc gives the code in the system ANSI code page. CByte throws for any value
                ' above 255.
                Dim c As Byte = CByte(Asc(Mid(oText(i), j + 1, 1)))

                y = curPos.Y + i
                x = curPos.X + j

                CType(Scr(x, y), ScreenChar).Update(c)
                lstRedraw.Add(New Point(x, y))


                If x > lastupdatedCol Then lastupdatedCol = x

                ' Each row is clipped at the page width after writing the edge cell. Rows past
                ' the page height end the paste.
                If x + 1 > PageSize.Width Then Exit For

            Next

            lastupdatedRow = curPos.Y + i

            If lastupdatedRow + 1 > PageSize.Height Then Exit For

        Next


        _SCR.RedrawCollection(lstRedraw, CursorLocation)
        ' The cursor ends on the rightmost column written in any row, on the last row written.
        ' From (5, 2), "ab" and "cdef" fill columns 5 to 8 of rows 2 and 3, leaving the cursor
        ' at (8, 3).
        CursorLocation = New Point(lastupdatedCol, lastupdatedRow)

    End Sub

#End Region


#Region " write special fonts "

    Public Overloads Function CalcXSmush(ByVal phSmush() As Fonts.ATEFont.CHAR_SMUSH, ByVal phOffset As Integer,
                                         ByVal phLen As Integer,
                                         ByVal chSmush() As Fonts.ATEFont.CHAR_SMUSH, ByVal chOffset As Integer,
                                         ByVal chLen As Integer,
                                         ByVal lspc As Integer) As Integer Implements ICanvas.CalcXSmush
        ' initialize variables
        Dim dist, mindist, lineLen, lineIndex As Integer

        lineLen = Math.Max(phLen, chLen)
        ' 99 is the starting minimum. With no rows at all, 99 is returned.
        mindist = 99

        For lineIndex = 0 To lineLen - 1

            ' calculate distance between chars at this line
            dist = 0
            ' -1 marks a row with no pixels on that side. When both sides have pixels, the
            ' distance is FAR - lspc + NEAR: FAR 2, NEAR 1 and lspc 1 give 2.
            If (lineIndex < phLen) And (lineIndex < chLen) Then

                If (phSmush(phOffset + lineIndex).FAR = -1) Then

                    If chSmush(chOffset + lineIndex).NEAR <> -1 Then

                        dist = chSmush(chOffset + lineIndex).NEAR - (-lspc)

                    End If


                Else 'If we have a phoneme FAR marker

                    If (chSmush(chOffset + lineIndex).NEAR = -1) Then

                        dist = phSmush(phOffset + lineIndex).FAR - lspc

                    Else

                        dist = phSmush(phOffset + lineIndex).FAR - lspc + chSmush(chOffset + lineIndex).NEAR

                    End If

                End If
            Else
                If lineIndex < phLen Then

                    If phSmush(phOffset + lineIndex).FAR <> -1 Then

                        dist = phSmush(phOffset + lineIndex).FAR - lspc

                    End If

                ElseIf (lineIndex < chLen) Then

                    If (chSmush(chOffset + lineIndex).NEAR <> -1) Then

                        dist = chSmush(chOffset + lineIndex).NEAR - lspc

                    End If

                End If
            End If

            ' if it's the smallest distance so far, save it as mindist
            If (dist < mindist) Then

                mindist = dist

            End If
        Next

        Return mindist
    End Function

    'Calculates the xsmush distance for a given font and 2-char pair c1,c2
    Public Overloads Function CalcXSmush(ByVal phSmush() As Fonts.SmushPoint, ByVal chSmush() As Fonts.SmushPoint,
                                         ByVal lspc As Integer) As Integer Implements ICanvas.CalcXSmush
        ' initialize variables
        Dim dist, mindist, lineLen, lineIndex As Integer

        ' If either array is Nothing, 0 is returned. Two empty arrays return 99.
        If (Not phSmush Is Nothing) And Not (chSmush Is Nothing) Then

            lineLen = Math.Max(phSmush.Length, chSmush.Length)
            mindist = 99

            For lineIndex = 0 To lineLen - 1
                ' calculate distance between chars at this line
                dist = 0

                If (lineIndex < phSmush.Length) And (lineIndex < chSmush.Length) Then

                    If (phSmush(lineIndex).far = -1) Then

                        If chSmush(lineIndex).near <> -1 Then

                            dist = chSmush(lineIndex).near - (-lspc)

                        End If

                    Else

                        If (chSmush(lineIndex).near = -1) Then

                            dist = phSmush(lineIndex).far - lspc

                        Else

                            dist = phSmush(lineIndex).far - lspc + chSmush(lineIndex).near

                        End If

                    End If

                Else

                    If (lineIndex < phSmush.Length) Then

                        If phSmush(lineIndex).far <> -1 Then

                            dist = phSmush(lineIndex).far - lspc

                        End If

                    ElseIf (lineIndex < chSmush.Length) Then

                        If (chSmush(lineIndex).near <> -1) Then

                            dist = chSmush(lineIndex).near - lspc

                        End If

                    End If

                End If


                'if it's the smallest distance so far, save it as mindist
                If dist < mindist Then

                    mindist = dist

                End If

            Next


            Return mindist

        End If

        Return 0

    End Function

    Public Function StringToImage(sText As String, Optional fc As Short = 7, Optional bc As Short = 0,
                                  Optional padding As Byte = 3) As Bitmap Implements ICanvas.StringToImage

        sText = sText.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)

        Dim sLines = Split(sText, vbLf)
        Dim iMax = 0

        For i = 0 To sLines.Length - 1

            If sLines(i).Length > iMax Then

                iMax = sLines(i).Length

            End If

        Next

        ' Sized to the longest line plus padding on each side. With an 8x16 font, "Hi" and
        ' "there" with padding 3 give 8 x 5 + 6 = 46 by 2 x 16 + 6 = 38.
        Dim canvas As New Bitmap(CustomFont.Width * iMax + padding * 2, sLines.Length * CustomFont.Height + padding * 2, PixelFormat.Format32bppArgb)
        Dim gr = Graphics.FromImage(canvas)

        ' The background is filled only for indices below 8, or when the palette has more than
        ' 16 entries. Otherwise the image stays transparent.
        If (bc < 8) Or (CustomPal.Length > 16) Then

            gr.Clear(CustomPal(bc))

        End If

        Dim x, y As Long
        Dim chr As Image

        x = padding
        y = padding
        ' Every glyph is cut from the single image for color fc, so the whole text shares one
        ' foreground.
        chr = CustomFont(fc)

        For i = 0 To sLines.Length - 1

            sText = sLines(i)

            For j = 1 To sText.Length

                Dim c As Byte = CByte(Asc(Mid(sText, j, 1)))

                gr.DrawImage(chr, New RectangleF(x, y, CustomFont.Bounds(c).Width, CustomFont.Bounds(c).Height), CustomFont.Bounds(c), GraphicsUnit.Pixel)
                x += CustomFont.Width

            Next

            x = padding
            y += CustomFont.Height

        Next

        gr.Dispose()
        gr = Nothing

        Return canvas

    End Function

#End Region


#Region " file type saving "

    Public Function toANS(Optional ByVal opt As eANSIOption = eANSIOption.None) As Byte() Implements ICanvas.toANS

        ' _oAnsi is WithEvents, so assigning a new instance moves the FrameCreated wiring to
        ' this saver.
        _oAnsi = New FileTypeANS

        Return _oAnsi.GetBytes(Me, opt)

    End Function

    Public Function toASC() As Byte() Implements ICanvas.toASC

        Dim oAsc As New FileTypeASC

        Return oAsc.GetBytes(Me, Nothing)

    End Function

    Public Function toAVT() As Byte() Implements ICanvas.toAVT

        Dim oAvt As New FileTypeAVT

        Return oAvt.GetBytes(Me, Nothing)

    End Function

    Public Function toBIN() As Byte() Implements ICanvas.toBIN

        Dim oBin As New FileTypeBIN

        Return oBin.GetBytes(Me, Nothing)

    End Function

    Public Function toHTML() As Byte() Implements ICanvas.toHTML

        Dim oHTML As New FileTypeHTML

        Return oHTML.GetBytes(Me, Nothing)

    End Function

    Public Function toPCB() As Byte() Implements ICanvas.toPCB

        Dim oPCB As New FileTypePCB

        Return oPCB.GetBytes(Me, Nothing)

    End Function

    Public Function toUni(Optional ByVal bUni16 As Boolean = True) As Byte() Implements ICanvas.toUni

        Dim oUni As New FileTypeUnicode

        Return oUni.GetBytes(Me, bUni16)

    End Function

    Public Function toWC2() As Byte() Implements ICanvas.toWC2

        Dim oWC2 As New FileTypeWC2

        Return oWC2.GetBytes(Me, Nothing)

    End Function

    Public Function toWC3() As Byte() Implements ICanvas.toWC3

        ' Same bytes as PCBoard output; Open also reads both through FileTypePCB.
        Return toPCB()

    End Function

    Public Function toADF() As Byte() Implements ICanvas.toADF

        Dim oAdf As New FileTypeADF

        Return oAdf.GetBytes(Me, Nothing)

    End Function

    Public Function toIDF() As Byte() Implements ICanvas.toIDF

        Dim oIdf As New FileTypeIDF

        Return oIdf.GetBytes(Me, Nothing)

    End Function

    Public Function toTND() As Byte() Implements ICanvas.toTND

        Dim oTnd As New FileTypeTND

        Return oTnd.GetBytes(Me, Nothing)

    End Function

    Public Function toXB() As Byte() Implements ICanvas.toXB

        Dim oXB As New FileTypeXBIN

        Return oXB.GetBytes(Me, Nothing)

    End Function

#End Region


#End Region

#End Region


    ''' <summary>
    ''' Redefinitiion of the invalidate command to allow for locking the update of the screen
    ''' while writing a layout
    ''' </summary>
    ''' <remarks> By the way, this is ONE big troublemaker, so it showed the best to lock redraw in the CANVAS
    ''' </remarks>
    Public Overloads Sub Invalidate() Implements ICanvas.Invalidate

        ' While suspended, invalidations are dropped rather than queued. ResumeControlLayout
        ' calls Invalidate to catch up.
        If Not _isSuspended Then MyBase.Invalidate()

    End Sub

    Public Overloads Sub Focus() Implements ICanvas.Focus

        MyBase.Focus()

    End Sub

    ''' <summary>
    ''' Perform a performlayout if there are things happening
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub PerformLayout() Implements ICanvas.PerformLayout

        MyBase.PerformLayout()

    End Sub


#Region " Standardized UI element properties "

    Public Overloads ReadOnly Property Focused As Boolean Implements ICanvas.Focused
        Get
            Return MyBase.Focused
        End Get
    End Property


    Public Overloads Property Top As Integer Implements ICanvas.Top
        Get
            Return MyBase.Top
        End Get
        Set(value As Integer)
            MyBase.Top = value
        End Set
    End Property

    Public Overloads Property Left As Integer Implements ICanvas.Left
        Get
            Return MyBase.Left
        End Get
        Set(value As Integer)
            MyBase.Left = value
        End Set
    End Property

    Public Overloads Property Size As Size Implements ICanvas.Size
        Get
            Return MyBase.Size
        End Get
        Set(value As Size)
            MyBase.Size = value
        End Set
    End Property

    Public Overloads Property Location As Point Implements ICanvas.Location
        Get
            Return MyBase.Location
        End Get
        Set(value As Point)
            MyBase.Location = value
        End Set
    End Property

    Public Overloads Property AutoScroll As Boolean Implements ICanvas.AutoScroll
        Get
            Return MyBase.AutoScroll
        End Get
        Set(value As Boolean)
            MyBase.AutoScroll = value
        End Set
    End Property

    Public Overloads Property AutoSize As Boolean Implements ICanvas.AutoSize
        Get
            Return MyBase.AutoSize
        End Get
        Set(value As Boolean)
            MyBase.AutoSize = value
        End Set
    End Property

    Public Overloads Property BackColor As Color Implements ICanvas.BackColor
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            MyBase.BackColor = value
        End Set
    End Property

    Public Overloads Property Name As String Implements ICanvas.Name
        Get
            Return MyBase.Name
        End Get
        Set(value As String)
            MyBase.Name = value
        End Set
    End Property

    Public Overloads Property Dock As DockStyle Implements ICanvas.Dock
        Get
            Return MyBase.Dock
        End Get
        Set(value As DockStyle)
            MyBase.Dock = value
        End Set
    End Property

    Public Overloads Property AllowDrop As Boolean Implements ICanvas.AllowDrop
        Get
            Return MyBase.AllowDrop
        End Get
        Set(value As Boolean)
            MyBase.AllowDrop = value
        End Set
    End Property

    Public Overloads Property Enabled As Boolean Implements ICanvas.Enabled
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Public Overloads Property Visible As Boolean Implements ICanvas.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

#Region " Standardized UI element Events "

    ''' <summary>
    ''' A private event implements the interface member, because Control already defines
    ''' KeyDown. It is raised after the base handler, so both sets of subscribers are notified.
    ''' </summary>
    Private Event KeyDown2 As ICanvas.KeyDownEventHandler Implements ICanvas.KeyDown

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)

        MyBase.OnKeyDown(e)
        RaiseEvent KeyDown2(Me, e)

    End Sub

    Private Event DragDrop2 As ICanvas.DragDropEventHandler Implements ICanvas.DragDrop

    Protected Overrides Sub OnDragDrop(drgevent As System.Windows.Forms.DragEventArgs)
        MyBase.OnDragDrop(drgevent)

        RaiseEvent DragDrop2(Me, drgevent)

    End Sub

    Private Event DragEnter2 As ICanvas.DragEnterEventHandler Implements ICanvas.DragEnter

    Protected Overrides Sub OnDragEnter(drgevent As DragEventArgs)
        MyBase.OnDragEnter(drgevent)

        RaiseEvent DragEnter2(Me, drgevent)

    End Sub


#End Region
#End Region

End Class
