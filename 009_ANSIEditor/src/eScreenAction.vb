''' <summary>
''' What ScreenCharPage.Undo and Redo do with an undo entry, by the UndoObject.eUndoAction it
''' was recorded with: an inserted line is undone like a backspace (the line goes), a deleted line
''' like an Enter (the line comes back), an inserted column by deleting it and the other way round.
''' </summary>
Public Enum eScreenAction
    Normal = UndoObject.eUndoAction.ScreenCharList
    Reset = UndoObject.eUndoAction.ClearScreen
    Backspace = UndoObject.eUndoAction.InsertLine
    Enter = UndoObject.eUndoAction.DeleteLine
    DeleteColumn = UndoObject.eUndoAction.InsertColumn
    InsertColumn = UndoObject.eUndoAction.DeleteColumn
    ColorMap = UndoObject.eUndoAction.RemapColors
    ''' <summary>
    ''' A colour mapping of the foreground (eColorType.ForeColor).
    ''' </summary>
    FColor = eColorType.ForeColor
End Enum
