' Stand-in for System.Data.SqlServerCe.SqlCeConnection: opens the .sdf file named by "Data Source" through Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Public Class SqlCeConnection
    Implements IDisposable

    Friend ReadOnly Inner As SqliteConnection

    Public Sub New(connectionString As String)
        Dim csb As New Common.DbConnectionStringBuilder()
        csb.ConnectionString = connectionString
        Dim file As String = CStr(csb("Data Source"))
        If file.StartsWith("|DataDirectory|", StringComparison.OrdinalIgnoreCase) Then
            Dim dataDir As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
            If String.IsNullOrEmpty(dataDir) Then dataDir = AppDomain.CurrentDomain.BaseDirectory
            file = IO.Path.Combine(dataDir, file.Substring("|DataDirectory|".Length).TrimStart("\"c, "/"c))
        End If
        file = file.Replace("\"c, IO.Path.DirectorySeparatorChar)
        ' Like SQL Server Compact, opening a file that does not exist fails instead of creating it.
        Inner = New SqliteConnection("Data Source=" & file & ";Version=3;FailIfMissing=True;Default Timeout=30")
    End Sub

    Public ReadOnly Property State As ConnectionState
        Get
            Return Inner.State
        End Get
    End Property

    Public Sub Open()
        Inner.Open()
    End Sub

    Public Sub Close()
        Inner.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Inner.Dispose()
    End Sub

End Class
