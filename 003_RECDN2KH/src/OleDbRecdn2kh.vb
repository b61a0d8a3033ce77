' Wraps a Jet OLE DB database for the rest of the program: schema changes (tables, views,
' procedures, indexes, the error-log table), command execution, readers, and DataTable loading
' with write-back. All instances share one static connection, which the first constructor opens.
' Each public operation calls CheckConnection to reopen it if closed, and CloseDB closes it for
' every instance. The adapter and DataSet kept by OpenDataTable or OpenRows are what
' UpdateDataTable and Update later write through, so those calls must come after a load on the
' same instance.
Imports System.Data.OleDb


Public Class OleDbRecdn2kh
    Implements IDisposable
    Private cmd As OleDbCommand
    Private connstr As String
    Private da As OleDbDataAdapter
    Private ds As DataSet
    Private dataSourceLoc As String
    ''' <summary>
    ''' Shared across all instances; only the first constructor call opens it, so a later instance
    ''' with a different dataSource still uses the first database until CheckConnection has to
    ''' rebuild an empty connection string.
    ''' </summary>
    Private Shared conn As OleDbConnection

    ' プロバイダを接続
    Public Sub New(ByVal dataSource As String)
        ' Kept so CheckConnection can rebuild the connection string from this instance's path.
        dataSourceLoc = dataSource
        connstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dataSource
        If conn Is Nothing Then
            conn = New OleDbConnection(connstr)
            conn.Open()
        End If
        da = Nothing
    End Sub

    ' 切断の認識
    Public Function CheckConnection()
        ' Reopens a closed connection; when the connection string is empty, it is first rebuilt
        ' from this instance's dataSourceLoc.
        If conn.State <> ConnectionState.Open Then
            If conn.ConnectionString = "" Then
                conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dataSourceLoc
            End If
            conn.Open()
        End If
    End Function

    ' 接続を戻す
    Public Function GetConnection() As OleDbConnection
        CheckConnection()
        Return conn
    End Function

    ' SQL文を実行
    Public Function ExecuteCommand(ByVal sqlStr As String)
        CheckConnection()
        ' The cmd field is replaced by each call, and Dispose only releases the most recent
        ' command.
        cmd = conn.CreateCommand()
        cmd.CommandText = sqlStr
        cmd.ExecuteNonQuery()
        cmd.Dispose()
    End Function

    ' 新規列の追加
    Public Function AddField(ByVal tableName As String, _
                             ByVal fieldName As String, _
                             ByVal fieldType As String)
        Dim sqlStr As String
        sqlStr = "ALTER TABLE " & tableName & " ADD " & fieldName & " " & fieldType
        ExecuteCommand(sqlStr)
    End Function

    ' テーブルの削除
    Public Function DeleteTable(ByVal tableName As String)
        Dim sqlStr As String
        sqlStr = "DROP TABLE " & tableName
        ExecuteCommand(sqlStr)
    End Function

    ' ビューの削除
    Public Function DeleteQuery(ByVal queryName As String)
        Dim sqlStr As String
        sqlStr = "DROP VIEW " & queryName
        ExecuteCommand(sqlStr)
    End Function

    ' 存在確認の上ビューの削除
    Public Function DeleteQueryWhenExist(ByVal queryName As String)
        CheckConnection()
        ' Lists the database's views and drops the one whose TABLE_NAME equals queryName; nothing
        ' happens when none matches.
        Dim tbl As DataTable = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Views, New Object() {})
        Dim dr As DataRow
        For Each dr In tbl.Rows
            If dr.Item("TABLE_NAME") = queryName Then
                DeleteQuery(queryName)
            End If
        Next
    End Function

    ' 存在確認の上Unionクエリーの削除
    Public Function DeleteUnionQueryWhenExist(ByVal queryName As String)
        CheckConnection()
        ' Union queries appear in the Procedures schema rather than in Views, so the name is
        ' checked against PROCEDURE_NAME before DeleteQuery drops it.
        Dim tbl As DataTable = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Procedures, New Object() {})
        Dim dr As DataRow
        For Each dr In tbl.Rows
            If dr.Item("PROCEDURE_NAME") = queryName Then
                DeleteQuery(queryName)
            End If
        Next
    End Function

    ' 存在確認の上テーブルの削除
    Public Function DeleteTableWhenExist(ByVal tableName As String)
        CheckConnection()
        ' The restriction array filters on TABLE_TYPE "TABLE", so system tables and views are not
        ' matched.
        Dim tbl As DataTable = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, _
                                     New [String]() {Nothing, Nothing, Nothing, "TABLE"})
        Dim dr As DataRow
        For Each dr In tbl.Rows
            If dr.Item("TABLE_NAME") = tableName Then
                DeleteTable(tableName)
                ' Lets the UI process pending messages after the drop.
                System.Windows.Forms.Application.DoEvents()
            End If
        Next
    End Function

    ' テーブルの作成
    Public Function CreateTable(ByVal tableName As String)
        Dim sqlStr As String
        ' Creates the table with no columns; columns are added afterwards with ALTER TABLE, as
        ' AddField and MakeErrorLogTable2 do.
        sqlStr = "CREATE TABLE " & tableName
        ExecuteCommand(sqlStr)
        System.Windows.Forms.Application.DoEvents()
    End Function

    ' クエリーの作成
    Public Function CreateQuery(ByVal tableName As String, _
                                ByVal selectStr As String)

        Dim sqlStr As String
        sqlStr = "CREATE VIEW " & tableName & " AS " & selectStr
        ExecuteCommand(sqlStr)
    End Function

    'UNIONクエリーの作成
    Public Function CreateProcedure(ByVal tableName As String, _
                                    ByVal selectStr As String)

        Dim sqlStr As String
        sqlStr = "CREATE PROCEDURE " & tableName & " AS " & selectStr
        ExecuteCommand(sqlStr)
    End Function

    ' インデックスの作成
    Public Function CreateIndex(ByVal tableName As String, _
                                ByVal ndxFields As String)

        Dim sqlStr As String
        ' The index is named after the table plus "ndx", and ndxFields must carry its own
        ' parentheses, e.g. table T with "(KANJA)" gives "CREATE INDEX Tndx ON T (KANJA)". A
        ' second index on the same table would reuse that name.
        sqlStr = "CREATE INDEX " & tableName & "ndx ON " & tableName & " " & ndxFields
        ExecuteCommand(sqlStr)
    End Function

    ' レコードセットのオープン
    Public Function OpenRecordSet(ByVal tableName As String) As OleDbDataReader
        Dim dr As OleDbDataReader
        Dim sqlStr As String
        sqlStr = "SELECT * FROM " & tableName
        dr = OpenQuery(sqlStr)
        Return dr
    End Function

    ' クエリーのオープン
    Public Function OpenQuery(ByVal sqlStr As String) As OleDbDataReader
        CheckConnection()
        ' The command stays alive for the returned reader; the caller owns the reader and must
        ' close it.
        cmd = conn.CreateCommand()
        cmd.CommandText = sqlStr
        Dim dr As OleDbDataReader = cmd.ExecuteReader
        Return dr
    End Function

    ' DataTableを戻す
    Public Function OpenRows(ByVal sqlStr As String, _
                             ByVal tableName As String) As DataRowCollection
        CheckConnection()
        da = New OleDbDataAdapter(sqlStr, conn)
        ' A local DataSet is used here, so Update cannot reach these rows, yet da is still
        ' replaced, which changes what UpdateDataTable and Update write through.
        Dim ds As New DataSet()
        da.Fill(ds, tableName)
        Dim dt As DataTable = ds.Tables(0)
        Return dt.Rows
    End Function

    ' クエリーの結果をDataTableにする
    Public Function OpenDataTable(ByVal sqlStr As String, _
                                  ByVal tableName As String) As DataTable
        CheckConnection()
        da = New OleDbDataAdapter(sqlStr, conn)
        ' Both the adapter and the DataSet are kept in fields so Update(srcTable) can later write
        ' this DataSet back.
        ds = New DataSet()
        da.Fill(ds, tableName)
        Dim dt As DataTable = ds.Tables(0)
        Return dt
    End Function

    ' DataTableを開く
    Public Function OpenDataTable(ByVal tableName As String) As DataTable
        ' Loads the whole table under its own name.
        Dim dt As DataTable = OpenDataTable("SELECT * FROM " & tableName, tableName)
        Return dt
    End Function

    ' DataTableの内容の更新
    Public Function UpdateDataTable(ByVal dt As DataTable)
        ' OleDbConnectionのBeginTransactionメソッドを使って、トランザクション開始
        ' OleDbDataAdapterにトランザクションを設定する
        ' テーブルの内容を更新する
        ' OleDbTransactionのCommitメソッドを使って、コミットを実行
        ' トランザクションの開始
        Dim tran As OleDbTransaction = conn.BeginTransaction()
        ' トランザクションの設定
        da.SelectCommand.Transaction = tran
        ' OleDbCommandBuilderの作成
        Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(da)
        ' The command builder derives insert, update and delete commands from da's SELECT, so the
        ' last loaded query must come from a single table with a primary key; the connection is
        ' used as it is, without CheckConnection.
        Try
            ' テーブルの内容更新
            da.Update(dt)
            ' コミット
            tran.Commit()
        Catch
            ' On any failure the whole update is rolled back and the original exception is
            ' rethrown to the caller.
            tran.Rollback()
            Throw
        End Try
    End Function

    ' レコードの更新
    Public Function Update(ByVal srcTable As String)
        ' Writes back the DataSet held from the last OpenDataTable call, under srcTable's name,
        ' through the last adapter, using only the commands already set on that adapter.
        da.Update(ds, srcTable)
    End Function

    ' 後片付け
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Releases only the command and the adapter; the shared connection stays open for other
        ' instances until CloseDB.
        If Not (cmd Is Nothing) Then
            cmd.Dispose()
            cmd = Nothing
        End If
        If Not (da Is Nothing) Then
            da.Dispose()
            da = Nothing
        End If
    End Sub

    Public Shared Sub CloseDB()
        ' Closes and disposes the shared connection but leaves the field non-null, so the
        ' constructor will not create a new connection and CheckConnection reopens this one
        ' instead.
        If Not (conn Is Nothing) Then
            conn.Close()
            conn.Dispose()
        End If
    End Sub

    Public Sub MakeErrorLogTable2()
        Dim tbl As DataTable
        Dim dr As DataRow
        CheckConnection()
        ' Returns early when the log table already exists, so repeated calls keep the existing log
        ' rows.
        tbl = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, _
                                        New [String]() {Nothing, Nothing, Nothing, "TABLE"})
        For Each dr In tbl.Rows
            If dr.Item("TABLE_NAME") = "ErLogTbl_makeFD2" Then
                Exit Sub
            End If
        Next

        ' Builds the log table column by column: rule_no, three text columns, and addtime as a
        ' fixed 50-character string.
        CreateTable("ErLogTbl_makeFD2")
        ExecuteCommand("ALTER TABLE ErLogTbl_makeFD2 ADD rule_no INTEGER")
        ExecuteCommand("ALTER TABLE ErLogTbl_makeFD2 ADD 内容1 TEXT")
        ExecuteCommand("ALTER TABLE ErLogTbl_makeFD2 ADD 内容2 TEXT")
        ExecuteCommand("ALTER TABLE ErLogTbl_makeFD2 ADD 内容3 TEXT")

        ExecuteCommand("ALTER TABLE ErLogTbl_makeFD2 ADD addtime CHAR(50)")

    End Sub

    Public Sub ClearErrorLogTable()
        ' Uses Jet's DELETE * form to empty the log; the table must already exist, e.g. from
        ' MakeErrorLogTable2.
        ExecuteCommand("DELETE * from ErLogTbl_makeFD2")

    End Sub

End Class
