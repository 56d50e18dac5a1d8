''' <summary>
''' The graphic attributes one ESC[...m sequence sets: Flags tells which of them it names,
''' ForeColor and BackColor keep the SGR codes (30-37, 40-47).
''' </summary>
<Serializable()>
Public Class AnsiAttr

    Public Property Flags As enumSetAttribute = enumSetAttribute.None
    ''' <summary>
    ''' ForeColor 37 and BackColor 40 are the SGR codes that a Reset in SetAttribute also restores,
    ''' so a new AnsiAttr equals a freshly reset one in its colours and booleans.
    ''' </summary>
    Public Property ForeColor As Integer = 37
    Public Property BackColor As Integer = 40
    Public Property Blink As Boolean = False
    Public Property Reversed As Boolean = False
    Public Property Bold As Boolean = False

    ''' <summary>Reset puts every attribute back to grey on black.</summary>
    Public Sub SetAttribute(ByVal a As enumSetAttribute, ByVal value As Integer)
        ' Reset is tested by equality and not as a bit, so a Reset value combined with other bits
        ' falls into the Else branch.
        If a = enumSetAttribute.Reset Then
            ForeColor = 37 : BackColor = 40
            Blink = False : Reversed = False : Bold = False
        Else
            ' A may name several attributes at once, and each named one takes the same value. The
            ' booleans become True for any nonzero value.
            If (a And enumSetAttribute.ForeColor) <> 0 Then ForeColor = value
            If (a And enumSetAttribute.BackColor) <> 0 Then BackColor = value
            If (a And enumSetAttribute.Blink) <> 0 Then Blink = value <> 0
            If (a And enumSetAttribute.Reversed) <> 0 Then Reversed = value <> 0
            If (a And enumSetAttribute.Bold) <> 0 Then Bold = value <> 0
        End If
        ' Flags only accumulates. After SetAttribute(ForeColor, 31) and then SetAttribute(Bold,
        ' 1), both bits stay set, and even a Reset call adds its own bit here.
        Flags = Flags Or a
    End Sub

    ''' <summary>
    ''' Only the three boolean attributes are cleared. ForeColor and BackColor keep their values
    ''' even when their bits are removed from Flags.
    ''' </summary>
    Public Sub RemoveBitAttribute(ByVal a As enumSetAttribute)
        If (a And enumSetAttribute.Blink) <> 0 Then Blink = False
        If (a And enumSetAttribute.Reversed) <> 0 Then Reversed = False
        If (a And enumSetAttribute.Bold) <> 0 Then Bold = False
        Flags = Flags And Not a
    End Sub

    ''' <summary>
    ''' Copies all six properties, so afterwards Equals(aa) holds. AnsiCmd uses this to keep a copy
    ''' of its own.
    ''' </summary>
    Public Sub SetAttributes(ByVal aa As AnsiAttr)
        Flags = aa.Flags
        ForeColor = aa.ForeColor
        BackColor = aa.BackColor
        Blink = aa.Blink
        Reversed = aa.Reversed
        Bold = aa.Bold
    End Sub

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim aa As AnsiAttr = TryCast(obj, AnsiAttr)
        Return aa IsNot Nothing AndAlso aa.Flags = Flags AndAlso aa.ForeColor = ForeColor AndAlso aa.BackColor = BackColor AndAlso
            aa.Blink = Blink AndAlso aa.Reversed = Reversed AndAlso aa.Bold = Bold
    End Function

    ''' <summary>
    ''' The booleans are left out of the hash. Objects that are equal still share Flags and both
    ''' colours, so they hash alike; the defaults put 37 &lt;&lt; 8 Or 40 = 9512 in the low bits.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return (CInt(Flags) << 16) Or (ForeColor << 8) Or BackColor
    End Function

End Class

''' <summary>
''' One command of an ANSI file as FileTypeANS reports it while parsing (see AnsiCmdList).
''' </summary>
<Serializable()>
Public Class AnsiCmd

    Public Property Typ As enumAnsiCommands
    Public Property ValueType As enumAttributeValueTypes
    Public Property Value As Integer
    Public Property Position As Drawing.Point
    Public Property Text As String
    Public Property Attributes As AnsiAttr

    Public Sub New(ByVal t As enumAnsiCommands, ByVal att As enumAttributeValueTypes, ByVal val As Integer, ByVal pos As Drawing.Point, ByVal str As String, ByVal aa As AnsiAttr)
        Typ = t
        ValueType = att
        Value = val
        Position = pos
        Text = str
        ' With aa Nothing, Attributes stays Nothing. Otherwise the command holds a separate copy,
        ' so later changes to the caller's AnsiAttr don't alter it.
        If aa IsNot Nothing Then
            Attributes = New AnsiAttr
            Attributes.SetAttributes(aa)
        End If
    End Sub

End Class
