''' <summary>
''' Two font kinds numbered from 1; Serializable lets values be serialised.
''' </summary>
<Serializable()> _
Public Enum eAnsiFontTypes
    AnsiFont = 1
    AsciiFont = 2
End Enum
