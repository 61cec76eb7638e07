' Stand-in for OleDb and the Jet provider, which Mono does not have: it runs the form's SQL as written
' on the SQLite file named by the connection string's Data Source, with only the members that
' FrmSetupHS calls. It is compiled into the program, so that these names win over System.Data's.

Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim Builder As New Common.DbConnectionStringBuilder()
            Builder.ConnectionString = connectionString
            Sqlite = New SqliteConnection("Data Source=" & CStr(Builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sqlite As SqliteCommand

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Sqlite = New SqliteCommand(sql, connection.Sqlite)
        End Sub

        ' SQLite binds these to the ? markers by position, as OleDb does.
        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return Sqlite.Parameters
            End Get
        End Property
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly Adapter As SqliteDataAdapter

        Public Sub New(ByVal command As OleDbCommand)
            Adapter = New SqliteDataAdapter(command.Sqlite)
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Adapter.Fill(dataSet, srcTable)
        End Function
    End Class

End Namespace
