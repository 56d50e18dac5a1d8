' Stand-in for System.Data.SqlServerCe.SqlCeParameterCollection: named parameters handed to the SQLite command.
Imports Mono.Data.Sqlite

''' <summary>
''' Hands parameters to SQLite, turning Nothing into DBNull.
''' </summary>
Public Class SqlCeParameterCollection

    Private ReadOnly _Cmd As SqliteCommand

    Friend Sub New(cmd As SqliteCommand)
        _Cmd = cmd
    End Sub

    Public Function Add(parameterName As String, value As Object) As Common.DbParameter
        Return _Cmd.Parameters.AddWithValue(parameterName, If(value, DBNull.Value))
    End Function

    Public Function AddWithValue(parameterName As String, value As Object) As Common.DbParameter
        Return Add(parameterName, value)
    End Function

End Class
