''' <summary>
''' Holds the current drawing options for the editor. Each property setter stores the value, raises
''' its Changed event with the old and new value, and then pumps the message queue with
''' Application.DoEvents, but only when GetInputState reports pending mouse or keyboard input. That
''' pump can run other UI handlers before the setter returns, including handlers that set more
''' properties.
''' </summary>
Public Class PaintSettings

    Private _BrushSize As Integer = 1
    Private _GradientType As eGradientType = eGradientType.Linear
    Private _SpaceIsBoundary As Boolean = True
    Private _UseMaskColor As Boolean = True
    Private _UseFCMask As Boolean = False
    Private _FCMaskColor As Byte = 0
    Private _UseBCMask As Boolean = False
    Private _BCMaskColor As Byte = 0
    Private _DoBlockFill As Boolean = False
    Private _BlinkOn As Boolean = False
    Private _ForeColor As Byte = 7
    Private _BackColor As Byte = 0
    Private _CharSet As Byte = 0
    Private _ActiveTool As eTools = eTools.Text

    Private _ShowGrid As Boolean = False
    Private _InsertModeOn As Boolean = False
    Private _UseAltColors As Boolean = False
    Private _UseIceColors As Boolean = False
    Private _InFontDrawMode As Boolean = False
    Private _CopyArea As Screen = Nothing
    Private _FillWithBackColor As Boolean = False
    Private _PaintCharacter As Byte = 219
    Private _PauseTimer As Boolean = False
    Private _SelectedColors As New SelectColors

    Private _GlobalCursor As Cursor = Nothing
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so it can be enumerated before settings are
    ''' loaded.
    ''' </summary>
    Private _GradientColors As New List(Of Byte)

    Private _SetFocus As SetFocusDelegate = Nothing
    Private _CtrlKeyHoldDown As Boolean = False
    Private _AltKeyHoldDown As Boolean = False
    Private _ShiftKeyHoldDown As Boolean = False

    ''' <summary>
    ''' Does nothing until a delegate is supplied through SetSetFocus.
    ''' </summary>
    Public Sub SetFocus()

        If _SetFocus IsNot Nothing Then _SetFocus()

    End Sub

    ''' <summary>
    ''' Each event gets the previous value first and the new one second. Setters raise it after the
    ''' field is updated, so reading the property inside a handler gives the new value.
    ''' </summary>
    Public Event BrushSizeChanged(ByVal oldBrushSize As Integer, ByVal newBrushSize As Integer)
    Public Event GradientTypeChanged(ByVal oldGradientType As eGradientType, ByVal newGradientType As eGradientType)
    Public Event SpaceIsBoundaryChanged(ByVal oldSpaceIsBoundary As Boolean, ByVal newSpaceIsBoundary As Boolean)
    Public Event UseMaskColorChanged(ByVal oldUseMaskColor As Boolean, ByVal newUseMaskColor As Boolean)
    Public Event UseFCMaskChanged(ByVal oldUseFCMask As Boolean, ByVal newUseFCMask As Boolean)
    Public Event FCMaskColorChanged(ByVal oldFCMaskColor As Byte, ByVal newFCMaskColor As Byte)
    Public Event UseBCMaskChanged(ByVal oldUseBCMask As Boolean, ByVal newUseBCMask As Boolean)
    Public Event BCMaskColorChanged(ByVal oldBCMaskColor As Byte, ByVal newBCMaskColor As Byte)
    Public Event DoBlockFillChanged(ByVal oldDoBlockFill As Boolean, ByVal newDoBlockFill As Boolean)
    Public Event BlinkOnChanged(ByVal oldBlinkOn As Boolean, ByVal newBlinkOn As Boolean)
    Public Event ForeColorChanged(ByVal oldForeColor As Byte, ByVal newForeColor As Byte)
    Public Event BackColorChanged(ByVal oldBackColor As Byte, ByVal newBackColor As Byte)
    Public Event CharSetChanged(ByVal oldCharSet As Byte, ByVal newCharSet As Byte)
    Public Event ActiveToolChanged(ByVal oldActiveTool As eTools, ByVal newActiveTool As eTools)

    Public Event ShowGridChanged(ByVal oldShowGrid As Boolean, ByVal newShowGrid As Boolean)
    Public Event InsertModeOnChanged(ByVal oldInsertModeOn As Boolean, ByVal newInsertModeOn As Boolean)
    Public Event UseAltColorsChanged(ByVal oldUseAltColors As Boolean, ByVal newUseAltColors As Boolean)
    Public Event UseIceColorsChanged(ByVal oldUseIceColors As Boolean, ByVal newUseIceColors As Boolean)
    Public Event InFontDrawModeChanged(ByVal oldInFontDrawMode As Boolean, ByVal newInFontDrawMode As Boolean)
    Public Event CopyAreaChanged(ByVal oldCopyArea As Screen, ByVal newCopyArea As Screen)
    Public Event FillWithBackColorChanged(ByVal oldFillWithBackColor As Boolean, ByVal newFillWithBackColor As Boolean)
    Public Event PaintCharacterChanged(ByVal oldPaintCharacter As Byte, ByVal newPaintCharacter As Byte)
    Public Event PauseTimerChanged(ByVal oldPauseTimer As Boolean, ByVal newPauseTimer As Boolean)
    Public Event SelectedColorsChanged(ByVal oldSelectedColors As SelectColors, ByVal newSelectedColors As SelectColors)
    Public Event GlobalCursorChanged(ByVal oldGlobalCursor As Cursor, ByVal newGlobalCursor As Cursor)
    Public Event GradientColorsChanged(ByVal oldGradientColors As List(Of Byte), ByVal newGradientColors As List(Of Byte))
    Public Event CtrlKeyHoldDownChanged(ByVal oldCtrlKeyHoldDown As Boolean, ByVal newCtrlKeyHoldDown As Boolean)
    Public Event AltKeyHoldDownChanged(ByVal oldAltKeyHoldDown As Boolean, ByVal newAltKeyHoldDown As Boolean)
    Public Event ShiftKeyHoldDownChanged(ByVal oldShiftKeyHoldDown As Boolean, ByVal newShiftKeyHoldDown As Boolean)

    Public Delegate Sub SetFocusDelegate()

    ''' <summary>
    ''' Delegate called by SetFocus; assigning Nothing makes SetFocus do nothing.
    ''' </summary>
    Public Property SetSetFocus() As SetFocusDelegate
        Get
            Return _SetFocus
        End Get

        Set(ByVal value As SetFocusDelegate)
            _SetFocus = value
        End Set
    End Property

    ''' <summary>
    ''' Values of zero or less are ignored with no event, so the size stays at least 1. Unlike the
    ''' colour and tool options, it is not written back to the stored settings.
    ''' </summary>
    Public Property BrushSize() As Integer
        Get
            Return _BrushSize
        End Get

        Set(ByVal value As Integer)
            ' Only set value/raise event as appropriate
            If ((_BrushSize.Equals(value) = False) And (value > 0)) Then

                ' Save old value for event
                Dim oldValue As Integer = _BrushSize

                ' Set new value
                _BrushSize = value

                ' Raise our event to the outside world
                RaiseEvent BrushSizeChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property GradientType() As eGradientType
        Get
            Return _GradientType
        End Get

        Set(ByVal value As eGradientType)
            ' Only set value/raise event as appropriate
            If (_GradientType.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As eGradientType = _GradientType

                ' Set new value
                _GradientType = value

                ' Raise our event to the outside world
                RaiseEvent GradientTypeChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property SpaceIsBoundary() As Boolean
        Get
            Return _SpaceIsBoundary
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_SpaceIsBoundary.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _SpaceIsBoundary

                ' Set new value
                _SpaceIsBoundary = value

                ' Raise our event to the outside world
                RaiseEvent SpaceIsBoundaryChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property UseMaskColor() As Boolean
        Get
            Return _UseMaskColor
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_UseMaskColor.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _UseMaskColor

                ' Set new value
                _UseMaskColor = value

                ' Raise our event to the outside world
                RaiseEvent UseMaskColorChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property UseFCMask() As Boolean
        Get
            Return _UseFCMask
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_UseFCMask.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _UseFCMask

                ' Set new value
                _UseFCMask = value

                ' Raise our event to the outside world
                RaiseEvent UseFCMaskChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property FCMaskColor() As Byte
        Get
            Return _FCMaskColor
        End Get

        Set(ByVal value As Byte)
            ' Only set value/raise event as appropriate
            If (_FCMaskColor.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Byte = _FCMaskColor

                ' Set new value
                _FCMaskColor = value

                ' Raise our event to the outside world
                RaiseEvent FCMaskColorChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property UseBCMask() As Boolean
        Get
            Return _UseBCMask
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_UseBCMask.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _UseBCMask

                ' Set new value
                _UseBCMask = value

                ' Raise our event to the outside world
                RaiseEvent UseBCMaskChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property BCMaskColor() As Byte
        Get
            Return _BCMaskColor
        End Get

        Set(ByVal value As Byte)
            ' Only set value/raise event as appropriate
            If (_BCMaskColor.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Byte = _BCMaskColor

                ' Set new value
                _BCMaskColor = value

                ' Raise our event to the outside world
                RaiseEvent BCMaskColorChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property DoBlockFill() As Boolean
        Get
            Return _DoBlockFill
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_DoBlockFill.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _DoBlockFill

                ' Set new value
                _DoBlockFill = value

                ' Raise our event to the outside world
                RaiseEvent DoBlockFillChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property BlinkOn() As Boolean
        Get
            Return _BlinkOn
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_BlinkOn.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _BlinkOn

                ' Set new value
                _BlinkOn = value

                ' Raise our event to the outside world
                RaiseEvent BlinkOnChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property ForeColor() As Byte
        Get
            Return _ForeColor
        End Get

        Set(ByVal value As Byte)
            ' Only set value/raise event as appropriate
            If (_ForeColor.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Byte = _ForeColor

                ' Set new value
                _ForeColor = value

                ' Persists the new value as the program default and saves at once, before the
                ' event is raised, so handlers already see the stored default. Every change
                ' triggers its own save.
                oSettings.DefaultForeColor = value
                oSettings.Save()

                ' Raise our event to the outside world
                RaiseEvent ForeColorChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property BackColor() As Byte
        Get
            Return _BackColor
        End Get

        Set(ByVal value As Byte)
            ' Only set value/raise event as appropriate
            If (_BackColor.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Byte = _BackColor

                ' Set new value
                _BackColor = value

                oSettings.DefaultBackColor = value
                oSettings.Save()

                ' Raise our event to the outside world
                RaiseEvent BackColorChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property CharSet() As Byte
        Get
            Return _CharSet
        End Get

        Set(ByVal value As Byte)
            ' Only set value/raise event as appropriate
            If (_CharSet.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Byte = _CharSet

                ' Set new value
                _CharSet = value

                oSettings.DefaultCharSet = value
                oSettings.Save()

                ' Raise our event to the outside world
                RaiseEvent CharSetChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property ActiveTool() As eTools
        Get
            Return _ActiveTool
        End Get

        Set(ByVal value As eTools)
            ' Only set value/raise event as appropriate
            If (CInt(_ActiveTool).Equals(CInt(value)) = False) Then

                ' Save old value for event
                Dim oldValue As eTools = _ActiveTool

                ' Set new value
                _ActiveTool = value

                ' Stored as an Integer; UpdatePaintSettingsFromProgramSettings casts it back to
                ' eTools.
                oSettings.DefaultTool = CInt(value)
                oSettings.Save()

                ' Raise our event to the outside world
                RaiseEvent ActiveToolChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property ShowGrid() As Boolean
        Get
            Return _ShowGrid
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_ShowGrid.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _ShowGrid

                ' Set new value
                _ShowGrid = value

                oSettings.DefaultShowGrid = value
                oSettings.Save()

                ' Raise our event to the outside world
                RaiseEvent ShowGridChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property InsertModeOn() As Boolean
        Get
            Return _InsertModeOn
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_InsertModeOn.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _InsertModeOn

                ' Set new value
                _InsertModeOn = value

                oSettings.DefaultInsertMode = value
                oSettings.Save()

                ' Raise our event to the outside world
                RaiseEvent InsertModeOnChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property UseAltColors() As Boolean
        Get
            Return _UseAltColors
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_UseAltColors.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _UseAltColors

                ' Set new value
                _UseAltColors = value

                oSettings.DefaultAlternateColors = value
                oSettings.Save()

                ' Raise our event to the outside world
                RaiseEvent UseAltColorsChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property UseIceColors() As Boolean
        Get
            Return _UseIceColors
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_UseIceColors.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _UseIceColors

                ' Set new value
                _UseIceColors = value

                oSettings.DefaultIceColors = value
                oSettings.Save()

                ' Raise our event to the outside world
                RaiseEvent UseIceColorsChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property InFontDrawMode() As Boolean
        Get
            Return _InFontDrawMode
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_InFontDrawMode.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _InFontDrawMode

                ' Set new value
                _InFontDrawMode = value

                ' Raise our event to the outside world
                RaiseEvent InFontDrawModeChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property CopyArea() As Screen
        Get
            Return _CopyArea
        End Get

        Set(ByVal value As Screen)
            ' Only set value/raise event as appropriate
            If (Object.Equals(_CopyArea, value) = False) Then

                ' Save old value for event
                Dim oldValue As Screen = _CopyArea

                ' Set new value
                _CopyArea = value

                ' Raise our event to the outside world
                RaiseEvent CopyAreaChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property FillWithBackColor() As Boolean
        Get
            Return _FillWithBackColor
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_FillWithBackColor.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _FillWithBackColor

                ' Set new value
                _FillWithBackColor = value

                ' Raise our event to the outside world
                RaiseEvent FillWithBackColorChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property PaintCharacter() As Byte
        Get
            Return _PaintCharacter
        End Get

        Set(ByVal value As Byte)
            ' Only set value/raise event as appropriate
            If (_PaintCharacter.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Byte = _PaintCharacter

                ' Set new value
                _PaintCharacter = value

                ' Raise our event to the outside world
                RaiseEvent PaintCharacterChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property PauseTimer() As Boolean
        Get
            Return _PauseTimer
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_PauseTimer.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _PauseTimer

                ' Set new value
                _PauseTimer = value

                ' Raise our event to the outside world
                RaiseEvent PauseTimerChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared with SelectColors.Equals, which compares the two colours. Assigning a different
    ''' instance that holds the same fore and back colour therefore raises no event.
    ''' </summary>
    Public Property SelectedColors() As SelectColors
        Get
            Return _SelectedColors
        End Get

        Set(ByVal value As SelectColors)
            ' Only set value/raise event as appropriate
            If (_SelectedColors.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As SelectColors = _SelectedColors

                ' Set new value
                _SelectedColors = value

                ' Raise our event to the outside world
                RaiseEvent SelectedColorsChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by PaintCursorChange from the brush size and paint colour.
    ''' </summary>
    Public Property GlobalCursor() As Cursor
        Get
            Return _GlobalCursor
        End Get

        Set(ByVal value As Cursor)
            ' Only set value/raise event as appropriate
            If (Object.Equals(_GlobalCursor, value) = False) Then

                ' Save old value for event
                Dim oldValue As Cursor = _GlobalCursor

                ' Set new value
                _GlobalCursor = value

                ' Raise our event to the outside world
                RaiseEvent GlobalCursorChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property GradientColors() As List(Of Byte)
        Get
            ' Returns the live list, not a copy. Adding or removing items through it changes the
            ' options without any event until TriggerGradientColorsChangedEvent is called.
            Return _GradientColors
        End Get

        Set(ByVal value As List(Of Byte))
            ' Only set value/raise event as appropriate
            If (Object.Equals(_GradientColors, value) = False) Then

                ' Save old value for event
                Dim oldValue As List(Of Byte) = _GradientColors

                ' Set new value
                _GradientColors = value

                ' Raise our event to the outside world
                RaiseEvent GradientColorsChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises GradientColorsChanged without replacing the list, for callers that edit the list in
    ''' place. The old value is always Nothing here, so handlers must not assume it is a list.
    ''' </summary>
    Public Sub TriggerGradientColorsChangedEvent()

        ' Raise our event to the outside world
        RaiseEvent GradientColorsChanged(Nothing, _GradientColors)

        ' Allow the form to process messages if necessary
        If GetInputState() Then Application.DoEvents()

    End Sub

    Public Property CtrlKeyHoldDown() As Boolean
        Get
            Return _CtrlKeyHoldDown
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_CtrlKeyHoldDown.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _CtrlKeyHoldDown

                ' Set new value
                _CtrlKeyHoldDown = value

                ' Raise our event to the outside world
                RaiseEvent CtrlKeyHoldDownChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property AltKeyHoldDown() As Boolean
        Get
            Return _AltKeyHoldDown
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_AltKeyHoldDown.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _AltKeyHoldDown

                ' Set new value
                _AltKeyHoldDown = value

                ' Raise our event to the outside world
                RaiseEvent AltKeyHoldDownChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Property ShiftKeyHoldDown() As Boolean
        Get
            Return _ShiftKeyHoldDown
        End Get

        Set(ByVal value As Boolean)
            ' Only set value/raise event as appropriate
            If (_ShiftKeyHoldDown.Equals(value) = False) Then

                ' Save old value for event
                Dim oldValue As Boolean = _ShiftKeyHoldDown

                ' Set new value
                _ShiftKeyHoldDown = value

                ' Raise our event to the outside world
                RaiseEvent ShiftKeyHoldDownChanged(oldValue, value)

                ' Allow the form to process messages if necessary
                If GetInputState() Then Application.DoEvents()

            End If
        End Set
    End Property

    Public Sub PaintCursorChange(ByVal iSize As Integer, Optional ByVal usebackcolor As Boolean = False)

        ' The fields are written directly, bypassing the BrushSize and FillWithBackColor setters,
        ' so no BrushSizeChanged or FillWithBackColorChanged event is raised here. A size of zero
        ' or less becomes 1 instead of being ignored as the BrushSize setter would do.
        _BrushSize = Math.Max(1, iSize)
        _FillWithBackColor = usebackcolor

        ' The cursor colour is black for the eraser. Otherwise it is the back colour when filling
        ' with it, or else the fore colour, each looked up in aColors by palette index. IIf
        ' evaluates all of its arguments, so both aColors lookups run even for the eraser, and
        ' both indexes must be valid. GlobalCursor is assigned through its property so its change
        ' event can fire.
        GlobalCursor = CreatePaintRollerBrushCursor(_BrushSize, IIf(_ActiveTool = eTools.Eraser, Color.Black, IIf(_FillWithBackColor, Fonts.FntMgr.aColors(_BackColor), Fonts.FntMgr.aColors(_ForeColor))))

    End Sub

    ''' <summary>
    ''' Copies stored defaults into the live options through the property setters, so only values
    ''' that differ raise events. The setters that persist defaults (ForeColor, BackColor,
    ''' InsertModeOn, ShowGrid, ActiveTool, CharSet, UseAltColors, UseIceColors) write to oSettings
    ''' and save it each time, not to oSett.
    ''' </summary>
    Public Sub UpdatePaintSettingsFromProgramSettings(ByVal oSett As Settings)

        ForeColor = CByte(oSett.DefaultForeColor)
        ' CByte throws if a stored colour does not fit in a byte.
        BackColor = CByte(oSett.DefaultBackColor)
        InsertModeOn = oSett.DefaultInsertMode
        ShowGrid = oSett.DefaultShowGrid
        ' The stored integer is cast to eTools without a range check; ActiveTool stores it back as
        ' CInt.
        ActiveTool = CType(oSett.DefaultTool, eTools)
        CharSet = oSett.DefaultCharSet
        UseAltColors = oSett.DefaultAlternateColors
        UseIceColors = oSett.DefaultIceColors
        DoBlockFill = oSett.ToolBlockFill
        ' A stored size below 1 is ignored by the setter, which keeps the current size.
        BrushSize = oSett.ToolBrushSize
        BlinkOn = oSett.DefaultBlinkOn
        UseBCMask = oSett.ToolPainterUseBCMask
        BCMaskColor = oSett.ToolPainterBCMaskColor
        UseFCMask = oSett.ToolPainterUseFCMask
        FCMaskColor = oSett.ToolPainterFCMaskColor
        UseMaskColor = oSett.ToolEraseMaskOn
        SpaceIsBoundary = oSett.ToolSpaceIsBoundary
        PaintCharacter = oSett.ToolPaintChar
        GradientType = oSett.ToolGradientFillType
        ' An empty setting gives an empty list. Otherwise the text is split on commas and each
        ' part is parsed as a byte, so "1,4,12" becomes {1, 4, 12}. A blank part, a non-number or
        ' a value over 255 makes Byte.Parse throw and stops loading here, after the earlier
        ' properties have already been set.
        GradientColors = If(oSett.ToolPainterGradientColors.ToString() = "", New List(Of Byte), oSett.ToolPainterGradientColors.Split(","c).Select(Function(n) Byte.Parse(n)).ToList())

    End Sub

    ''' <summary>
    ''' A fore and back colour pair compared by value. A new instance starts as 7 on 0, the same as
    ''' the class defaults for ForeColor and BackColor.
    ''' </summary>
    Public Class SelectColors

        Private _ForeColor As Byte
        Private _BackColor As Byte

        Public Property ForeColor() As Byte
            Get
                Return _ForeColor
            End Get

            Set(ByVal value As Byte)
                _ForeColor = value
            End Set
        End Property

        Public Property BackColor() As Byte
            Get
                Return _BackColor
            End Get

            Set(ByVal value As Byte)
                _BackColor = value
            End Set
        End Property

        Public Sub New()

            ForeColor = 7
            BackColor = 0

            _ForeColor = 7
            _BackColor = 0

        End Sub

        ''' <summary>
        ''' The field writes below replace the 7 and 0 set through the properties, so the instance
        ''' ends up holding the given colours.
        ''' </summary>
        Public Sub New(ByVal ForeColor As Byte, ByVal BackColor As Byte)

            Me.ForeColor = 7
            Me.BackColor = 0

            _ForeColor = ForeColor
            _BackColor = BackColor

        End Sub

        ''' <summary>
        ''' Compares both colour bytes. Both operands must be non-Nothing because their properties
        ''' are read directly.
        ''' </summary>
        Public Shared Operator =(ByVal sc1 As SelectColors, ByVal sc2 As SelectColors) As Boolean
            Return IIf(sc1.ForeColor = sc2.ForeColor AndAlso sc1.BackColor = sc2.BackColor, True, False)
        End Operator

        Public Shared Operator <>(ByVal sc1 As SelectColors, ByVal sc2 As SelectColors) As Boolean
            Return Not (sc1 = sc2)
        End Operator

        ''' <summary>
        ''' Nothing, or an object of any other type, falls back to Object.Equals, which compares
        ''' references and so gives False against this instance.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean

            If obj Is Nothing Or Not TypeOf obj Is SelectColors Then
                Return MyBase.Equals(obj)
            Else
                Return CType(obj, SelectColors) = Me
            End If

        End Function

        Public Overrides Function ToString() As String
            ' Formats as "fore, back", e.g. "7, 0" for the defaults.
            Return _ForeColor.ToString & ", " & _BackColor.ToString
        End Function

        ''' <summary>
        ''' The back colour digit comes first, then the fore colour, so fore 7 on back 1 gives "17".
        ''' The parts are not padded, so a value above 15 lengthens the string: back 16, fore 7
        ''' gives "107".
        ''' </summary>
        Public Function ToHex() As String
            Return Hex(_BackColor).ToString & Hex(_ForeColor).ToString.ToUpper
        End Function

    End Class
End Class
