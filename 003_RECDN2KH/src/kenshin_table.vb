' Imports .dbf files, read through a late-bound table object from GetGlobalPantb or CreatePantb,
' into tables of recdn2kh.mdb or into the shared kenshin2.tyukanDataTable. Each path first reads
' the field list from GetFieldInfo to build columns. It then pages through records with
' Select(1)/Select(2), Movetop, getfields and MoveNext, parsing each record string into a DataRow.
' For the monthly data, rows whose RECORD is 'KK' are merged afterwards: the Data1, Data2, Data3
' and EXTRA text of matching follower rows is appended into the first row's KENSAKEKKA, and the
' followers are deleted. The public entry points mark handled failures by setting flag_Chudan to 1
' and leaving a result of 0, and return True on success.
Option Strict Off

Module kenshin_table

    ''' <summary>
    ''' Rebuilds table strTblName in recdn2kh.mdb from strTblName &amp; ".dbf". It drops any table
    ''' with that name, recreates it from the file's field list plus KENSAKEKKA and an index on
    ''' KANJA, HOHDL, copies the records, then merges KK rows through ADODB. Returns True (-1 in the
    ''' Integer result) on success. A runtime error jumps to ErrExit, which closes the shared
    ''' object, shows a message, sets flag_Chudan = 1 and leaves the result 0.
    ''' </summary>
    Public Function kenshin_ImportDbf(ByVal strTblName As String) As Integer
        On Error GoTo ErrExit
        Dim SystemPantb As Object
        Dim strw, wstrw As String
        Dim wlen As Integer
        Dim i, w As Integer
        Dim strFld, strVal As String
        Dim query As String
        Dim dt As System.Data.DataTable
        Dim strTblName_Row As Integer
        Dim fldType, fldType2 As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim qry As String
        Dim cmd2 As System.Data.OleDb.OleDbCommand
        Dim drNew As System.Data.DataRow
        Dim strTblName_RecDn As String
        Dim ret As Integer

        ' Called first in every import entry point, before any file is opened by a bare name such
        ' as strTblName & ".dbf".
        ChangeDirToWin3()
        SystemPantb = PantbWrapper.GetGlobalPantb
        If SystemPantb Is Nothing Then
            MsgBox("汎用テーブルオブジェクトが作成できません。" & _
                   "処理を中止します。サポートに連絡してください。")
            flag_Chudan = 1
            Exit Function
        End If

        Using oleDbWrapper As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            With oleDbWrapper
                Dim odCon As System.Data.OleDb.OleDbConnection = .GetConnection()
                ' The result stays 0 on every early exit; only the assignment of True near the end
                ' marks success.
                kenshin_ImportDbf = 0
                strTblName_RecDn = strTblName & ".dbf"
                '汎用テーブルオブジェクトの初期化と入力データファイルのオープン
                ret = SystemPantb.opendb(strTblName_RecDn, "")
                ' A nonzero return from opendb is treated as failure and sent to the common error
                ' exit, which also closes the table object.
                If ret <> 0 Then
                    Call kenshin_MsgBox("中間ファイルを開けません。strTblName = " & strTblName & _
                                        ", ret = " & ret)
                    GoTo ErrExit
                End If

                ' Lists user tables only (restriction "TABLE"), so that a table whose name equals
                ' strTblName exactly is dropped before CREATE TABLE runs; otherwise a repeated
                ' import would fail on the existing table.
                dt = odCon.GetOleDbSchemaTable( _
                                System.Data.OleDb.OleDbSchemaGuid.Tables, _
                                New Object() {Nothing, Nothing, Nothing, "TABLE"})

                For strTblName_Row = 0 To dt.Rows.Count - 1
                    If dt.Rows(strTblName_Row).Item("TABLE_NAME").ToString _
                                            = strTblName Then

                        qry = "DROP TABLE " & strTblName

                        cmd2 = odCon.CreateCommand
                        cmd2.CommandText = qry
                        cmd2.ExecuteNonQuery()
                        cmd2.Dispose()
                    End If
                Next

                '新しくテーブルを作成する
                query = "CREATE TABLE " & strTblName
                ' The table starts with no columns; each column is added afterwards by ALTER
                ' TABLE, one for each entry reported by GetFieldInfo.
                cmd = odCon.CreateCommand
                cmd.CommandText = query
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'Fieldを追加する
                strw = SystemPantb.GetFieldInfo
                cmd2 = odCon.CreateCommand
                ' GetFieldInfo yields comma-separated entries whose first space-separated token is
                ' the field name and second the type code. Example: entry "KANJA C x" adds KANJA
                ' as TEXT; type N becomes FLOAT8, and every other code falls back to TEXT.
                Do While strw <> ""
                    strFld = CutString(strw, ",")
                    strVal = Trim(CutString(strFld, " "))
                    fldType = Trim(CutString(strFld, " "))

                    Select Case fldType
                        Case "C" '文字型
                            query = _
                                "ALTER TABLE " & strTblName & " ADD " & strVal & " TEXT"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                        Case "N" '数値型
                            query = _
                                "ALTER TABLE " & strTblName & " ADD " & strVal & " FLOAT8"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                        Case Else
                            query = _
                                "ALTER TABLE " & strTblName & " ADD " & strVal & " TEXT"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                    End Select

                Loop
                cmd2.Dispose()

                ' KENSAKEKKA does not come from the source file; it receives the concatenated text
                ' built by the KK merge further down.
                Dim cmd3 As System.Data.OleDb.OleDbCommand = odCon.CreateCommand
                query = "ALTER TABLE " & strTblName & " ADD KENSAKEKKA TEXT"
                cmd3.CommandText = query
                cmd3.ExecuteNonQuery()
                cmd3.Dispose()

                Dim cmd4 As System.Data.OleDb.OleDbCommand = odCon.CreateCommand
                ' The index name is the table name followed by "ndx", so each imported table gets
                ' its own index name.
                qry = "CREATE INDEX " & strTblName & "ndx ON " & strTblName & "(KANJA, HOHDL)"
                cmd4.CommandText = qry
                cmd4.ExecuteNonQuery()
                cmd4.Dispose()

                'レコード取得ポインタを最初に移す
                strw = New String(" ", 1000)
                ' Select(1) returns the number of records in the first batch, and Movetop places
                ' the reader on its first record. The space-filled buffer above is replaced by
                ' getfields before it is read.
                wlen = SystemPantb.Select(1)
                SystemPantb.Movetop()

                ' OpenDataTable supplies a DataTable for the new table; rows are only added in
                ' memory until the single UpdateDataTable call after all batches.
                dt = .OpenDataTable(strTblName)

                ' Batches are read until a count other than 1024 comes back. Example: 2500 records
                ' arrive as 1024, 1024 and 452, and the 452 sets wlen to 0. When the last batch is
                ' exactly 1024, the loop ends only when Select(2) returns 0.
                Do While wlen
                    For w = 0 To wlen - 1
                        ' A row is created for every record, but a record whose text starts with
                        ' "*" or is empty is skipped after MoveNext and its row is never added, so
                        ' the reader still moves past it.
                        drNew = dt.NewRow

                        strw = ""
                        strw = SystemPantb.getfields()
                        SystemPantb.MoveNext()

                        If (Left(strw, 1) = "*" Or Len(strw) = 0) Then
                            Continue For
                        End If

                        Dim cmdX As System.Data.OleDb.OleDbCommand = odCon.CreateCommand()

                        ' Each field in the record string is a name, a type code and a third token
                        ' that is discarded, followed by the value. A C value is taken between
                        ' double quotes and trimmed, so KANJA C x "ABC  ", stores ABC. N and other
                        ' types take the text up to the next comma.
                        Do While strw <> ""
                            strFld = Trim(CutString(strw, " "))
                            fldType = Trim(CutString(strw, " "))
                            CutString(strw, " ")

                            Select Case fldType
                                Case "C" '文字型
                                    CutString(strw, Chr(34))
                                    wstrw = CutString(strw, Chr(34))
                                    wstrw = TrimChar(wstrw, Chr(34))
                                    wstrw = Trim(wstrw)
                                    fldType2 = Trim(CutString(strw, ","))
                                    If wstrw <> "" Then
                                        drNew.Item(strFld) = wstrw
                                    Else
                                        drNew.Item(strFld) = wstrw
                                    End If
                                Case "N" '数値型
                                    wstrw = Trim(CutString(strw, ","))
                                    wstrw = Trim(TrimChar(wstrw, ","))
                                    drNew.Item(strFld) = wstrw
                                Case Else
                                    wstrw = Trim(CutString(strw, ","))
                                    wstrw = Trim(TrimChar(wstrw, ","))
                                    drNew.Item(strFld) = wstrw
                            End Select
                        Loop

                        dt.Rows.Add(drNew)
                    Next

                    ' A full batch of 1024 means more records may follow, so Select(2) fetches the
                    ' next batch and Movetop returns to its start; any shorter batch is the last.
                    If wlen = 1024 Then
                        wlen = SystemPantb.Select(2)
                        If wlen <> 0 Then
                            SystemPantb.Movetop()
                        End If
                    Else
                        wlen = 0
                    End If
                Loop

                ' Writes the added rows back in one call; this must happen before the ADODB pass
                ' below, which reads the table from the database file.
                Call .UpdateDataTable(dt)

                ' The object is closed and released here on success, so ErrExit finds it already
                ' Nothing if a later step fails.
                SystemPantb.closedb()
                SystemPantb = Nothing
            End With 'oleDbWrapper
        End Using

        Dim sqlstr As String
        ' Only rows with RECORD = 'KK' take part in the merge, and runs are formed from
        ' consecutive rows in the order the provider returns them.
        sqlstr = "SELECT * FROM " & strTblName & " WHERE RECORD = 'KK'"
        Using adodbWrapper As New ADODBRecDn2kh("\drs\win3\recdn2kh.mdb")

            ' CurrentDb is used only for its ActiveConnection; the static, optimistic recordset
            ' opened on it supports the Delete, Update and backward moves below.
            Dim dcmd As ADODB.Command = CType(adodbWrapper.CurrentDb, ADODB.Command)

            dcmd.CommandText = sqlstr

            Dim rs As ADODB.Recordset = New ADODB.Recordset
            rs.Open(sqlstr, dcmd.ActiveConnection, _
                    ADODB.CursorTypeEnum.adOpenStatic, _
                    ADODB.LockTypeEnum.adLockOptimistic, _
                    ADODB.CommandTypeEnum.adCmdText)

            Dim item1 As String
            Dim item2 As String
            Dim cnt2 As Integer

            If Not rs.EOF Then rs.MoveFirst()
            If Not rs.EOF Then rs.MoveFirst()
            ' The first row of a run with the same Data0 contributes only Data1; each following
            ' row of the run appends Data1, Data2, Data3 and EXTRA, and cnt2 counts those
            ' followers. Example with rows A(X), B(X), C(Y): item2 = A.Data1 & B.Data1 & B.Data2 &
            ' B.Data3 & B.EXTRA, cnt2 = 1, and the cursor stops on C.
            Do Until rs.EOF
                item1 = rs.Fields("Data0").Value
                item2 = rs.Fields("Data1").Value
                cnt2 = 0
                rs.MoveNext()
                If rs.EOF = False Then
                    Do Until rs.Fields("data0").Value <> item1
                        item2 &= rs.Fields("Data1").Value
                        item2 &= rs.Fields("Data2").Value
                        item2 &= rs.Fields("Data3").Value
                        item2 &= rs.Fields("EXTRA").Value
                        cnt2 += 1
                        rs.MoveNext()
                        If rs.EOF = True Then
                            Exit Do
                        End If
                    Loop
                End If

                ' Steps back from the next run's first row, or from EOF, onto the last follower.
                ' It then deletes followers while walking back, so after cnt2 deletions the cursor
                ' is on the run's first row. With cnt2 = 0 this step lands directly on that row.
                ' In the example: back to B, delete B, back to A.
                rs.MovePrevious()
                If cnt2 > 0 Then
                    For i = 0 To cnt2 - 1
                        rs.Delete()
                        rs.MovePrevious()
                    Next
                End If

                ' The first row receives the merged text. MoveNext then continues to the next
                ' remaining row, which is C in the example.
                rs.Fields("KENSAKEKKA").Value = item2
                rs.Update()
                rs.MoveNext()

            Loop
            rs.Close()
            rs = Nothing
        End Using

        ' Assigning True to the Integer result stores -1.
        kenshin_ImportDbf = True

        '処理終了
        Exit Function

' Reached by any runtime error and by a failed opendb. Errors in the ADODB merge occur after
' SystemPantb was set to Nothing, so the check skips closedb then.
ErrExit:
        If SystemPantb IsNot Nothing Then
            SystemPantb.closedb()
            SystemPantb = Nothing
        End If
        MsgBox("エラー：kenshin_ImportDbf   処理を中断します。")
        Err.Clear()
        flag_Chudan = 1
    End Function

    ''' <summary>
    ''' 複数月分のレセプト電算請求データを取り込む
    ''' </summary>
    ''' <param name="strTblName">テーブル名の配列</param>
    ''' <param name="lMonthCount">テーブル数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function kenshin_ImportDbfForMonths( _
            ByVal strTblName() As String, _
            ByVal lMonthCount As Integer) As Integer
        ' Sends the call to kenshin_ImportDbfForMonths2, the in-memory DataTable path, with
        ' semonth 0 so all months are taken; it does not run the three-argument overload below.
        Return kenshin_ImportDbfForMonths2(strTblName, lMonthCount, 0)
    End Function

    ''' <summary>
    ''' 複数月分のレセプト電算請求データを取り込む
    ''' </summary>
    ''' <param name="strTblName">テーブル名の配列</param>
    ''' <param name="lMonthCount">テーブル数</param>
    ''' <param name="semonth">１～１２:その月のみ取り込む、０：全ての月を取り込む</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function kenshin_ImportDbfForMonths( _
            ByVal strTblName() As String, _
            ByVal lMonthCount As Integer, _
            ByVal semonth As Integer) As Integer
        Dim pantb() As Object
        Dim i As Integer

        ' Database path. It builds table objects, creates the table named strTblName(0) from the
        ' first file's fields, imports every file into it, then merges KK rows through ADODB. A
        ' failed step releases the objects, sets flag_Chudan = 1 and leaves the result 0.
        kenshin_ImportDbfForMonths = 0

        ChangeDirToWin3()

        ' MakePanTable may stop part way; entries it did not fill are Nothing, and ReleasePanTable
        ' skips them.
        If Not MakePanTable(pantb, strTblName, lMonthCount) Then
            ReleasePanTable(pantb, lMonthCount)
            flag_Chudan = 1
            Exit Function
        End If

        '最後の月のパンテーブル内のフィールドを元に
        '中間テーブルを作成する
        If Not MakeTableToImport(pantb(0), strTblName(0)) Then
            ReleasePanTable(pantb, lMonthCount)
            flag_Chudan = 1
            Exit Function
        End If

        'レセプト電算請求データを中間テーブルに取り込む
        If Not Import(pantb, strTblName(0), lMonthCount, semonth) Then
            ' Import closes and clears each object once its file is read, so ReleasePanTable here
            ' only closes the ones it had not reached.
            ReleasePanTable(pantb, lMonthCount)
            flag_Chudan = 1
            Exit Function
        End If

        Dim sqlstr As String
        ' All months were imported into strTblName(0), so the merge runs on that table alone.
        sqlstr = "SELECT * FROM " & strTblName(0) & " WHERE RECORD = 'KK'"
        Using adodbWrapper As New ADODBRecDn2kh("\drs\win3\recdn2kh.mdb")

            Dim dcmd As ADODB.Command = CType(adodbWrapper.CurrentDb, ADODB.Command)

            dcmd.CommandText = sqlstr

            Dim rs As ADODB.Recordset = New ADODB.RecordsetClass
            ' Opened with the same cursor and lock options as in kenshin_ImportDbf, which the
            ' deletes and MovePrevious calls below depend on.
            rs.Open(sqlstr, dcmd.ActiveConnection, _
                    ADODB.CursorTypeEnum.adOpenStatic, _
                    ADODB.LockTypeEnum.adLockOptimistic, _
                    ADODB.CommandTypeEnum.adCmdText)

            Dim item1 As String
            Dim item2 As String
            Dim cnt2 As Integer

            ' MoveFirst runs without an EOF check; on an empty result ADODB raises an error, and
            ' with no error handler here it reaches the caller.
            rs.MoveFirst()
            rs.MoveFirst()
            Do Until rs.EOF
                ' With semonth nonzero, only KK rows whose SEMONTH text equals it start a merge;
                ' other rows are passed by the MoveNext at the bottom. Example: semonth = 4
                ' processes only rows whose SEMONTH reads "4".
                If semonth = 0 Or rs.Fields("SEMONTH").Value.ToString = semonth.ToString Then
                    item1 = rs.Fields("data0").Value
                    item2 = rs.Fields("Data1").Value
                    cnt2 = 0
                    rs.MoveNext()
                    If rs.EOF = False Then
                        ' A run also ends at the first row of another month, so a filtered merge
                        ' never joins rows from different months.
                        Do While rs.Fields("data0").Value = item1 _
                                And (semonth = 0 Or rs.Fields("SEMONTH").Value.ToString = semonth.ToString)
                            item2 &= rs.Fields("Data1").Value
                            item2 &= rs.Fields("Data2").Value
                            item2 &= rs.Fields("Data3").Value
                            item2 &= rs.Fields("EXTRA").Value
                            cnt2 += 1
                            rs.MoveNext()
                            If rs.EOF = True Then
                                Exit Do
                            End If
                        Loop
                    End If

                    ' Walks back over and deletes the cnt2 followers as in kenshin_ImportDbf,
                    ' ending on the run's first row.
                    rs.MovePrevious()
                    If cnt2 > 0 Then
                        For i = 0 To cnt2 - 1
                            rs.Delete()
                            rs.MovePrevious()
                        Next
                    End If

                    ' An empty merged text leaves KENSAKEKKA unchanged, but Update is still
                    ' called.
                    If item2 <> "" Then
                        rs.Fields("KENSAKEKKA").Value = item2
                    End If
                    rs.Update()
                End If

                rs.MoveNext()
            Loop
            rs.Close()
            rs = Nothing
        End Using

        ' True is stored as -1 in the Integer result.
        kenshin_ImportDbfForMonths = True
    End Function

    ''' <summary>
    ''' 汎用テーブルオブジェクトを使用してレセプト電算請求データを開く
    ''' </summary>
    ''' <param name="pantb">汎用テーブルオブジェクトの配列</param>
    ''' <param name="strTblName">テーブル名の配列</param>
    ''' <param name="lMonthCount">テーブル数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakePanTable( _
            ByRef pantb() As Object, _
            ByVal strTblName() As String, _
            ByVal lMonthCount As Integer) As Boolean
        ' Creates one table object per name and opens name & ".dbf" on each. An empty GetFieldInfo
        ' is taken to mean the month's file is absent. Returns True only when every file yields a
        ' field list. A runtime error goes to ErrExit, which names strTblName(i) for the index
        ' reached.
        On Error GoTo ErrExit
        Dim tmpTblName() As String
        Dim i As Integer
        Dim strTmp As String

        MakePanTable = False

        'パンテーブルオブジェクトの配列を初期化する
        ReDim pantb(0 To lMonthCount - 1)
        ' All objects are created before any file is opened; if creation fails part way, the
        ' remaining entries stay Nothing.
        For i = 0 To lMonthCount - 1
            pantb(i) = PantbWrapper.CreatePantb
            If pantb(i) Is Nothing Then
                MsgBox("汎用テーブルオブジェクトが作成できません。" & _
                       "処理を中止します。サポートに連絡してください。")
                Exit Function
            End If
        Next i

        ReDim tmpTblName(0 To lMonthCount - 1)
        For i = 0 To lMonthCount - 1
            tmpTblName(i) = strTblName(i) & ".dbf"
            'ファイルを開く
            pantb(i).opendb(tmpTblName(i), "")

            'フィールド情報を取得できるかを確認する
            strTmp = pantb(i).GetFieldInfo
            If strTmp = "" Then
                MsgBox("指定した計算月に対応するレセプト電算請求データファイル(" & _
                       strTblName(i) & _
                       ".dbf)がありません。" & vbCrLf & _
                       "月末計算処理で計算月の電算請求データを作成してください。処理を中断します。")
                Exit Function
            End If
        Next i

        MakePanTable = True
        Exit Function

ErrExit:
        MsgBox("指定した計算月に対応するレセプト電算請求データファイル(" & _
               strTblName(i) & _
               ".dbf)がありません。" & vbCrLf & _
               "月末計算処理で計算月の電算請求データを作成してください。処理を中断します。")
        Err.Clear()
        Exit Function
    End Function

    ''' <summary>
    '''  レセプト電算請求データを中間テーブル取り込むためのテーブルを作成する
    '''  テーブル名は引数strTblNameで指定したもの
    ''' </summary>
    ''' <param name="pantb">汎用テーブルオブジェクト</param>
    ''' <param name="strTblName">テーブル名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeTableToImport( _
            ByRef pantb As Object, _
            ByVal strTblName As String) As Boolean
        ' Creates table strTblName in the database from pantb's field list, then adds KENSAKEKKA
        ' and an index on KANJA, SIMONTH, RECORD, DATA0. Any runtime error shows a message and
        ' returns False.
        On Error GoTo ErrExit
        Dim strw As String
        Dim fldName, fldType, fldType2 As String
        Dim query As String
        Dim qry As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim cmd2 As System.Data.OleDb.OleDbCommand
        Dim cmd3 As System.Data.OleDb.OleDbCommand
        Dim cmd4 As System.Data.OleDb.OleDbCommand

        MakeTableToImport = False

        Using oleDbWrapper As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")

            'テーブルを作成する時に同名のテーブルがすでに存在する場合削除する
            oleDbWrapper.DeleteTableWhenExist(strTblName)

            With oleDbWrapper
                Dim odCon As System.Data.OleDb.OleDbConnection = .GetConnection()

                '新しくテーブルを作成する
                query = "CREATE TABLE " & strTblName
                cmd = odCon.CreateCommand
                cmd.CommandText = query
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'Fieldを追加する
                strw = pantb.GetFieldInfo
                cmd2 = odCon.CreateCommand
                Do While strw <> ""
                    ' Here fldType holds the field name and fldType2 the type code. A field named
                    ' NUMBER becomes column NUM; Import applies the same rename to record fields
                    ' so their values reach this column.
                    fldName = CutString(strw, ",")
                    fldType = Trim(CutString(fldName, " "))
                    If fldType = "NUMBER" Then
                        fldType = "NUM"
                    End If

                    fldType2 = Trim(CutString(fldName, " "))

                    Select Case fldType2
                        Case "C" '文字型
                            query = _
                                "ALTER TABLE " & strTblName & " ADD " & fldType & " TEXT"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                        Case "N" '数値型
                            query = _
                                "ALTER TABLE " & strTblName & " ADD " & fldType & " FLOAT8"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                        Case "I" '数値型
                            query = _
                                "ALTER TABLE " & strTblName & " ADD " & fldType & " FLOAT8"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                        Case Else
                            query = _
                                "ALTER TABLE " & strTblName & " ADD " & fldType & " TEXT"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                    End Select
                Loop
                cmd2.Dispose()

                cmd3 = odCon.CreateCommand
                query = "ALTER TABLE " & strTblName & " ADD KENSAKEKKA TEXT"
                cmd3.CommandText = query
                cmd3.ExecuteNonQuery()
                cmd3.Dispose()

                '汎用テーブルオブジェクトの初期化と入力データファイルのオープン
                pantb.opendb(strTblName & ".dbf", "")

                ' The index is created after the columns exist. Every column it lists must be
                ' among the file's fields, or CREATE INDEX fails and the function returns False.
                cmd4 = odCon.CreateCommand
                qry = "CREATE INDEX " & strTblName & "ndx ON " & strTblName & "(KANJA,SIMONTH,RECORD,DATA0)"
                cmd4.CommandText = qry
                cmd4.ExecuteNonQuery()
                cmd4.Dispose()
            End With 'oleDbWrapper
        End Using

        MakeTableToImport = True
        Exit Function

ErrExit:
        MsgBox(strTblName & _
               "テーブルの作成中にエラーが起こりました。処理を中断します。サポートに連絡してください。")
        Err.Clear()
        Exit Function
    End Function

    ''' <summary>
    ''' 複数月分のレセプト電算請求データを中間テーブルに取り込む
    ''' </summary>
    ''' <param name="pantb">汎用テーブルオブジェクトの配列</param>
    ''' <param name="strTblName">テーブル名</param>
    ''' <param name="lMonthCount">テーブル数</param>
    ''' <returns></returns>
    Private Function Import( _
            ByVal pantb() As Object, _
            ByVal strTblName As String, _
            ByVal lMonthCount As Integer) As Boolean
        ' Imports all months by passing semonthTaisho = 0.
        Return Import(pantb, strTblName, lMonthCount, 0)
    End Function

    ''' <summary>
    ''' 複数月分のレセプト電算請求データを中間テーブルに取り込む
    ''' </summary>
    ''' <param name="pantb">汎用テーブルオブジェクトの配列</param>
    ''' <param name="strTblName">テーブル名</param>
    ''' <param name="lMonthCount">テーブル数</param>
    ''' <param name="semonthTaisho">１～１２:その月のみ取り込む、０：全ての月を取り込む</param>
    ''' <returns></returns>
    Private Function Import( _
            ByVal pantb() As Object, _
            ByVal strTblName As String, _
            ByVal lMonthCount As Integer, _
            ByVal semonthTaisho As Integer) As Boolean
        ' Appends the records of each file in pantb, in array order, to table strTblName. Each
        ' file's object is closed and cleared after reading, and the DataTable is written back
        ' after each file. With semonthTaisho nonzero, a record is kept only when its SEMONTH
        ' value equals it. Any error returns False without a message; callers report it.
        On Error GoTo ErrExit
        Dim i As Integer
        Dim strw, fldName, fldType As String
        Dim wlen, w As Integer
        Dim dt As System.Data.DataTable
        Dim drNew As System.Data.DataRow
        Dim fldVal As String
        Dim skipRow As Boolean
        Dim semonth As Long


        Import = False

        Using oleDbWrapper As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")

            ' One DataTable receives the rows of every month and is passed to UpdateDataTable
            ' after each file.
            dt = oleDbWrapper.OpenDataTable(strTblName)

            For i = 0 To lMonthCount - 1
                'レコード取得ポインタを最初に移す
                strw = New String(" ", 1000)
                wlen = pantb(i).Select(1)
                pantb(i).Movetop()

                Do While wlen
                    For w = 0 To wlen - 1
                        drNew = dt.NewRow
                        ' skipRow is reset for every record and set only by a non-matching SEMONTH
                        ' field.
                        skipRow = False

                        strw = ""
                        strw = pantb(i).getfields()
                        pantb(i).MoveNext()

                        If (Left(strw, 1) = "*" Or Len(strw) = 0) Then
                            Continue For
                        End If

                        '一レコード内の各フィールドについての処理
                        Do While strw <> ""
                            ' The NUMBER to NUM rename matches the column name given by
                            ' MakeTableToImport.
                            fldName = Trim(CutString(strw, " "))
                            If fldName = "NUMBER" Then
                                fldName = "NUM"
                            End If

                            fldType = Trim(CutString(strw, " "))
                            CutString(strw, " ")

                            Select Case fldType
                                Case "C" '文字型
                                    CutString(strw, Chr(34))
                                    fldVal = CutString(strw, Chr(34))
                                    fldVal = TrimChar(fldVal, Chr(34))
                                    fldVal = Trim(fldVal)
                                    CutString(strw, ",")
                                    If fldVal <> "" Then
                                        drNew.Item(fldName) = fldVal
                                    Else
                                        drNew.Item(fldName) = fldVal
                                    End If
                                Case "N" '数値型
                                    fldVal = Trim(CutString(strw, ","))
                                    fldVal = Trim(TrimChar(fldVal, ","))
                                    drNew.Item(fldName) = fldVal
                                Case "I" '数値型
                                    fldVal = Trim(CutString(strw, ","))
                                    fldVal = Trim(TrimChar(fldVal, ","))
                                    drNew.Item(fldName) = fldVal
                                Case Else
                                    fldVal = Trim(CutString(strw, ","))
                                    fldVal = Trim(TrimChar(fldVal, ","))
                                    drNew.Item(fldName) = fldVal
                            End Select
                            ' The month check runs after the value is stored, so a non-matching
                            ' row is filled and then dropped. Val reads the leading number: with
                            ' semonthTaisho = 4, a record whose SEMONTH is "5" is skipped, and
                            ' with 0 nothing is skipped. A record with no SEMONTH field is kept.
                            If fldName = "SEMONTH" Then
                                semonth = Val(fldVal)
                                If semonthTaisho <> 0 And semonthTaisho <> semonth Then
                                    skipRow = True
                                End If
                            End If
                        Loop

                        If skipRow = False Then
                            dt.Rows.Add(drNew)
                        End If
                    Next

                    If wlen = 1024 Then
                        wlen = pantb(i).Select(2)
                        If wlen <> 0 Then
                            pantb(i).Movetop()
                        End If
                    Else
                        wlen = 0
                    End If
                Loop

                ' Clearing the entry here makes a later ReleasePanTable call skip it.
                pantb(i).closedb()
                pantb(i) = Nothing

                Call oleDbWrapper.UpdateDataTable(dt)

            Next i
        End Using

        Import = True
        Exit Function

' No message is shown; the caller releases the objects and sets flag_Chudan.
ErrExit:
        Err.Clear()
        Import = False
    End Function

    ''' <summary>
    '''  汎用テーブルオブジェクトを解放する
    ''' </summary>
    ''' <param name="pantb">汎用テーブルオブジェクトの配列</param>
    ''' <param name="lMonthCount">テーブル数</param>
    ''' <remarks></remarks>
    Private Sub ReleasePanTable( _
            ByRef pantb() As Object, _
            ByVal lMonthCount As Integer)
        Dim i As Integer
        ' Closes and clears each entry that is still set, so it works after partial creation or
        ' after Import has already released some entries.
        For i = 0 To lMonthCount - 1
            If pantb(i) IsNot Nothing Then
                pantb(i).closedb()
                pantb(i) = Nothing
            End If
        Next
    End Sub

    Public Function kenshin_ImportKenmasDbf() As Integer
        On Error GoTo ErrExit

        Dim SystemPantb As Object
        Dim strw, wstrw As String
        Dim wlen As Integer
        Dim w As Integer
        Dim strFld, strVal As String
        Dim query As String
        Dim dt As System.Data.DataTable
        Dim fldType As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim cmd2 As System.Data.OleDb.OleDbCommand
        Dim cmd3 As System.Data.OleDb.OleDbCommand
        Dim drNew As System.Data.DataRow
        Dim strTblName_RecDn As String
        Dim ret As Integer

        ChangeDirToWin3()
        SystemPantb = PantbWrapper.GetGlobalPantb
        If SystemPantb Is Nothing Then
            MsgBox("汎用テーブルオブジェクトが作成できません。" & _
                   "処理を中止します。サポートに連絡してください。")
            flag_Chudan = 1
            Exit Function
        End If

        Using oleDbWrapper As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            With oleDbWrapper
                Dim odCon As System.Data.OleDb.OleDbConnection = .GetConnection()

                kenshin_ImportKenmasDbf = 0
                strTblName_RecDn = "kenmas.dbf"

                '汎用テーブルオブジェクトの初期化と入力データファイルのオープン
                ret = SystemPantb.opendb(strTblName_RecDn, "")
                If ret <> 0 Then
                    Call kenshin_MsgBox("ファイルを開けません。strTblName = kenmas, ret = " & ret)
                    GoTo ErrExit
                End If

                ' Any existing kenmas table is dropped before it is recreated.
                oleDbWrapper.DeleteTableWhenExist("kenmas")

                '新しくテーブルを作成する
                query = "CREATE TABLE kenmas"
                cmd = odCon.CreateCommand
                cmd.CommandText = query
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'Fieldを追加する
                strw = SystemPantb.GetFieldInfo
                cmd2 = odCon.CreateCommand
                Do While strw <> ""
                    strFld = CutString(strw, ",")
                    strVal = Trim(CutString(strFld, " "))
                    fldType = Trim(CutString(strFld, " "))

                    ' N has no case here, so N fields become TEXT columns.
                    Select Case fldType
                        Case "C" '文字型
                            query = _
                                "ALTER TABLE kenmas ADD " & strVal & " TEXT"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                        Case "I" '数値型
                            query = _
                                "ALTER TABLE kenmas ADD " & strVal & " LONG"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                        Case Else
                            query = _
                                "ALTER TABLE kenmas ADD " & strVal & " TEXT"
                            cmd2.CommandText = query
                            cmd2.ExecuteNonQuery()
                    End Select
                Loop
                cmd2.Dispose()

                cmd3 = odCon.CreateCommand
                query = "CREATE INDEX kenmasndx ON kenmas(MK_ID,MK_NCODE,MK_SEX,MK_START)"
                cmd3.CommandText = query
                cmd3.ExecuteNonQuery()
                cmd3.Dispose()

                'レコード取得ポインタを最初に移す
                strw = New String(" ", 1000)
                wlen = SystemPantb.Select(1)
                SystemPantb.Movetop()

                dt = .OpenDataTable("kenmas")

                ' Same batch loop as kenshin_ImportDbf: a count of 1024 leads to Select(2), and
                ' any other count ends the import.
                Do While wlen
                    For w = 0 To wlen - 1
                        strw = ""
                        strw = SystemPantb.getfields()
                        drNew = dt.NewRow
                        SystemPantb.MoveNext()

                        If (Left(strw, 1) = "*" Or Len(strw) = 0) Then
                            Continue For
                        End If

                        Do While strw <> ""
                            strFld = Trim(CutString(strw, " "))
                            fldType = Trim(CutString(strw, " "))
                            CutString(strw, " ")

                            Select Case fldType
                                Case "C" '文字型
                                    CutString(strw, Chr(34))
                                    wstrw = CutString(strw, Chr(34))
                                    wstrw = TrimChar(wstrw, Chr(34))
                                    wstrw = Trim(wstrw)
                                    CutString(strw, ",")
                                    If wstrw <> "" Then
                                        drNew.Item(strFld) = wstrw
                                    Else
                                        drNew.Item(strFld) = wstrw
                                    End If
                                Case "I" '数値型
                                    wstrw = Trim(CutString(strw, ","))
                                    wstrw = Trim(TrimChar(wstrw, ","))
                                    drNew.Item(strFld) = wstrw
                                Case Else
                                    wstrw = Trim(CutString(strw, ","))
                                    wstrw = Trim(TrimChar(wstrw, ","))
                                    drNew.Item(strFld) = wstrw
                            End Select
                        Loop
                        dt.Rows.Add(drNew)
                    Next

                    If wlen = 1024 Then
                        wlen = SystemPantb.Select(2)
                        If wlen <> 0 Then
                            SystemPantb.Movetop()
                        End If
                    Else
                        wlen = 0
                    End If
                Loop

                ' All rows are written in one call once every batch has been read.
                Call .UpdateDataTable(dt)

                SystemPantb.closedb()
                SystemPantb = Nothing
            End With 'oleDbWrapper
        End Using

        kenshin_ImportKenmasDbf = True

        '処理終了
        Exit Function

' Closes the shared object only if it is still set, since the success path releases it before this
' point.
ErrExit:
        If SystemPantb IsNot Nothing Then
            SystemPantb.closedb()
            SystemPantb = Nothing
        End If
        MsgBox("エラー：kenshin_ImportKenmasDbf   処理を中断します。")
        Err.Clear()
        flag_Chudan = 1
    End Function

    Private Function MakeTableToImport2(ByRef pantb As Object, ByVal strTblName As String) As Boolean
        On Error GoTo ErrExit
        Dim strw As String
        Dim fldName, fldType, fldType2 As String
        Dim dc As System.Data.DataColumn

        ' Any earlier contents of the shared table are discarded here.
        kenshin2.tyukanDataTable = New System.Data.DataTable(strTblName)

        'Fieldを追加する
        strw = pantb.GetFieldInfo
        Do While strw <> ""
            ' As in MakeTableToImport, fldType holds the name and fldType2 the type code, with
            ' NUMBER renamed to NUM.
            fldName = CutString(strw, ",")
            fldType = Trim(CutString(fldName, " "))
            If fldType = "NUMBER" Then
                fldType = "NUM"
            End If

            fldType2 = Trim(CutString(fldName, " "))

            Select Case fldType2
                Case "C" '文字型
                    dc = New System.Data.DataColumn
                    dc.DataType = System.Type.GetType("System.String")
                    dc.ColumnName = fldType
                Case "N" '数値型
                    dc = New System.Data.DataColumn
                    dc.DataType = System.Type.GetType("System.Double")
                    dc.ColumnName = fldType
                Case "I" '数値型
                    dc = New System.Data.DataColumn
                    dc.DataType = System.Type.GetType("System.Int32")
                    dc.ColumnName = fldType
                Case Else
                    dc = New System.Data.DataColumn
                    dc.DataType = System.Type.GetType("System.String")
                    dc.ColumnName = fldType
                    dc.ReadOnly = True
            End Select
            kenshin2.tyukanDataTable.Columns.Add(dc)
        Loop

        dc = New System.Data.DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "KENSAKEKKA"
        kenshin2.tyukanDataTable.Columns.Add(dc)

        MakeTableToImport2 = True
        Exit Function

ErrExit:
        MsgBox(strTblName & _
               "テーブルの作成中にエラーが起こりました。処理を中断します。サポートに連絡してください。")
        Err.Clear()
        Exit Function
    End Function

    Private Function Import2(ByVal pantb() As Object, ByVal strTblName As String, ByVal lMonthCount As Integer, ByVal semonthTaisho As Integer) As Boolean
        Dim i As Integer
        Dim strw, fldName, fldType As String
        Dim wlen, w As Integer
        Dim drNew As System.Data.DataRow
        Dim fldVal As String
        Dim skipRow As Boolean
        Dim semonth As Long

        For i = 0 To lMonthCount - 1
            'レコード取得ポインタを最初に移す
            strw = New String(" ", 1000)
            wlen = pantb(i).Select(1)
            pantb(i).Movetop()

            Do While wlen
                For w = 0 To wlen - 1
                    ' Rows come from the shared table, so MakeTableToImport2 must have defined its
                    ' columns first.
                    drNew = kenshin2.tyukanDataTable.NewRow
                    skipRow = False

                    strw = ""
                    strw = pantb(i).getfields()
                    pantb(i).MoveNext()

                    If (Left(strw, 1) = "*" Or Len(strw) = 0) Then
                        Continue For
                    End If

                    '一レコード内の各フィールドについての処理
                    Do While strw <> ""
                        fldName = Trim(CutString(strw, " "))
                        If fldName = "NUMBER" Then
                            fldName = "NUM"
                        End If

                        fldType = Trim(CutString(strw, " "))
                        CutString(strw, " ")

                        Select Case fldType
                            Case "C" '文字型
                                CutString(strw, Chr(34))
                                fldVal = CutString(strw, Chr(34))
                                fldVal = TrimChar(fldVal, Chr(34))
                                fldVal = Trim(fldVal)
                                CutString(strw, ",")
                                If fldVal <> "" Then
                                    drNew.Item(fldName) = fldVal
                                Else
                                    drNew.Item(fldName) = fldVal
                                End If
                            Case "N" '数値型
                                fldVal = Trim(CutString(strw, ","))
                                fldVal = Trim(TrimChar(fldVal, ","))
                                drNew.Item(fldName) = fldVal
                            Case "I" '数値型
                                fldVal = Trim(CutString(strw, ","))
                                fldVal = Trim(TrimChar(fldVal, ","))
                                drNew.Item(fldName) = fldVal
                        End Select
                        ' Same month filter as Import: a non-matching SEMONTH drops the filled
                        ' row, and a semonthTaisho of 0 keeps every row.
                        If fldName = "SEMONTH" Then
                            semonth = Val(fldVal)
                            If semonthTaisho <> 0 And semonthTaisho <> semonth Then
                                skipRow = True
                            End If
                        End If
                    Loop

                    If skipRow = False Then
                        kenshin2.tyukanDataTable.Rows.Add(drNew)
                    End If
                Next

                If wlen = 1024 Then
                    wlen = pantb(i).Select(2)
                    If wlen <> 0 Then
                        pantb(i).Movetop()
                    End If
                Else
                    wlen = 0
                End If
            Loop

            pantb(i).closedb()
            pantb(i) = Nothing

        Next i

        Import2 = True
    End Function

    ''' <summary>
    ''' In-memory path for several months. It builds the table objects, defines
    ''' kenshin2.tyukanDataTable from the first file and fills it from all files, then saves it as
    ''' syorimae.csv. It merges KK rows and saves the result as syoriato.csv. A failed step releases
    ''' the objects, sets flag_Chudan = 1 and leaves 0; success returns True.
    ''' </summary>
    Public Function kenshin_ImportDbfForMonths2(ByVal strTblName() As String, ByVal lMonthCount As Integer, ByVal semonth As Integer) As Integer
        Dim i As Integer
        Dim dr As System.Data.DataRow
        Dim idx As System.Collections.ArrayList
        Dim matchDrs() As System.Data.DataRow
        Dim cnt As Integer
        Dim j As Integer
        Dim item1 As String
        Dim item2 As String
        Dim drin As System.Data.DataRow
        Dim fld As Integer
        Dim fileName As String
        Dim pantb() As Object

        kenshin_ImportDbfForMonths2 = 0

        ChangeDirToWin3()

        If Not MakePanTable(pantb, strTblName, lMonthCount) Then
            ReleasePanTable(pantb, lMonthCount)
            flag_Chudan = 1
            Exit Function
        End If

        '最後の月のパンテーブル内のフィールドを元に
        '中間テーブルを作成する
        If Not MakeTableToImport2(pantb(0), strTblName(0)) Then
            ReleasePanTable(pantb, lMonthCount)
            flag_Chudan = 1
            Exit Function
        End If

        'レセプト電算請求データを中間テーブルに取り込む
        If Not Import2(pantb, strTblName(0), lMonthCount, semonth) Then
            ReleasePanTable(pantb, lMonthCount)
            flag_Chudan = 1
            Exit Function
        End If

        idx = New System.Collections.ArrayList

        'データテーブルの内容を書き込む
        Const header As String = ""
        Const comma As String = ","
        Const quote As String = ""
        fileName = System.IO.Directory.GetCurrentDirectory
        ' The arguments arrive as separator = comma, quote = header and replaceWith = quote. Both
        ' of the last two are empty, so values are written unquoted and unchanged. The file name
        ' is relative, so the file is created in the current directory.
        Call SaveToCSV(kenshin2.tyukanDataTable, "syorimae.csv", True, comma, header, quote)

        ' Select returns the KK rows as an array; the indexes saved in idx refer to this array,
        ' not to the table.
        matchDrs = kenshin2.tyukanDataTable.Select("RECORD = 'KK'")
        cnt = matchDrs.Length
        For i = 0 To cnt - 1
            dr = matchDrs(i)
            ' Followers need not be adjacent here. For KK row i, every later row with the same
            ' data0, KANJA and SIMONTH (and SEMONTH when filtering) appends Data1, Data2, Data3
            ' and EXTRA, and its index is saved. Example: rows 0(X), 1(Y), 2(X) with equal KANJA
            ' and SIMONTH give row 0 its own Data1 followed by row 2's four fields, and idx holds
            ' 2.
            If semonth = 0 Or dr.Item("SEMONTH").ToString = semonth.ToString Then
                item1 = dr.Item("data0")
                item2 = dr.Item("data1")
                For j = 1 To cnt
                    ' j runs up to cnt but stops once i + j passes the last index, so each later
                    ' row is compared once for this i.
                    If i + j >= cnt Then
                        Exit For
                    End If
                    drin = matchDrs(i + j)
                    If drin.Item("data0") = item1 And drin.Item("KANJA") = dr.Item("KANJA") And drin.Item("SIMONTH") = dr.Item("SIMONTH") _
                            And (semonth = 0 Or drin.Item("SEMONTH").ToString = semonth.ToString) Then
                        item2 = item2 & drin.Item("Data1")
                        item2 = item2 & drin.Item("Data2")
                        item2 = item2 & drin.Item("Data3")
                        item2 = item2 & drin.Item("EXTRA")
                        idx.Add(i + j)
                    End If
                Next
                If item2 <> "" Then
                    dr.Item("KENSAKEKKA") = item2
                End If
            End If
        Next

        ' Deletion waits until merging is finished, so matchDrs still holds every row during the
        ' scan. The rows were only added in this run, so Delete removes them from the table, and
        ' they do not appear in syoriato.csv.
        For Each v As Object In idx
            fld = CInt(v)
            matchDrs(fld).Delete()
        Next

        'データテーブルの内容を書き込む
        Call SaveToCSV(kenshin2.tyukanDataTable, "syoriato.csv", True, comma, header, quote)
        kenshin_ImportDbfForMonths2 = True
    End Function

    ''' <summary>
    ''' DataTableの内容をCSVファイルに書き込む
    ''' </summary>
    ''' <remarks>クォートが""以外の場合、ColumnHeaderまたは要素の値に含まれるクォートを置換し、
    ''' ColumnHeaderまたは要素の値をクォートで囲む</remarks>
    Private Sub SaveToCSV( _
            ByVal dt As System.Data.DataTable, _
            ByVal fileName As String, _
            ByVal hasHeader As Boolean, _
            ByVal separator As String, _
            ByVal quote As String, _
            ByVal replaceWith As String)
        'ファイルに書き込む
        Dim myStream As System.IO.StreamWriter
        ' Overwrites fileName (append False) in Shift_JIS. Each column name and value is wrapped
        ' in quote after quote occurrences are replaced by replaceWith; an empty quote disables
        ' both. Example: with quote " and replaceWith "", ab"c is written as "ab""c".
        myStream = New System.IO.StreamWriter( _
            fileName, False, System.Text.Encoding.GetEncoding("shift_jis"))

        Dim rowCount As Integer = dt.Rows.Count
        Dim columnCount As Integer = dt.Columns.Count
        Dim writeStr As String
        Dim m, r, c As Integer

        'ヘッダを書き込む
        'ヘッダの数だけデータカラムの数があるとする
        If hasHeader Then
            ' The header has one name per column, separator between names and a line end after the
            ' last.
            For m = 0 To columnCount - 1
                'クォートが""以外なら、値に含まれるクォートを置換する
                If quote <> "" Then
                    writeStr = dt.Columns(m).ColumnName.Replace(quote, replaceWith)
                Else
                    writeStr = dt.Columns(m).ColumnName
                End If
                'フィールドを書き込む
                If m <> columnCount - 1 Then
                    myStream.Write(quote & writeStr & quote & separator)
                Else
                    myStream.WriteLine(quote & writeStr & quote)
                End If
            Next m
        End If

        'データ行を書き込む
        For r = 0 To rowCount - 1
            'データカラム分(１データ行)だけ繰り返す
            For c = 0 To columnCount - 1
                'クォートが""以外なら、値に含まれるクォートを置換する
                If quote <> "" Then
                    ' Values are written through ToString, so a DBNull cell becomes empty text
                    ' between separators.
                    writeStr = dt.Rows(r)(c).ToString.Replace(quote, replaceWith)
                Else
                    writeStr = dt.Rows(r)(c).ToString
                End If
                'フィールドを書き込む
                If c <> columnCount - 1 Then
                    myStream.Write(quote & writeStr & quote & separator)
                Else
                    myStream.WriteLine(quote & writeStr & quote)
                End If
            Next c
        Next r

        myStream.Close()
    End Sub
End Module
