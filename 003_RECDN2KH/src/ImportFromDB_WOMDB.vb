''' <summary>
''' Reads .dbf tables through a late-bound table object into DataTables, and keeps the khhd and khms
''' results in two module-level tables that later calls reuse. The main import first reads drs.ini
''' settings and opens the file, attaching an .ndx index when one is found or built. It then builds
''' columns from the field-info string and pages through records in batches, parsing each
''' comma-separated record string into a row. For a khms table in integer-field format, it delegates
''' to the per-khhd routine, which needs dtKhhd filled by an earlier khhd import. It then builds one
''' composite index key per khhd row and gathers the matching khms records. Aborts and errors set
''' ch_ErrorCheckMain.flag_Chudan to 1.
''' </summary>
Module ImportFromDB_WOMDB
    ''' <summary>
    ''' Every call in this module passes "drs.ini" with a section and key, and gives the fallback
    ''' value as Def.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer
    ''' <summary>
    ''' Shared khhd result: cleared and reused whenever a fresh khhd table is built, and read by
    ''' ImportDbfKhmsByKhhd_WOMDB to drive the khms lookups.
    ''' </summary>
    Public dtKhhd As DataTable
    ''' <summary>
    ''' Shared khms result: receives rows from both the direct import and the per-khhd import, so
    ''' repeated calls accumulate into it unless it is cleared.
    ''' </summary>
    Public dtKhms As DataTable

    ''' <summary>
    ''' A semonthTaisho of 0 turns off both the month index and the SEMONTH filter, so every
    ''' non-deleted record is kept.
    ''' </summary>
    Public Function ImportDbf_WOMDB(ByVal strTblName As String) As Integer
        ImportDbf_WOMDB = ImportDbf_WOMDB(strTblName, 0, Nothing)
    End Function

    ''' <summary>
    ''' Passes Nothing for khhdName. The three-argument overload returns 0 except on the delegated
    ''' khms path.
    ''' </summary>
    Public Function ImportDbf_WOMDB(ByVal strTblName As String, ByVal semonthTaisho As Integer) As Integer
        ImportDbf_WOMDB = ImportDbf_WOMDB(strTblName, semonthTaisho, Nothing)
    End Function

    Public Function ImportDbf_WOMDB(ByVal strTblName As String, ByVal semonthTaisho As Integer, ByVal khhdName As String) As Integer
        ' Any runtime error, including ones raised inside ImportDbfKhmsByKhhd_WOMDB, jumps to
        ' ERR_RETURN, which closes the table and reports a missing file.
        On Error GoTo ERR_RETURN
        ' Creates a stand-alone label when none is assigned, so the progress-text updates in the
        ' read loops never hit Nothing.
        If ImportFromDB.label_status_extImp Is Nothing Then
            ImportFromDB.label_status_extImp = New Windows.Forms.Label
        End If

        Dim i As Integer
        Dim dbaseFormat As Integer
        ' Names containing "rdtrc" read a different ini key; both keys default to 1 when absent.
        If strTblName.IndexOf("rdtrc") = -1 Then
            dbaseFormat = DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1)
        Else
            dbaseFormat = DRSGetProfileInt("drs.ini", "getu", "RDT_format_dbase3", 1)
        End If
        ' bForceIntegrate forces integration on, whatever the ini says.
        Dim flagIntegrate As Integer = DRSGetProfileInt("drs.ini", "getu", "Integrate_ReceDN", 1)
        If ImportFromDB.bForceIntegrate = True Then flagIntegrate = 1

        ' The table file names below carry no directory, so they resolve against the working
        ' directory in effect after this call.
        ChangeDirToWin3()
        Dim pantb As Object
        pantb = PantbWrapper.GetGlobalPantb
        ' Without the table object nothing can be read, so the function stops with the abort flag
        ' set.
        If pantb Is Nothing Then
            If ImportFromDB.bNoMsg = False Then
                MsgBox("汎用テーブルオブジェクトが作成できません。処理を中止します。サポートに連絡してください。")
            End If
            ch_ErrorCheckMain.flag_Chudan = 1
            Exit Function
        End If

        Dim f As Boolean
        Dim dbfName As String
        dbfName = strTblName + ".dbf"
        If strTblName.IndexOf("khms") >= 0 Or strTblName.StartsWith("khhd") Then
            pantb.opendb(dbfName, "")
            Dim aaa As String = pantb.GetFieldInfo()
            pantb.closedb()
            If aaa.Contains(" I ") Then
                dbaseFormat = 0
            Else
                dbaseFormat = 1
            End If
        End If
        ' indexCreateFlag marks a khhd read positioned by the month index. f marks a khms file
        ' opened with its own index. Either one skips the plain open below.
        Dim indexCreateFlag = False
        f = False
        ' Example: "khhd1234" with a month and format 0 tries index "khhd21234.ndx". opendb
        ' returning 0 is treated as success.
        If strTblName.IndexOf("khhd") >= 0 And semonthTaisho <> 0 And dbaseFormat = 0 Then
            Dim indexName As String
            indexName = "khhd2" _
            + strTblName.Substring(4) _
            + ".ndx"
            i = pantb.opendb(dbfName, indexName)
            If i = 0 Then
                indexCreateFlag = True
                pantb.AttachIndex(indexName)
            ElseIf strTblName <> "khhd" Then
                i = pantb.OpenDB(dbfName, "")
                i = pantb.CreateIndex(indexName, "SEMONTH KANJA PAPERID HOHDL SIMONTH")
                i = pantb.CloseDB()
                i = pantb.OpenDB(dbfName, indexName)
                If i = 0 Then
                    indexCreateFlag = True
                    pantb.AttachIndex(indexName)
                End If
            End If
        ElseIf strTblName.IndexOf("khms") >= 0 And dbaseFormat = 0 Then
            Dim indexName As String
            ' The khms index shares the .dbf base name, e.g. "khms1234.ndx".
            ' ImportDbfKhmsByKhhd_WOMDB relies on it being attached.
            indexName = dbfName.Replace(".dbf", ".ndx")
            i = pantb.opendb(dbfName, indexName)
            If i = 0 Then
                pantb.AttachIndex(indexName)
                f = True
            End If
        End If
        If indexCreateFlag = False And f = False Then
            i = pantb.opendb(dbfName, "")
        End If
        ' Only these four base names return quietly, with 0 and no message, when the open fails;
        ' other names carry on with i nonzero.
        If i <> 0 And (strTblName = "khhd" Or strTblName = "khms" Or strTblName = "dpckhhd" Or strTblName = "dpckhms") Then
            pantb = Nothing
            Exit Function
        End If

        Dim sogoubyouin As Integer = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)

        Dim canCreateTableFlag As Boolean = True
        Dim dt As New DataTable
        ' When integrating, a dated 8-character name such as "khhd1234" is cut to "khhd" so it
        ' shares dtKhhd/dtKhms. If the shared table was already built (bKhhdMake/bKhmsMake), no
        ' schema is built and the earlier months' rows stay, so several monthly files merge into
        ' one table. The shortened name is also what the later comparisons and the error message
        ' use.
        If flagIntegrate = 1 And semonthTaisho > 0 _
            And (strTblName.IndexOf("khhd") >= 0 Or strTblName.IndexOf("khms") >= 0) _
            And strTblName.Length = 8 Then
            strTblName = strTblName.Substring(0, 4)
            If (strTblName = "khhd" Or strTblName = "dpckhhd") And ImportFromDB.bKhhdMake = True Then
                canCreateTableFlag = False
            End If
            If (strTblName = "khms" Or strTblName = "dpckhms") And ImportFromDB.bKhmsMake = True Then
                canCreateTableFlag = False
            End If
        End If
        ' Building a fresh schema clears the shared table's rows and sets the Make flag, so the
        ' next integrated call appends instead of rebuilding.
        If canCreateTableFlag = True Then
            If strTblName = "khhd" Or strTblName = "dpckhhd" Then
                If dtKhhd Is Nothing = False Then
                    dtKhhd.Clear()
                End If
                ImportFromDB.bKhhdMake = True
            End If
            If strTblName = "khms" Or strTblName = "dpckhms" Then
                If dtKhms Is Nothing = False Then
                    dtKhms.Clear()
                End If
                ImportFromDB.bKhmsMake = True
            End If
            Dim fieldStr As String
            fieldStr = pantb.GetFieldInfo

            ' With SOUGOU_BYOUIN = 1 the SHINRYOKA field is required; without it the import aborts
            ' after closing the table.
            If sogoubyouin = 1 And fieldStr.Contains("SHINRYOKA") = False Then
                MessageBox.Show("旧総合病院ですがSHINRYOKAフィールドが存在しません。処理を中止します。")
                ch_ErrorCheckMain.flag_Chudan = 1
                pantb.closedb()
                pantb = Nothing
                Exit Function
            End If

            While fieldStr <> ""
                Dim str As String
                str = CutString(fieldStr, ",")
                Dim fieldName As String
                Dim fieldType As String
                fieldName = Trim(CutString(str, " "))
                If fieldName = "NUMBER" Then fieldName = "NUM"
                fieldType = Trim(CutString(str, " "))
                Select Case fieldType
                    Case "C"
                        dt.Columns.Add(fieldName, System.Type.GetType("System.String"))
                    Case "I"
                        dt.Columns.Add(fieldName, System.Type.GetType("System.Int32"))
                    Case "N"
                        dt.Columns.Add(fieldName, System.Type.GetType("System.Int32"))
                    Case Else
                        dt.Columns.Add(fieldName, System.Type.GetType("System.String"))
                End Select
            End While

            ' The extra column receives the code extracted from each record when SOUGOU_BYOUIN is
            ' nonzero.
            If sogoubyouin <> 0 Then
                dt.Columns.Add("SHINRYOCODE", System.Type.GetType("System.Int32"))
            End If
        End If

        ' dt may have no columns when integration skipped schema creation; the delegate then
        ' substitutes the existing dtKhms anyway.
        If strTblName = "khms" And dbaseFormat = 0 Then
            ImportDbf_WOMDB = ImportDbfKhmsByKhhd_WOMDB(strTblName, semonthTaisho, "khhd", pantb, dt)
            pantb.closedb()
            pantb = Nothing
            Exit Function
        End If

        Dim inst As String
        inst = New String(" ", 1000)
        ' Positions the index at the requested month. Format 0 keys the month as HexIndex text of
        ' width 8 with a 4-byte key. Format 1 uses the ASCII hex of the month's first five digit
        ' characters, e.g. 12345 gives "0x3132333435", with a 5-byte key. A month with fewer than
        ' five digits makes Asc fail and lands in ERR_RETURN.
        If indexCreateFlag = True And semonthTaisho <> 0 Then
            If dbaseFormat = 0 Then
                Dim semonthKey As String
                semonthKey = "0x" + HexIndex(semonthTaisho, 8)
                i = pantb.SetKeyValueAndKeyLength(semonthKey, 4)
            Else
                Dim m As String
                m = semonthTaisho
                Dim semonthKey As String
                semonthKey = "0x" _
                    + Hex(Asc(Mid(m, 1))) _
                    + Hex(Asc(Mid(m, 2))) _
                    + Hex(Asc(Mid(m, 3))) _
                    + Hex(Asc(Mid(m, 4))) _
                    + Hex(Asc(Mid(m, 5)))

                i = pantb.SetKeyValueAndKeyLength(semonthKey, 5)
            End If
        End If

        Dim fieldNum As Integer
        ' Select(1) returns the record count of the first batch; Movetop places the cursor on its
        ' first record.
        fieldNum = pantb.Select(1)
        pantb.Movetop()

        ' The first import adopts dt as the shared table. Later imports write into the existing
        ' shared table, and the freshly built dt is discarded.
        If strTblName = "khhd" Or strTblName = "dpckhhd" Then
            If dtKhhd Is Nothing Then
                dtKhhd = dt
            Else
                dt = dtKhhd
            End If
        ElseIf strTblName = "khms" Or strTblName = "dpckhms" Then
            If dtKhms Is Nothing Then
                dtKhms = dt
            Else
                dt = dtKhms
            End If
        End If

        Dim category1 As String
        Dim category2 As String
        Dim value As String
        Dim doneNum As Integer
        Dim shinryoCode As String
        Dim MonthToInt As Long

        While fieldNum
            Dim l As Integer
            For l = 0 To fieldNum - 1  ' １レコードを読み込む
                ' Updates the status text and pumps UI messages every 100 records within a batch.
                If l >= 100 And l Mod 100 = 0 Then
                    Application.DoEvents()
                    ImportFromDB.label_status_extImp.Text = "データベースをインポートしています…" & _
                        CStr(doneNum) & "件目を処理しています"
                    doneNum += 100
                End If
                Dim row As DataRow
                row = dt.NewRow
                inst = ""
                inst = pantb.getfields  ' 取得データはｶﾝﾏ区切り
                ' The cursor advances before the skip test, so deleted ("*"-prefixed) or empty
                ' records cannot stall the loop.
                pantb.MoveNext()
                If Left(inst, 1) = "*" Or Len(inst) = 0 Then
                    Continue For
                End If

                Dim canSkipFlag As Boolean = False
                Dim skippedFlag As Boolean = False
                ' Each entry reads as name, type and a discarded third token, then the value. C
                ' values are taken from between double quotes, and numeric values run up to the
                ' next comma. Fields with no matching column are dropped through Continue While,
                ' which also bypasses the month and code checks below.
                While (inst <> "")
                    ' 項目名取得
                    category1 = Trim(CutString(inst, " "))
                    If category1 = "NUMBER" Then category1 = "NUM"
                    category2 = Trim(CutString(inst, " "))
                    CutString(inst, " ")

                    If dbaseFormat = 0 Then
                        Select Case category2
                            Case "C"
                                CutString(inst, """")
                                value = CutString(inst, """")
                                value = TrimChar(value, """")
                                CutString(inst, ",")
                                ' An empty string is stored as a single space.
                                If value = "" Then value = " "
                                If dt.Columns.Contains(category1) = False Then
                                    Continue While
                                Else
                                    row(category1) = value
                                End If
                            Case "I"
                                value = Trim(CutString(inst, ","))
                                value = Trim(TrimChar(value, ","))
                                If dt.Columns.Contains(category1) = False Then
                                    Continue While
                                Else
                                    ' Val yields 0 for non-numeric text, so a bad number never
                                    ' raises an error here.
                                    row(category1) = Val(value)
                                End If
                        End Select
                    Else
                        Select Case category2
                            Case "C"
                                CutString(inst, """")
                                value = CutString(inst, """")
                                value = TrimChar(value, """")
                                CutString(inst, ",")
                                If value = "" Then value = " "
                                If dt.Columns.Contains(category1) = False Then
                                    Continue While
                                Else
                                    row(category1) = value
                                End If
                            Case "N"
                                value = Trim(CutString(inst, ","))
                                value = Trim(TrimChar(value, ","))
                                If dt.Columns.Contains(category1) = False Then
                                    Continue While
                                Else
                                    row(category1) = Val(value)
                                End If
                        End Select
                    End If

                    ' Without the month index, records are filtered here. A record whose SEMONTH
                    ' differs from semonthTaisho is fully parsed but never added.
                    If indexCreateFlag = False And category1 = "SEMONTH" Then
                        MonthToInt = CLng(Val(value))

                        ' 対象検索
                        If semonthTaisho <> 0 And semonthTaisho <> MonthToInt Then
                            skippedFlag = True
                        End If
                    End If

                    If sogoubyouin <> 0 Then
                        ' MonthToInt holds the SEMONTH parsed earlier in this record or in a
                        ' previous one. From that month on, the code comes from the SHINRYOKA
                        ' field. Earlier months take it from a value starting "IR" that is longer
                        ' than two characters: five cuts on "," then a sixth cut leave the sixth
                        ' piece, e.g. "IR,a,b,c,d,X,e" gives "X".
                        If MonthToInt >= 42205 Then
                            If category1 = "SHINRYOKA" Then
                                shinryoCode = value
                            End If
                        ElseIf Left(value, 2) = "IR" And Len(value) <> 2 Then
                            Dim z As Long
                            For z = 0 To 4
                                shinryoCode = CutString(value, ",")
                            Next z
                            value = CutString(value, ",")
                            shinryoCode = TrimChar(value, ",")
                        End If
                    End If

                End While

                ' Integer And Boolean is bitwise here: True is -1, so any nonzero SOUGOU_BYOUIN (1
                ' And -1 = 1) passes when a code was found.
                If sogoubyouin And shinryoCode <> "" Then
                    row("SHINRYOCODE") = shinryoCode
                End If
                If skippedFlag = False Then
                    dt.Rows.Add(row) 'データテーブルに行追加
                End If
            Next l
            ' A full batch of exactly 1024 records means more may follow, so Select(2) fetches the
            ' next batch; any smaller count ends the loop.
            If fieldNum = 1024 Then
                fieldNum = pantb.Select(2)
                If fieldNum <> 0 Then
                    pantb.Movetop()
                End If
            Else
                fieldNum = 0
            End If
        End While
        ' Zap runs only on this normal completion path; the early exits and the delegated khms
        ' path close without it.
        pantb.Zap()
        pantb.closedb()
        pantb = Nothing
        Exit Function
' Every error is reported as a missing data file for the month, the abort flag is set, and the
' function returns 0.
ERR_RETURN:
        If pantb Is Nothing = False Then
            pantb.closedb()
            pantb = Nothing
        End If
        If ImportFromDB.bNoMsg = False Then
            MsgBox("指定した計算月に対応するレセプト電算請求データファイル(" + strTblName _
            + ".dbf)がありません。" + vbCrLf _
            + "月末計算処理で計算月の電算請求データを作成してください。処理を中断します。")
        End If
        Err.Clear()
        ch_ErrorCheckMain.flag_Chudan = 1
        Exit Function
    End Function

    ''' <summary>
    ''' Expects pantb already open on a khms file with its index attached, and dtKhhd filled with
    ''' KANJA, PAPERID, HOHDL and SIMONTH columns (plus SHINRYOKA when used). dt is replaced by the
    ''' shared dtKhms when one exists, and the caller closes pantb.
    ''' </summary>
    Public Function ImportDbfKhmsByKhhd_WOMDB(ByVal strTblName As String, ByVal semonthTaisho As Integer, ByVal khhdName As String, ByRef pantb As Object, ByRef dt As DataTable) As Integer
        Dim inst As String
        inst = New String(" ", 1000)

        Dim sogoubyouin As Integer = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)

        Dim dbaseFormat As Integer
        If strTblName.IndexOf("rdtrc") = -1 Then
            dbaseFormat = DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1)
        Else
            dbaseFormat = DRSGetProfileInt("drs.ini", "getu", "RDT_format_dbase3", 1)
        End If

        If strTblName.IndexOf("khms") >= 0 Or strTblName.IndexOf("khhd") >= 0 Then
            Dim a As String = pantb.GetFieldInfo
            If a.Contains(" I ") Then
                dbaseFormat = 0
            Else
                dbaseFormat = 1
            End If
        End If

        Dim dataNum As Integer
        dataNum = 0
        ' Timers 21 to 24 measure the open, key, select and row-building stages.
        TimeCounter.StartTimer(21, "OpenTable")

        Dim dtKhhd As DataTable
        dtKhhd = ImportFromDB_WOMDB.dtKhhd
        If ImportFromDB_WOMDB.dtKhms Is Nothing Then
            ImportFromDB_WOMDB.dtKhms = dt
        Else
            dt = ImportFromDB_WOMDB.dtKhms
        End If
        Dim dtKhms As DataTable
        dtKhms = dt

        Dim doneNum As Integer
        doneNum = 0
        Dim dr As DataRow
        ' Each khhd row becomes a key in the khms index's field order. Format 0 uses 8-wide hex
        ' for KANJA, PAPERID, HOHDL and SIMONTH, making 16 bytes, plus 4-wide SHINRYOKA for 2 more
        ' bytes. Format 1 uses widths 10+3+3+5 = 21, plus 3 for SHINRYOKA. The month is not part
        ' of the key.
        For Each dr In dtKhhd.Rows
            doneNum += 1
            Dim dataStr As String
            Dim inst2 As String = Nothing
            Dim keyLen As Integer
            If dbaseFormat = 0 Then
                keyLen = 16
                dataStr = String.Concat("0x", HexIndex(CType(dr.Item("KANJA"), Integer), 8), HexIndex(CType(dr.Item("PAPERID"), Integer), 8))

                ' Boolean And Integer again: True (-1) And a nonzero SOUGOU_BYOUIN is nonzero, so
                ' the SHINRYOKA segment is added only when both hold.
                If dtKhhd.Columns.Contains("SHINRYOKA") And sogoubyouin Then
                    dataStr += HexIndex(CType(dr.Item("SHINRYOKA"), Integer), 4)
                    keyLen += 2
                End If
                dataStr = String.Concat(dataStr, HexIndex(CType(dr.Item("HOHDL"), Integer), 8), HexIndex(CType(dr.Item("SIMONTH"), Integer), 8))
            Else
                inst2 = semonthTaisho
                keyLen = 21
                dataStr = "0x" _
                            + MakeKeyForDbase3(CType(dr.Item("KANJA"), Integer), 10) + MakeKeyForDbase3(CType(dr.Item("PAPERID"), Integer), 3)
                If dtKhhd.Columns.Contains("SHINRYOKA") And sogoubyouin Then
                    dataStr += MakeKeyForDbase3(CType(dr.Item("SHINRYOKA"), Integer), 3)
                    keyLen += 3
                End If
                dataStr += MakeKeyForDbase3(CType(dr.Item("HOHDL"), Integer), 3) _
                            + MakeKeyForDbase3(CType(dr.Item("SIMONTH"), Integer), 5)
            End If

            TimeCounter.StartTimer(22, "SetKeyValueAndKeyLength")
            Dim m As Integer
            m = pantb.SetKeyValueAndKeyLength(dataStr, keyLen)
            TimeCounter.EndTimer(22)

            TimeCounter.StartTimer(23, "Select")
            Dim fieldNum As Integer
            fieldNum = pantb.Select(1)
            pantb.Movetop()
            TimeCounter.EndTimer(23)

            TimeCounter.StartTimer(24, "DataSet")

            Dim i As Integer
            Dim inst3 As String
            Dim category1 As String
            Dim category2 As String
            Dim value As String
            Dim MonthToInt As Long
            Dim shinryoCode As String

            While fieldNum
                For i = 0 To fieldNum - 1  ' １レコードを読み込む
                    dataNum += 1
                    ' dataNum counts across all khhd rows and batches, so the status text shows a
                    ' running total.
                    If dataNum >= 100 And dataNum Mod 100 = 0 Then

                        Application.DoEvents()
                        ImportFromDB.label_status_extImp.Text = "データベースをインポートしています…" _
                                                   & CStr(dataNum) & "件目を処理しています"
                    End If
                    Dim row As DataRow
                    row = dtKhms.NewRow
                    inst3 = ""
                    inst3 = pantb.getfields  ' 取得データはｶﾝﾏ区切り
                    pantb.MoveNext()
                    If Left(inst3, 1) = "*" Or Len(inst3) = 0 Then
                        Continue For
                    End If

                    Dim canSkipFlag As Boolean = False
                    Dim skippedFlag As Boolean = False
                    While (inst3 <> "")
                        ' 項目名取得
                        category1 = Trim(CutString(inst3, " "))
                        If category1 = "NUMBER" Then category1 = "NUM"
                        category2 = Trim(CutString(inst3, " "))
                        CutString(inst3, " ")

                        If dbaseFormat = 0 Then
                            Select Case category2
                                Case "C"
                                    CutString(inst3, """")
                                    value = CutString(inst3, """")
                                    value = TrimChar(value, """")
                                    CutString(inst3, ",")
                                    If value = "" Then value = " "
                                    ' Unlike the main import, there is no column check here. A
                                    ' field without a matching column makes the row indexer throw,
                                    ' and that is caught by the caller's ERR_RETURN.
                                    row(category1) = value
                                Case "I"
                                    value = Trim(CutString(inst3, ","))
                                    value = Trim(TrimChar(value, ","))
                                    row(category1) = Val(value)
                            End Select
                        Else
                            Select Case category2
                                Case "C"
                                    CutString(inst3, """")
                                    value = CutString(inst3, """")
                                    value = TrimChar(value, """")
                                    CutString(inst3, ",")
                                    If value = "" Then value = " "
                                    row(category1) = value
                                Case "N"
                                    value = Trim(CutString(inst3, ","))
                                    value = Trim(TrimChar(value, ","))
                                    row(category1) = Val(value)
                            End Select
                        End If

                        ' No month index is used on this path, so the SEMONTH comparison is the
                        ' only month filter.
                        If category1 = "SEMONTH" Then
                            MonthToInt = CLng(Val(value))

                            ' 対象検索
                            If semonthTaisho <> 0 And semonthTaisho <> MonthToInt Then
                                skippedFlag = True
                            End If
                        End If

                        If sogoubyouin <> 0 Then
                            If MonthToInt >= 42205 Then
                                If category1 = "SHINRYOKA" Then
                                    shinryoCode = value
                                End If
                            ElseIf Left(value, 2) = "IR" And Len(value) <> 2 Then
                                Dim z As Long
                                For z = 0 To 4
                                    shinryoCode = CutString(value, ",")
                                Next z
                                value = CutString(value, ",")
                                shinryoCode = TrimChar(value, ",")
                            End If
                        End If
                    End While

                    If sogoubyouin And shinryoCode <> "" Then
                        row("SHINRYOCODE") = shinryoCode
                    End If
                    If skippedFlag = False Then
                        dtKhms.Rows.Add(row) 'データテーブルに行追加
                    End If
                Next i
                If fieldNum = 1024 Then
                    fieldNum = pantb.Select(2)
                    If fieldNum <> 0 Then
                        pantb.Movetop()
                    End If
                Else
                    fieldNum = 0
                End If
            End While
        Next dr
        ' True converts to -1 as the Integer result.
        ImportDbfKhmsByKhhd_WOMDB = True

        TimeCounter.EndTimer(20)

    End Function

End Module
