''' <summary>
''' The old editor's tool mode (Settings.DefaultTool, not used by the editor any more).
''' </summary>
Public Enum eToolsMode
    Draw = 0
End Enum
