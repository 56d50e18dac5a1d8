''' <summary>
''' Contract for a plugin that runs as a tool mode: it reports whether it is valid and why not,
''' validates and activates (optionally only simulating), answers stop and cancel requests, and
''' holds switches to redirect keyboard, mouse and paint events, the first two optionally
''' exclusively.
''' </summary>
Public Interface IPluginToolMode

    ReadOnly Property isValid As Boolean
    ReadOnly Property ToolCLSID As String

    ReadOnly Property ValidationErrorMessage As String

    ReadOnly Property PluginType As ePluginTypes
    ReadOnly Property LocalID As String

    Function ValidateAndActivate(Optional ByVal simulateonly As Boolean = False) As Boolean
    Function RequestToolModeStop(ByVal t As ISelectionTool) As Boolean
    Function RequestCancelToolMode(ByVal requester As Object, Optional ByVal c As ICanvas = Nothing, Optional ByVal s As IPaintSettings = Nothing) As Boolean

    Property RedirectKeyBoardEvents As Boolean
    Property ExclusiveKeyboardEvents As Boolean
    Property RedirectMouseEvents As Boolean
    Property ExclusiveMouseEvents As Boolean
    Property RedirectPaintEvents As Boolean

    Property CustomDataStorage As Object
    Property Suspended As Boolean

End Interface
