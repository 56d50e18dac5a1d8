''' <summary>
''' A set of F-key characters: ten sets of twelve character codes (F1 to F12), each with the
''' tooltip that names it. DefaultKeysSet and KeySetC64a derive from it.
''' </summary>
<Serializable>
Partial Public Class KeysSet

    Public Overridable ReadOnly Property ID As String = Guid.NewGuid.ToString("N")
    Public Property Label As String = ""
    Public Property Tooltips As String() = New String(9) {}
    Public Property SetsInternal As Array = New Array(9) {}

    ''' <summary>
    ''' Set n holds the twelve characters of F1 to F12.
    ''' </summary>
    Public ReadOnly Property Sets(n As Integer) As Byte()
        Get
            Return CType(SetsInternal(n), Byte())
        End Get
    End Property

End Class
