Namespace Fonts

    ''' <summary>
    ''' One slot per code 33 to 126, so slot i is code i + 33; both constructors fill exactly 94
    ''' slots.
    ''' </summary>
    <Serializable()> Public Class AnsiFontCharacterList
        Inherits List(Of AnsiFontCharacter)

        Public Sub New()
            For i = 0 To 93
                Me.Add(New AnsiFontCharacter)
            Next
        End Sub

        Public Sub New(l As AnsiFontCharacterList)
            For i = 0 To 93
                Dim n As New AnsiFontCharacter(l(i))
                Me.Add(n)
            Next
        End Sub

        ''' <summary>
        ''' Each slot of the new list gets a clone of the item in the same slot here.
        ''' </summary>
        Public Function Clone() As AnsiFontCharacterList
            Dim n As New AnsiFontCharacterList
            For i = 0 To Me.Count - 1
                n(i) = Me(i).Clone
            Next
            Return n
        End Function



        ''' <summary>
        ''' Maps one character to its slot, e.g. "A" (65) gives 32; other lengths or codes outside
        ''' the list give -1.
        ''' </summary>
        Public Function FindListIndex(sChar As String) As Integer
            If sChar.Length <> 1 Then Return -1
            Dim idx As Integer = Asc(sChar) - 33
            If idx >= 0 And idx < Me.Count Then Return idx ' We found the character index
            Return -1
        End Function

    End Class

End Namespace
