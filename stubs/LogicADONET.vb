' Stand-in for the suite's LogicADONET, which is not to be had: a connection and a record set on the
' company database in MariaDB, through MySqlConnector, with only the members that FrmSetupHS calls.

Imports MySqlConnector

Namespace Global.LogicADONET

    Public Enum LogicDataSetOpenType
        Snapshot
        Dynamic
    End Enum

    Public Class LogicDataConnection
        Friend ReadOnly Connection As MySqlConnection
        Friend Transaction As MySqlTransaction

        Public Sub New(ByVal connectionString As String)
            Connection = New MySqlConnection(connectionString)
            Connection.Open()
            ' The placeholder row is inserted with an explicit Code 0, which must stay 0.
            ExecuteQuery("SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_AUTO_VALUE_ON_ZERO')")
        End Sub

        ' This is no SQL Server (ADODB) connection: the form takes its other dialect, which MariaDB runs.
        Public ReadOnly Property IsADODBConnection() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Sub BeginTrans()
            Transaction = Connection.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            Transaction.Commit()
            Transaction = Nothing
        End Sub

        Public Sub RollBack()
            Transaction.Rollback()
            Transaction = Nothing
        End Sub

        Public Sub ExecuteQuery(ByVal sql As String)
            Execute(sql, Nothing)
        End Sub

        Public Function Execute(ByVal sql As String, ByVal options As Object) As Integer
            Using Command As New MySqlCommand(sql, Connection, Transaction)
                Return Command.ExecuteNonQuery()
            End Using
        End Function
    End Class

    ''' <summary>
    ''' The rows of a query, with the first row (or a new one) as the current row. Both open types
    ''' can be edited here.
    ''' </summary>
    Public Class LogicDataSet
        Private Adapter As MySqlDataAdapter
        Private Table As DataTable
        Private Row As DataRow

        Public Sub OpenRecordset(ByVal sql As String, ByVal openType As LogicDataSetOpenType, ByVal connection As LogicDataConnection)
            Adapter = New MySqlDataAdapter(New MySqlCommand(sql, connection.Connection, connection.Transaction))
            Table = New DataTable()
            Adapter.Fill(Table)
        End Sub

        Public ReadOnly Property RecordCount() As Integer
            Get
                Return Table.Rows.Count
            End Get
        End Property

        Public Function GetFieldValue(ByVal name As String) As Object
            Return Table.Rows(0)(name)
        End Function

        Public Sub Edit()
            Row = Table.Rows(0)
        End Sub

        Public Sub AddNew()
            Row = Table.NewRow()
            Table.Rows.Add(Row)
        End Sub

        Public Sub SetFieldValue(ByVal name As String, ByVal value As Object)
            Row(name) = If(value, DBNull.Value)
        End Sub

        Public Sub Update(ByVal options As Object)
            Using Builder As New MySqlCommandBuilder(Adapter)
                Adapter.Update(Table)
            End Using
        End Sub

        Public Sub CloseRecordset()
            Adapter = Nothing
            Table = Nothing
            Row = Nothing
        End Sub
    End Class

End Namespace
