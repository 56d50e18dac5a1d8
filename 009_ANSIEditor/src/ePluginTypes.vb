''' <summary>
''' Plugin categories in steps of ten; 0 is unspecified.
''' </summary>
Public Enum ePluginTypes
    Not_Specified = 0
    Selection_Tool = 10
    ToolBar_Tool = 20
    ImportFilter_Tool = 30
    ExportFilter_Tool = 40
End Enum
