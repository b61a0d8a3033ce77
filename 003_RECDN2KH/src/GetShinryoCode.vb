' Fills in the SHINRYOCODE column of a header table in the fixed Jet database
' \drs\win3\recdn2kh.mdb and lists its distinct TEISHUTU values, with CheckField helpers for
' testing whether a column exists. GetTeishutusaki filters header rows by KIKAN=3 and by a PAPERID
' set chosen from the global G_KokuhoShaho. getShinryoCodeFromKhms reads the table twice: through
' an ADO.NET DataTable only to learn its columns, and through an ADODB recordset to walk and
' update rows. Each row's code comes from its own SHINRYOKA column or from the first matching row
' of a detail table.
Imports System.Data.OleDb
Imports ADODB

Module GetShinryoCode

    'ADO.NETのデータテーブルで使用。
    '指定したフィールドが存在するかどうかをチェックする
    Public Function CheckField(ByVal dt As DataTable, ByVal Field As String) As Boolean
        Dim bln As Boolean = False

        ' The loop never exits early, so the result is True when any column name equals Field, and
        ' False for a table with no columns.
        For Each dataColumn As DataColumn In dt.Columns
            If dataColumn.ColumnName = Field Then bln = True
        Next

        CheckField = bln
    End Function

    'DAOのレコードセットで使用。
    '指定したフィールドが存在するかどうかをチェックする
    Public Function CheckField(ByVal rs As DAO.Recordset, ByVal Field As String) As Boolean
        Dim bln As Boolean = False

        ' Same scan as the DataTable overload, over the DAO recordset's Fields.
        For Each fld As DAO.Field In rs.Fields
            If fld.Name = Field Then bln = True
        Next

        CheckField = bln
    End Function

    Public Function GetTeishutusaki(ByVal HdrDB As String) As List(Of String)
        Dim CnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        ' HdrDB is concatenated into the SQL as a table name, so it must be a table that exists in
        ' the database.
        Dim Sql As String = "SELECT DISTINCT TEISHUTU FROM " & HdrDB & " WHERE KIKAN=3"
        ' G_KokuhoShaho 3 keeps PAPERID 31 to 34 and 10 keeps 139. Any other value adds no PAPERID
        ' filter, leaving only KIKAN=3.
        If G_KokuhoShaho = 3 Then
            Sql &= " AND (PAPERID = 31 OR PAPERID = 32 OR PAPERID = 33 OR PAPERID = 34)"
        ElseIf G_KokuhoShaho = 10 Then
            Sql &= " AND PAPERID = 139"
        End If
        Dim Teishutusaki As New List(Of String)

        Using Conn As OleDbConnection = New OleDbConnection(CnStr)
            Try
                Conn.Open()

                Dim IsExistTeishutuFld As Boolean = False
                ' The column check reads only the reader's field names. A missing TEISHUTU column
                ' returns an empty list rather than throwing, and Finally still closes the
                ' connection.
                Dim HecCmd As OleDbCommand = New OleDbCommand("SELECT * FROM " & HdrDB, Conn)
                Dim HecDr As OleDbDataReader = HecCmd.ExecuteReader()
                For i = 0 To HecDr.FieldCount - 1
                    If HecDr.GetName(i) = "TEISHUTU" Then IsExistTeishutuFld = True : Exit For
                Next
                If Not IsExistTeishutuFld Then Return Teishutusaki

                Dim cmd As OleDbCommand = New OleDbCommand(Sql, Conn)
                Dim dr As OleDbDataReader = cmd.ExecuteReader()
                While dr.Read()
                    ' DISTINCT already removes duplicates, so Contains is a second guard. A null
                    ' TEISHUTU cannot be cast to String and ends in the Catch below.
                    If Teishutusaki.Contains(CType(dr.Item("TEISHUTU"), String)) Then
                        'Do Nothing
                    Else
                        Teishutusaki.Add(CType(dr.Item("TEISHUTU"), String))
                    End If
                End While
            Catch e As Exception
                ' Every failure in this block, including a failed open, gives this same message,
                ' with the original exception kept as the inner exception.
                Throw New Exception("TEISHUTUフィールドがkhhd.dbfに存在しません。", e)
            Finally
                Conn.Close()
            End Try
        End Using

        Return Teishutusaki
    End Function

    Public Function getShinryoCodeFromKhms(ByVal HdrDBName As String, ByVal MsDBName As String) As Integer
        Dim strdb As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        Dim cnstr As String = "SELECT * FROM " & HdrDBName
        Dim sqlKhms As String

        Dim dt As DataTable
        Dim dc As DataColumnCollection
        Dim dr As DataRowCollection
        Dim FldSHINRYOKA As Boolean

        Using cn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            ' The adapter opens its own connection from strdb. Its DataSet serves only CheckField,
            ' while every update goes through the ADODB recordset.
            Using adp As New OleDbDataAdapter(cnstr, strdb)
                Using HdrDBRec As New ADODBRecDn2kh("\drs\win3\recdn2kh.mdb")
                    cn.Open()

                    'ShinryoKa から 開局記号を求めてShinryoCode更新
                    Dim ds As New DataSet
                    adp.Fill(ds, HdrDBName)
                    dt = ds.Tables(0)
                    dc = dt.Columns
                    dr = dt.Rows
                    Dim cmdHdr As ADODB.Command
                    Dim rsHdr As ADODB.Recordset
                    cmdHdr = HdrDBRec.CurrentDb
                    cmdHdr.CommandText = "SELECT * FROM " & HdrDBName
                    rsHdr = New ADODB.Recordset
                    rsHdr.Open("SELECT * FROM " & HdrDBName, cmdHdr.ActiveConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic, CommandTypeEnum.adCmdText)
                    ' On an empty header table the function leaves here; the Using blocks still
                    ' dispose the connection, adapter and wrapper.
                    If rsHdr.RecordCount = 0 Then Exit Function
                    rsHdr.MoveFirst()
                    FldSHINRYOKA = CheckField(dt, "SHINRYOKA")
                    Do Until rsHdr.EOF
                        ' VB And does not short-circuit, so paperid is read even without a
                        ' SHINRYOKA column. Example: paperid 31 gives 31 Mod 2 = 1, so shinryoka
                        ' is copied. Paperid 32 gives 0, so the detail table is searched.
                        If FldSHINRYOKA And (Val(rsHdr.Fields("paperid").Value) Mod 2 = 1) Then
                            rsHdr.Fields("shinryoCode").Value = rsHdr.Fields("shinryoka").Value
                            rsHdr.Update()
                        Else
                            'レコードセットから開局が取れない場合、
                            '該当明細レコードの先頭のSHINRYOCODEを代入する
                            sqlKhms = "SELECT * FROM " & MsDBName & " WHERE " _
                                & "(KANJA = ?" _
                                & " AND HOHDL = ?" _
                                & " AND PAPERID = ?" _
                                & " AND SEMONTH = ?" _
                                & ")" _
                                & " ORDER BY KANJA;"
                            '他のレコードセットは無視し、廃棄する
                            Dim cmd As OleDbCommand = cn.CreateCommand()
                            cmd.CommandText = sqlKhms
                            ' OleDb binds ? placeholders by position, so the parameter names are
                            ' ignored and the order KANJA, HOHDL, PAPERID, SEMONTH must match the
                            ' SQL.
                            cmd.Parameters.AddWithValue("@KANJA", rsHdr.Fields("kanja").Value)
                            cmd.Parameters.AddWithValue("@HOHDL", rsHdr.Fields("hohdl").Value)
                            cmd.Parameters.AddWithValue("@PAPERID", rsHdr.Fields("paperid").Value)
                            cmd.Parameters.AddWithValue("@SEMONTH", rsHdr.Fields("semonth").Value)
                            Dim dr1 As OleDbDataReader = cmd.ExecuteReader()
                            cmd.Dispose()
                            ' Only the first matching detail row is used. With no match, the
                            ' header's shinryoCode is left unchanged.
                            If dr1.HasRows Then
                                dr1.Read()
                                rsHdr.Fields("shinryoCode").Value = dr1("shinryoCode")
                                rsHdr.Update()
                            End If
                            ' The reader is closed in every pass, so the next row's query runs on
                            ' cn with no reader still open.
                            dr1.Close()
                        End If
                        ' MoveNext runs after both branches, so each header row is visited exactly
                        ' once.
                        rsHdr.MoveNext()
                    Loop
                    rsHdr.Close()
                    rsHdr = Nothing
                End Using
            End Using
        End Using

    End Function

End Module
