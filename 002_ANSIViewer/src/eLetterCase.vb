''' <summary>
''' Serializable case choice; NotApplicable is zero, the value an unset field holds.
''' </summary>
<Serializable()> _
Public Enum eLetterCase
    NotApplicable
    UpperCase
    LowerCase
End Enum
