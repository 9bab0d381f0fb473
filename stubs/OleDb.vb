' Stand-in for the OleDb provider of the project database (no Access engine or OLE DB provider
' can be had here): the classes and members that the code calls, handing the work to SQLite
' through Mono.Data.Sqlite on the file that the connection string's Data Source names.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As New SqliteConnection()

        Public Sub New(ByVal connectionString As String)
            Dim Builder As New Common.DbConnectionStringBuilder()
            Builder.ConnectionString = connectionString
            Sqlite.ConnectionString = "Data Source=" & CStr(Builder("Data Source"))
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
        Private ReadOnly Sql As String
        Public Connection As OleDbConnection

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Sql = commandText
            Me.Connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(New SqliteCommand(Sql, Connection.Sqlite).ExecuteReader())
        End Function

        Public Sub Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

End Namespace
