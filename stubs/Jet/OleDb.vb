' Stand-in for System.Data.OleDb with the Jet 4.0 provider (and, for 001, Oracle's provider): Mono's OleDb classes
' throw NotImplementedException, and these classes of the same full names, compiled into the program, are used
' instead. The work is done by JetSqlite.vb on a SQLite file.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String = ""
        Friend Db As Global.JetSqlite.JetDb

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            Db = Global.JetSqlite.JetDb.Open(ConnectionString)
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Close()
            Db = Nothing
        End Sub

        ''' <summary>As in .NET, a disposed connection has lost its connection string.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            ConnectionString = ""
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Public Function BeginTransaction() As OleDbTransaction
            Db.Execute("BEGIN", Nothing)
            Return New OleDbTransaction With {.Connection = Me}
        End Function

        ''' <summary>Tables (restricted by TABLE_TYPE), Views, and Procedures (SQLite has none).</summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            Dim sql As String = "SELECT name AS TABLE_NAME, upper(type) AS TABLE_TYPE FROM sqlite_master " &
                                "WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite!_%' ESCAPE '!' AND upper(type) LIKE ?"
            If schema = OleDbSchemaGuid.Views Then sql = "SELECT name AS TABLE_NAME FROM sqlite_master WHERE type = 'view'"
            If schema = OleDbSchemaGuid.Procedures Then sql = "SELECT name AS PROCEDURE_NAME FROM sqlite_master WHERE 0"
            ' Restrictions of Nothing throw here, though .NET accepts them. Only the TABLE_TYPE
            ' restriction is applied, and the table holds only the columns named in the SQL, not
            ' .NET's full schema columns.
            Dim type As Object = If(restrictions.Length > 3 AndAlso restrictions(3) IsNot Nothing, restrictions(3), "%")
            Dim dt As New DataTable()
            Db.Query(sql, If(schema = OleDbSchemaGuid.Tables, New Object() {type}, Nothing), False).Load(dt, Nothing)
            Return dt
        End Function
    End Class

    Public Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Views As New Guid("c8b52237-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Procedures As New Guid("c8b52224-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbTransaction
        Friend Connection As OleDbConnection

        Public Sub Commit()
            Connection.Db.Execute("COMMIT", Nothing)
        End Sub

        Public Sub Rollback()
            Connection.Db.Execute("ROLLBACK", Nothing)
        End Sub
    End Class

    ''' <summary>Values for the ? marks, in order; the names are not used, as in OLE DB.</summary>
    Public Class OleDbParameterCollection
        Friend Values As New List(Of Object)

        Public Sub AddWithValue(parameterName As String, value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        ''' <summary>
        ''' Never read by this stub: commands run inside an open transaction whether or not this is
        ''' set, while .NET's OleDb throws InvalidOperationException for a command without it on a
        ''' connection with a pending transaction.
        ''' </summary>
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Connection.Db.Execute(CommandText, Parameters.Values)
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader With {.Result = Connection.Db.Query(CommandText, Parameters.Values, False)}
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A reader over a result that was read whole when the command ran.</summary>
    Public Class OleDbDataReader
        Implements IDisposable, IEnumerable

        Friend Result As Global.JetSqlite.JetResult
        Private row As Integer = -1

        Public Function Read() As Boolean
            row += 1
            Return row < Result.Rows.Count
        End Function

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Result.Rows.Count > 0
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Result.Names.Count
            End Get
        End Property

        Public Function GetName(ordinal As Integer) As String
            Return Result.Names(ordinal)
        End Function

        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return Result.Rows(row)(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Dim i As Integer = Result.Ordinal(name)
                If i < 0 Then Throw New IndexOutOfRangeException(name)
                Return Result.Rows(row)(i)
            End Get
        End Property

        ''' <summary>For Each reads the remaining rows; each element is the reader on that row.</summary>
        Public Iterator Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            While Read()
                Yield Me
            End While
        End Function

        ''' <summary>
        ''' This does nothing, so the reader still works after Close. In .NET, Read on a closed
        ''' reader throws.
        ''' </summary>
        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand
        Friend Builder As OleDbCommandBuilder
        ''' <summary>The rowid of each row filled from one table, for Update.</summary>
        Friend RowIds As New Dictionary(Of DataRow, Long)
        Friend Result As Global.JetSqlite.JetResult

        Public Sub New()
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(selectCommandText As String, selectConnectionString As String)
            Me.New(selectCommandText, New OleDbConnection(selectConnectionString))
        End Sub

        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            If Not dataSet.Tables.Contains(srcTable) Then dataSet.Tables.Add(srcTable)
            Return Fill(dataSet.Tables(srcTable))
        End Function

        ''' <summary>Opens the connection for the time of the call when it is closed, as .NET's adapter does.</summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Dim cn As OleDbConnection = SelectCommand.Connection
            Dim closed As Boolean = cn.State = ConnectionState.Closed
            If closed Then cn.Open()
            Try
                Result = cn.Db.Query(SelectCommand.CommandText, SelectCommand.Parameters.Values, True)
                Return Result.Load(dataTable, RowIds)
            Finally
                If closed Then cn.Close()
            End Try
        End Function

        Public Function Update(dataSet As DataSet, srcTable As String) As Integer
            Return Update(dataSet.Tables(srcTable))
        End Function

        ''' <summary>Writes the added, changed and deleted rows through the command builder.</summary>
        Public Function Update(dataTable As DataTable) As Integer
            Dim changed As New List(Of DataRow)
            For Each row As DataRow In dataTable.Rows
                If row.RowState <> DataRowState.Unchanged Then changed.Add(row)
            Next
            If changed.Count = 0 Then Return 0
            Dim cn As OleDbConnection = SelectCommand.Connection
            Dim closed As Boolean = cn.State = ConnectionState.Closed
            If closed Then cn.Open()
            Try
                ' Affected-row counts are not checked here, so a row already gone raises no
                ' DBConcurrencyException, as it would in .NET's adapter.
                For Each row As DataRow In changed
                    Builder.Write(cn.Db, row)
                    row.AcceptChanges()
                Next
            Finally
                If closed Then cn.Close()
            End Try
            Return changed.Count
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' Writes an adapter's changed rows back to the table it was filled from: INSERT for added rows (auto-numbered
    ''' columns left out), UPDATE and DELETE of the row found by its rowid.
    ''' </summary>
    Public Class OleDbCommandBuilder
        Private ReadOnly adapter As OleDbDataAdapter

        Public Sub New(adapter As OleDbDataAdapter)
            Me.adapter = adapter
            adapter.Builder = Me
        End Sub

        Friend Sub Write(db As Global.JetSqlite.JetDb, row As DataRow)
            Dim result As Global.JetSqlite.JetResult = adapter.Result
            If row.RowState = DataRowState.Deleted Then
                db.Delete(result.Table, adapter.RowIds(row))
                Return
            End If
            Dim names As New List(Of String), values As New List(Of Object)
            For Each name As String In result.Names
                If row.RowState = DataRowState.Added AndAlso row.Table.Columns(name).AutoIncrement Then Continue For
                names.Add(name)
                values.Add(row(name))
            Next
            If row.RowState = DataRowState.Added Then
                adapter.RowIds(row) = db.Insert(result.Table, names, values)
            Else
                ' The row is found by its rowid alone, with no primary key needed and no original
                ' values compared. .NET's command builder needs a key and by default matches every
                ' searchable original value.
                db.Update(result.Table, adapter.RowIds(row), names, values)
            End If
        End Sub
    End Class

End Namespace
