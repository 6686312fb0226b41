' Stand-in for the Jet OLE DB engine, which can't be had on Linux, and for Mono's OleDb classes,
' which are not implemented. It holds the OleDb members that the project calls and hands the SQL
' to SQLite through Mono.Data.Sqlite, so the database file is a SQLite file. The classes stand in
' the global namespace so that OleDbConnection and the rest bind here before System.Data.OleDb.

Public Class OleDbConnection
    Friend ReadOnly Sqlite As Mono.Data.Sqlite.SqliteConnection

    Public Sub New(ByVal connectionString As String)
        Dim settings As New System.Data.Common.DbConnectionStringBuilder
        settings.ConnectionString = connectionString
        ' Jet takes Windows paths; a missing file fails as Jet's does.
        Dim file As String = CStr(settings("Data Source")).Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        Sqlite = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
    End Sub

    Public ReadOnly Property State() As ConnectionState
        Get
            Return Sqlite.State
        End Get
    End Property

    Public Sub Open()
        Sqlite.Open()
    End Sub

    Public Sub Close()
        Sqlite.Close()
    End Sub
End Class

Public Class OleDbCommand
    Private ReadOnly Sqlite As Mono.Data.Sqlite.SqliteCommand

    Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
        Sqlite = New Mono.Data.Sqlite.SqliteCommand(sql, connection.Sqlite)
    End Sub

    Public Function ExecuteReader() As OleDbDataReader
        Return New OleDbDataReader(Sqlite.ExecuteReader())
    End Function

    Public Sub Dispose()
        Sqlite.Dispose()
    End Sub
End Class

Public Class OleDbDataReader
    Private ReadOnly Sqlite As Mono.Data.Sqlite.SqliteDataReader

    Friend Sub New(ByVal reader As Mono.Data.Sqlite.SqliteDataReader)
        Sqlite = reader
    End Sub

    Public Function Read() As Boolean
        Return Sqlite.Read()
    End Function

    Public Sub Close()
        Sqlite.Close()
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return Sqlite(name)
        End Get
    End Property
End Class

Public Class OleDbDataAdapter
    Private ReadOnly Sqlite As Mono.Data.Sqlite.SqliteDataAdapter

    Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
        Sqlite = New Mono.Data.Sqlite.SqliteDataAdapter(sql, connection.Sqlite)
    End Sub

    Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Return Sqlite.Fill(dataSet, srcTable)
    End Function
End Class
