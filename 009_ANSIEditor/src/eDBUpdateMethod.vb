''' <summary>
''' How a record is written: insert or update, 0 while undecided.
''' </summary>
Public Enum eDBUpdateMethod
    Undetermined = 0
    Insert = 1
    Update = 2
End Enum
