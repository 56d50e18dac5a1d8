''' <summary>
''' Attribute flags, one bit each; Reset combines all five, value 31.
''' </summary>
<Serializable()>
<System.Flags()>
Public Enum enumSetAttribute
    None = 0
    ForeColor = 2 ^ 0
    BackColor = 2 ^ 1
    Blink = 2 ^ 2
    Reversed = 2 ^ 3
    Bold = 2 ^ 4
    Reset = ForeColor + BackColor + Blink + Reversed + Bold
End Enum
