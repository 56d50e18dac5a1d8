Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' A keys set in a .Key file (the set serialized as it is) and its copies.
''' </summary>
Partial Public Class KeysSet

    ''' <summary>
    ''' A separate copy: edits to it leave this set as it is.
    ''' </summary>
    Public Function Clone() As KeysSet
        Using ms As New IO.MemoryStream
            Dim bf As New BinaryFormatter
            bf.Serialize(ms, Me)
            ms.Position = 0
            Return CType(bf.Deserialize(ms), KeysSet)
        End Using
    End Function

    Public Function WriteToFile(sFile As String) As Boolean
        Try
            Using fs As New IO.FileStream(sFile, IO.FileMode.Create)
                Dim bf As New BinaryFormatter
                bf.Serialize(fs, Me)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes the ID, label, tooltips and characters of the set in the file; False when the file
    ''' holds no keys set.
    ''' </summary>
    Public Function LoadFromFile(sFile As String) As Boolean
        Try
            Dim k As KeysSet
            Using fs As New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read)
                Dim bf As New BinaryFormatter
                k = TryCast(bf.Deserialize(fs), KeysSet)
            End Using
            If k Is Nothing Then Return False
            _ID = k.ID
            Label = k.Label
            Tooltips = k.Tooltips
            SetsInternal = k.SetsInternal
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
