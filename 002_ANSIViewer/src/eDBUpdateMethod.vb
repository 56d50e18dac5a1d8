''' <summary>
''' Undetermined is 0, so a new or unset field reads as no state.
''' </summary>
Public Enum eDBUpdateMethod
    Undetermined = 0 'No state has been set yet.
    Insert = 1 'Insert Record
    Update = 2 'Update existing Record
End Enum
