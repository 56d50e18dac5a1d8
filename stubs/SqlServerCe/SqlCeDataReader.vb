' Stand-in for System.Data.SqlServerCe.SqlCeDataReader: reads SQLite rows, giving int columns as Integer as SQL Server Compact does.
Imports Mono.Data.Sqlite

Public Class SqlCeDataReader
    Implements IDisposable

    Private ReadOnly _Rdr As SqliteDataReader

    Friend Sub New(rdr As SqliteDataReader)
        _Rdr = rdr
    End Sub

    Public Function Read() As Boolean
        Return _Rdr.Read()
    End Function

    Default Public ReadOnly Property Item(name As String) As Object
        Get
            Return AsCeValue(_Rdr(name))
        End Get
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        _Rdr.Dispose()
    End Sub

    Friend Shared Function AsCeValue(value As Object) As Object
        ' This narrows by value rather than by column type, so small bigint values become Integer,
        ' whereas SQL Server Compact keeps them Long.
        If TypeOf value Is Long AndAlso CLng(value) >= Integer.MinValue AndAlso CLng(value) <= Integer.MaxValue Then Return CInt(value)
        Return value
    End Function

End Class
