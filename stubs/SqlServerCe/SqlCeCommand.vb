' Stand-in for System.Data.SqlServerCe.SqlCeCommand: runs the statement on SQLite, after turning the two
' SQL Server Compact forms SQLite lacks ("DELETE table" without FROM, 0x... binary literals) into SQLite's.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class SqlCeCommand
    Implements IDisposable

    Private ReadOnly _Cmd As SqliteCommand

    Public ReadOnly Property Parameters As SqlCeParameterCollection

    Public Sub New(commandText As String, connection As SqlCeConnection)
        Dim sql As String = Regex.Replace(commandText, "^\s*DELETE\s+(?!FROM\b)", "DELETE FROM ", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\b0x([0-9A-Fa-f]*)\b", "X'$1'")
        _Cmd = New SqliteCommand(sql, connection.Inner)
        Parameters = New SqlCeParameterCollection(_Cmd)
    End Sub

    Public Property CommandTimeout As Integer
        Get
            Return _Cmd.CommandTimeout
        End Get
        Set(value As Integer)
            _Cmd.CommandTimeout = value
        End Set
    End Property

    Public Function ExecuteReader() As SqlCeDataReader
        Return New SqlCeDataReader(_Cmd.ExecuteReader())
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return _Cmd.ExecuteNonQuery()
    End Function

    Public Function ExecuteScalar() As Object
        ' A bigint value that fits in Int32 comes back as Integer here, whereas SQL Server Compact
        ' returns such a column as Long.
        Return SqlCeDataReader.AsCeValue(_Cmd.ExecuteScalar())
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _Cmd.Dispose()
    End Sub

End Class
