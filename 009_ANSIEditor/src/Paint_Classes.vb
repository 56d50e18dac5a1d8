' Holds the options under which a selection-tool plugin takes over keyboard, mouse and paint
' handling, and it switches those options into the shared paint settings. A PlugInToolMode is
' built for one tool and its redirect flags are set. ValidateAndActivate then checks that the
' tool's ID is in oSelectionTools and, unless only simulating, stores the instance as
' oPaintSettings.PluginToolModeSettings and sets PlugInToolModeEnabledRestricted.
' RequestToolModeStop and RequestCancelToolMode clear that shared state, and the cancel path also
' calls the tool's CancelEventHandler. LocalID ties the active settings to one instance, so a stop
' from an instance that is not the active one is refused. SauceProp is a separate holder of two
' byte codes and four strings.
Imports ANSI_Editor.GlobalSupport

''' <summary>
''' PlugIn ToolMode Object for Activation/Deactivation as tooloption
''' </summary>
Public Class PlugInToolMode
    Implements IPluginToolMode
    ''' <summary>
    ''' A fresh GUID in format "N", 32 hex digits without hyphens, for each instance; stop and
    ''' cancel compare it with the active settings' LocalID.
    ''' </summary>
    Friend _LocalID As String = ""
    Private _ToolCLSID As String = ""
    Private _ValidationErrorMessage As String = ""
    Private _isValid As Boolean = False
    Private _PluginType As ePluginTypes = ePluginTypes.Not_Specified
    Private _ReDirectKeyBoardEvents As Boolean
    Private _ExclusiveKeyboardEvents As Boolean
    Private _RediRectMouseEvents As Boolean
    Private _ExclusiveMouseEvents As Boolean
    Private _RediRectPaintEvents As Boolean
    Private _CustomDataStorage As Object
    Private _Suspended As Boolean

    ''' <summary>
    ''' initialize as Selectiontool
    ''' </summary>
    Public Sub New(t As ISelectionTool)
        RedirectKeyBoardEvents = False
        ExclusiveKeyboardEvents = False
        RedirectMouseEvents = False
        ExclusiveMouseEvents = False
        RedirectPaintEvents = False
        CustomDataStorage = Nothing
        Suspended = False
        _PluginType = ePluginTypes.Selection_Tool
        _ToolCLSID = t.ID
        _LocalID = System.Guid.NewGuid.ToString("N")
    End Sub

    ''' <summary>
    ''' Unique ID for this Toolmode
    ''' </summary>
    Public ReadOnly Property LocalID() As String Implements IPluginToolMode.LocalID
        Get
            Return _LocalID
        End Get
    End Property

    ''' <summary>
    ''' wether or not Toolmode has been validated
    ''' </summary>
    Public ReadOnly Property isValid() As Boolean Implements IPluginToolMode.isValid
        Get
            ' True after a validation passes, a simulated one included; reset to False at the
            ' start of each ValidateAndActivate.
            Return _isValid
        End Get
    End Property
    ''' <summary>
    ''' The ToolCLSID passed at initialisation
    ''' </summary>
    Public ReadOnly Property ToolCLSID As String Implements IPluginToolMode.ToolCLSID
        Get
            Return _ToolCLSID
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when a tool was found and cancelled. A selection-tool requester must match
    ''' this instance's CLSID and the active LocalID, and must pass both c and s. A canvas requester
    ''' only needs some tool mode to be active, even one belonging to another instance. Any other
    ''' requester type gets False.
    ''' </summary>
    Public Function RequestCancelToolMode(requester As Object, Optional c As ICanvas = Nothing, Optional s As IPaintSettings = Nothing) As Boolean Implements IPluginToolMode.RequestCancelToolMode
        Dim r As Boolean = False
        If TypeOf (requester) Is ISelectionTool Then

            If _ToolCLSID = (DirectCast(requester, ISelectionTool).ID) AndAlso oPaintSettings.PlugInToolModeEnabled AndAlso oPaintSettings.PluginToolModeSettings IsNot Nothing AndAlso oPaintSettings.PluginToolModeSettings.LocalID = _LocalID AndAlso c IsNot Nothing AndAlso s IsNot Nothing Then

                r = True
            End If
        ElseIf TypeOf (requester) Is ICanvas Then
            If oPaintSettings.PlugInToolModeEnabled AndAlso oPaintSettings.PluginToolModeSettings IsNot Nothing Then

                r = True
            End If
        End If
        Dim res As Boolean = False
        If r = True Then
            ' The lookup uses the active settings' ToolCLSID, not _ToolCLSID, so on the canvas
            ' path whichever tool is currently active gets cancelled.
            For n = 0 To oSelectionTools.Count - 1
                If oSelectionTools(n).ID = oPaintSettings.PluginToolModeSettings.ToolCLSID Then
                    ' Shared state is cleared before CancelEventHandler runs, so the handler sees
                    ' no active tool mode; if no tool ID matches, nothing is cleared and the
                    ' result stays False.
                    oPaintSettings.PlugInToolModeEnabledRestricted = False
                    oPaintSettings.PluginToolModeSettings = Nothing
                    If TypeOf (requester) Is ISelectionTool Then
                        oSelectionTools(n).CancelEventHandler(c, s)
                    ElseIf TypeOf (requester) Is ICanvas Then
                        ' A canvas request supplies no c or s, so it passes itself and the global
                        ' settings.
                        oSelectionTools(n).CancelEventHandler(DirectCast(requester, ICanvas), oPaintSettings)
                    End If

                    res = True
                    Exit For
                End If
            Next
        End If
        Return res
    End Function
    ''' <summary>
    ''' request the Tool to stop Toolmode
    ''' </summary>
    Public Function RequestToolModeStop(t As ISelectionTool) As Boolean Implements IPluginToolMode.RequestToolModeStop
        ' Unlike cancel, this only clears the shared settings and never calls CancelEventHandler;
        ' it returns True only when t owns this mode and this instance is the active one.
        Dim r As Boolean = True
        If _ToolCLSID = t.ID AndAlso oPaintSettings.PlugInToolModeEnabled AndAlso oPaintSettings.PluginToolModeSettings IsNot Nothing AndAlso oPaintSettings.PluginToolModeSettings.LocalID = _LocalID Then
            oPaintSettings.PlugInToolModeEnabledRestricted = False
            oPaintSettings.PluginToolModeSettings = Nothing
        Else
            r = False
        End If
        Return r
    End Function

    ''' <summary>
    ''' Validate the PlugIn Toolmode and start it is valid
    ''' </summary>
    Public Function ValidateAndActivate(Optional simulateonly As Boolean = False) As Boolean Implements IPluginToolMode.ValidateAndActivate
        ' check for toolid and clsid and is installed

        Dim r As Boolean = True
        ' Each call starts from a clean state, so the message and isValid describe only the latest
        ' attempt.
        _ValidationErrorMessage = ""
        _isValid = False
        If _ToolCLSID = "" Then
            r = False
            _ValidationErrorMessage += "- ToolCSID is missing" & vbNewLine
        End If
        If r = True Then
            ' Only Selection_Tool gets an existence check; other types pass once a CLSID is
            ' present.
            If _PluginType = ePluginTypes.Selection_Tool Then
                ' we have a selectionTool
                Try
                    If oSelectionTools.CheckExistsByCLSID(_ToolCLSID) = False Then
                        r = False
                        ' Example: an unknown ID abc yields "- Tool with ID: 'abc' not found in
                        ' collection of active Selection Tool", with the enum name's underscore
                        ' replaced by a space.
                        _ValidationErrorMessage += "- Tool with ID: '" & _ToolCLSID & "' not found in collection of active " & PluginType.ToString.Replace("_", " ") & vbNewLine
                    End If
                Catch ex As Exception
                    ' A lookup exception becomes a failed result and a message line instead of
                    ' propagating; the inner exception's message is preferred when there is one.
                    r = False
                    _ValidationErrorMessage += "- Unhandled Exception occured during validation. Err Msg: " & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message) & vbNewLine
                End Try

            End If
            If r = True Then
                ' some options checking
                If ExclusiveKeyboardEvents = True And RedirectKeyBoardEvents = False Then
                    ExclusiveKeyboardEvents = False
                End If
                If ExclusiveMouseEvents = True And RedirectMouseEvents = False Then
                    ExclusiveMouseEvents = False
                End If

            End If
        End If
        If r Then
            _isValid = True
            ' With simulateonly True the mode is validated and isValid set, but the shared
            ' settings are left untouched.
            If simulateonly = False Then
                Try
                    oPaintSettings.PlugInToolModeEnabledRestricted = True
                    oPaintSettings.PluginToolModeSettings = Me
                Catch ex As Exception
                    _ValidationErrorMessage += "- Unhandled Exception occured during ToolMode Activation. Err Msg: " & ex.Message & vbNewLine
                    If ex.InnerException IsNot Nothing Then
                        _ValidationErrorMessage += " Inner Exception: " & ex.InnerException.Message & vbNewLine & "  Stack: " & ex.InnerException.StackTrace & vbNewLine
                    End If
                    ' If storing the settings throws, the restricted flag is reset and the method
                    ' returns False, with the exception text and any inner message and stack in
                    ' ValidationErrorMessage.
                    oPaintSettings.PlugInToolModeEnabledRestricted = False
                    r = False
                End Try
            End If
        End If
        Return r
    End Function
    ''' <summary>
    ''' FAILED Validation message
    ''' </summary>
    Public ReadOnly Property ValidationErrorMessage() As String Implements IPluginToolMode.ValidationErrorMessage
        Get
            ' Each entry starts with "- " and ends with a newline; empty after a run with no
            ' problems.
            Return _ValidationErrorMessage
        End Get
    End Property
    ''' <summary>
    ''' Type of plugin
    ''' </summary>
    Public ReadOnly Property PluginType() As ePluginTypes Implements IPluginToolMode.PluginType
        Get
            Return _PluginType
        End Get
    End Property
    ''' <summary>
    ''' If Toolmode is enabled for Keyboardevents they will redirected to the SelectionTool.keyevent method
    ''' </summary>
    Public Property RedirectKeyBoardEvents() As Boolean Implements IPluginToolMode.RedirectKeyBoardEvents
        Get
            Return _ReDirectKeyBoardEvents
        End Get
        Set(value As Boolean)
            _ReDirectKeyBoardEvents = value
        End Set
    End Property

    ''' <summary>
    '''  If true all other keyevents will NOT be processed
    ''' </summary>
    Public Property ExclusiveKeyboardEvents() As Boolean Implements IPluginToolMode.ExclusiveKeyboardEvents
        Get
            Return _ExclusiveKeyboardEvents
        End Get
        Set(value As Boolean)
            _ExclusiveKeyboardEvents = value
        End Set
    End Property

    ''' <summary>
    '''  If Toolmode is enabled for Mouseups/downs they will redirected to the SelectionTool.MouseEvent method
    ''' </summary>
    Public Property RedirectMouseEvents() As Boolean Implements IPluginToolMode.RedirectMouseEvents
        Get
            Return _RediRectMouseEvents
        End Get
        Set(value As Boolean)
            _RediRectMouseEvents = value
        End Set
    End Property

    ''' <summary>
    '''  If true all other mouseevents will NOT be processed
    ''' </summary>
    Public Property ExclusiveMouseEvents() As Boolean Implements IPluginToolMode.ExclusiveMouseEvents
        Get
            Return _ExclusiveMouseEvents
        End Get
        Set(value As Boolean)
            _ExclusiveMouseEvents = value
        End Set
    End Property

    ''' <summary>
    ''' if Pluginmode is enable the tool may redraw the Screen and the LowerLayer in the Calling Procedure
    ''' </summary>
    Public Property RedirectPaintEvents() As Boolean Implements IPluginToolMode.RedirectPaintEvents
        Get
            Return _RediRectPaintEvents
        End Get
        Set(value As Boolean)
            _RediRectPaintEvents = value
        End Set
    End Property

    ''' <summary>
    ''' Custom Data if needed
    ''' </summary>
    Public Property CustomDataStorage() As Object Implements IPluginToolMode.CustomDataStorage
        Get
            Return _CustomDataStorage
        End Get
        Set(value As Object)
            _CustomDataStorage = value
        End Set
    End Property


    ''' <summary>
    ''' If true oPaintSettings.PlugInToolModeEnabledRestricted is dropped till reset to false 
    ''' </summary>
    Public Property Suspended() As Boolean Implements IPluginToolMode.Suspended
        Get
            Return _Suspended
        End Get
        Set(value As Boolean)
            _Suspended = value
        End Set
    End Property


End Class

''' <summary>
''' Holds two byte codes and four strings exactly as given to the constructor; nothing here checks
''' or converts them.
''' </summary>
Public Class SauceProp
    Implements ISauceProp

    Public Property DataType As Byte Implements ISauceProp.DataType
    Public Property FileType As Byte Implements ISauceProp.FileType
    Public Property sTInfo1 As String Implements ISauceProp.sTInfo1
    Public Property sTInfo2 As String Implements ISauceProp.sTInfo2
    Public Property sTInfo3 As String Implements ISauceProp.sTInfo3
    Public Property sFlags As String Implements ISauceProp.sFlags

    Public Sub New(ByVal DT As Byte, ByVal FT As Byte, ByVal TI1 As String, ByVal TI2 As String, ByVal TI3 As String, ByVal Fl As String)
        DataType = DT
        FileType = FT
        sTInfo1 = TI1
        sTInfo2 = TI2
        sTInfo3 = TI3
        sFlags = Fl
    End Sub
End Class
