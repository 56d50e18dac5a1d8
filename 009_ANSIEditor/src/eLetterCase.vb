''' <summary>
''' Letter case setting; NotApplicable is 0, the default, and serialisable.
''' </summary>
<Serializable()> _
Public Enum eLetterCase
    NotApplicable
    UpperCase
    LowerCase
End Enum
