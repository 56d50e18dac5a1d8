''' <summary>
''' Option codes for the page's toANS overloads; None is 0.
''' </summary>
Public Enum eANSIOption
    None = 0
    Home = 1
    Clear = 2
End Enum
