' Builds the in-memory recordset of returned-receipt data for one treatment month and insurer
' number, and checks disease codes against their abolition dates. createHenreiRecordSet first
' picks one entry from the returned-institution table hdtbl. It uses that entry's handle, flag and
' latest return month as the key into the receipt table mstbl. It then copies the matching rows
' into rsRec by line number and merges continuation rows into the row before them. Rows it
' consumes in either table are written back with "FLAG 1". HaisiByoumei reads the disease master
' bymaste_obj, and HaisiByoumeiFromHB reads the Hb table in the mdb; for a code abolished before
' the target month, both log an error or substitute a replacement, depending on the
' ReplaceHaisiByoumei setting.
Option Strict Off
Option Explicit On

Partial Module WriteDetailRecord

    ' 返戻情報データベースを作成する
    '
    '   機能：返戻情報データベースのレコードセットを作成する
    '
    ' 引数：
    '   hdtbl          - 返戻医療機関情報テーブル
    '   mstbl          - 返戻レセプト情報テーブル
    '   strSiMonth     - 診療年月
    '   strPidnum      - 保険者番号
    '   strRCHndl_org  - レセプトコントロール番号
    '   rsRec          - 作成するレコードセット
    '   kbango         - 被保険者番号
    '
    ' 戻り値：
    '   常に 0
    '
    Private Function createHenreiRecordSet( _
        ByRef hdtbl As Object, _
        ByRef mstbl As Object, _
        ByVal strSiMonth As String, _
        ByVal strPidnum As String, _
        ByVal strRCHndl_org As String, _
        ByRef rsRec As ADODB.Recordset, _
        ByRef kbango As String _
        ) As Integer

        ' 返戻区分
        Dim kubuncode As String

        Dim cnt As Integer
        Dim Dummy As Long
        Dim selcnt As Integer
        Dim flag As Integer
        Dim sird As String
        Dim hdData As String
        Dim converted_rchndl As String
        Dim mstData As String
        Dim E_COLDATA As String
        Dim strRecID As String
        Dim strTmp As String
        Dim hdIdx As Integer
        Dim recIdx As Integer

        cnt = 0
        LogH("createHenreiRecordSet 1")

        Dim i_same_year_month As Boolean = False
        Dim i_rchndl_org As Integer

        kubuncode = strRCHndl_org
        ' strRCHndl_org is split into its first two hex characters and the rest. For "0A1F",
        ' i_rchndl_org becomes 31, and the head 0A (10) is what IsSameShuhoken receives below.
        i_rchndl_org = Convert.ToInt32(strRCHndl_org.Substring(2), 16)
        ' honkazTbl is built on first use and kept for later calls.
        If honkazTbl Is Nothing Then
            InitHonkazTbl()
        End If
        ' When honkazTbl maps the code, kubuncode keeps the first two characters and replaces the
        ' rest with the mapped value as two lowercase hex digits.
        If (honkazTbl.ContainsKey(i_rchndl_org)) Then
            ' if there is honkazoku then reset rchndl by honkazoku
            kubuncode = strRCHndl_org.Substring(0, 2) + String.Format("{0:x2}", honkazTbl.Item(i_rchndl_org))
        End If

        LogH("createHenreiRecordSet 2")
        ' The recordset is created only when the caller passes Nothing. A recordset passed back in
        ' keeps its rows, and an ID found again below overwrites its row rather than adding a
        ' second one.
        If (rsRec Is Nothing) Then
            rsRec = New ADODB.RecordsetClass()
            rsRec.Fields.Append("Rec", ADODB.DataTypeEnum.adVarChar, 4096)
            rsRec.Fields.Append("ID", ADODB.DataTypeEnum.adInteger)
            rsRec.Open()
        End If

        On Error GoTo createHenreiRecordSet_EXIT
        On Error GoTo 0
        ' With UseHenrei 0 nothing is looked up, and the caller gets 0 with rsRec unchanged or
        ' newly empty.
        If UseHenrei = 0 Then
            GoTo createHenreiRecordSet_EXIT
        End If
        LogH("createHenreiRecordSet 3")

        '検索キー文字列の設定
        sird = "0x" + Henrei.HexIndex(CLng(strSiMonth), 4)
        sird = sird + Henrei.HexIndex(CLng(strPidnum), 6)

        Dummy = hdtbl.ResetSelectCondition
        ' The key length is the number of hex digits after "0x" halved, that is, the byte count of
        ' the month-plus-insurer key.
        Dummy = hdtbl.SetKeyValueAndKeyLength(sird, (Len(sird) - 2) / 2)
        strTmp = ""

        ' 件数取得
        selcnt = hdtbl.Select(1)
        If selcnt <> 0 Then
            ' i_same_year_month stays True only if no row carries a handle of the same form type,
            ' parity and insurer as strRCHndl_org; such a row takes priority over handle-less
            ' rows.
            i_same_year_month = True

            LogH("createHenreiRecordSet 4")
            hdtbl.Movetop()
            For hdIdx = 1 To selcnt
                hdData = hdtbl.getfields
                converted_rchndl = Henrei.GetM16FldValue(hdData, "RC_HNDL")
                Dim r_rchndl_i As Integer = If(Trim(converted_rchndl) = "", 0, Convert.ToInt32(Right(converted_rchndl, 2), 16))
                If Trim(converted_rchndl) <> "" AndAlso (GetYoushiShurui(i_rchndl_org) = GetYoushiShurui(r_rchndl_i) _
                    And (i_rchndl_org Mod 2 = r_rchndl_i Mod 2) _
                    And IsSameShuhoken(strPidnum, Val("&H" + strRCHndl_org.Substring(0, 2)), Val("&H" + converted_rchndl.Substring(2, 2)))) Then
                    i_same_year_month = False
                    Exit For
                End If

                hdtbl.MoveNext()
            Next

            LogH("createHenreiRecordSet 5")
            ' Fallback: only rows whose handle is empty or "0x0000" can be used. If there are
            ' none, nothing is collected and the function ends.
            If (i_same_year_month = True) Then
                hdtbl.Movetop()
                Dim i_flag_same_year_month As Boolean = False
                For hdIdx = 1 To selcnt
                    hdData = hdtbl.getfields
                    converted_rchndl = Henrei.GetM16FldValue(hdData, "RC_HNDL")
                    If Trim(converted_rchndl) = "" Or Trim(converted_rchndl) = "0x0000" Then
                        i_same_year_month = True
                        i_flag_same_year_month = True
                    End If

                    hdtbl.MoveNext()
                Next
                If (i_flag_same_year_month = False) Then
                    GoTo createHenreiRecordSet_END
                End If
            End If
            LogH("createHenreiRecordSet 6")
            ' Select(2) returns the next batch of rows for the same key, and the loop ends when it
            ' returns zero.
            Do While selcnt
                hdtbl.Movetop()
                For recIdx = 1 To selcnt
                    hdData = hdtbl.getfields
                    converted_rchndl = Henrei.GetM16FldValue(hdData, "RC_HNDL")
                    Dim r_rchndl_i As Integer = If(Trim(converted_rchndl) = "", 0, Convert.ToInt32(Right(converted_rchndl, 2), 16))

                    ' In the fallback case a row qualifies only with an empty or "0x0000" handle.
                    ' Otherwise it needs a non-empty handle with the same insurer check, form type
                    ' and parity as the first pass.
                    If (i_same_year_month OrElse (Trim(converted_rchndl) <> "" AndAlso IsSameShuhoken(strPidnum, Val("&H" + strRCHndl_org.Substring(0, 2)), Val("&H" + converted_rchndl.Substring(2, 2))))) _
                        AndAlso ((Not i_same_year_month And GetYoushiShurui(i_rchndl_org) = GetYoushiShurui(r_rchndl_i) And i_rchndl_org Mod 2 = r_rchndl_i Mod 2) _
                            Or (i_same_year_month And (Trim(converted_rchndl) = "" Or Trim(converted_rchndl) = "0x0000"))) Then

                        ' 返戻年月の大きいレセプトを抽出する
                        converted_rchndl = Henrei.GetM16FldValue(hdData, "HRMONTH")

                        ' Because of <=, a later row with an equal HRMONTH replaces an earlier
                        ' one, and Val("") is 0, so the first qualifying row is always taken.
                        ' kbango, flag and strRecID always come from the same row.
                        If (Val(strTmp) <= Val(converted_rchndl)) Then
                            strTmp = converted_rchndl
                            kbango = Henrei.GetM16FldValue(hdData, "SNUM")
                            flag = Val(Henrei.GetM16FldValue(hdData, "FLAG"))
                            strRecID = Trim(Henrei.GetM16FldValue(hdData, "RC_HNDL"))
                        End If

                        ' Every qualifying row is flagged, not only the one chosen.
                        Dummy = hdtbl.setfields("FLAG 1")
                        Dummy = hdtbl.StoreToDB(1)
                    End If
                    Dummy = hdtbl.MoveNext()
                Next
                selcnt = hdtbl.Select(2)
            Loop

            LogH("createHenreiRecordSet 7")
            If (i_same_year_month = True) Then
                ' The receipt key extends sird with four handle digits, the flag and HRMONTH. In
                ' the fallback case Right("00000000", 4) makes the handle part "0000".
                E_COLDATA = "0x" + Henrei.HexIndex(CLng(strSiMonth), 4) + Henrei.HexIndex(CLng(strPidnum), 6) + Right("00000000", 4) + Henrei.HexIndex(flag, 2) + Henrei.HexIndex(Val(strTmp), 6)
            Else
                ' Right("0000" & "0x1234", 4) yields "1234", and an empty strRecID yields "0000".
                E_COLDATA = "0x" + Henrei.HexIndex(CLng(strSiMonth), 4) + Henrei.HexIndex(CLng(strPidnum), 6) + Right("0000" & strRecID, 4) + Henrei.HexIndex(flag, 2) + Henrei.HexIndex(Val(strTmp), 6)
            End If
            'レセプト情報テーブルから該当受診者のデータを選択する。
            Dummy = mstbl.ResetSelectCondition
            Dummy = mstbl.SetKeyValueAndKeyLength(E_COLDATA, (Len(E_COLDATA) - 2) / 2)
            selcnt = mstbl.Select(1)
            If selcnt <> 0 Then

                LogH("createHenreiRecordSet 8")
                Do While selcnt
                    mstbl.Movetop()
                    For recIdx = 1 To selcnt
                        mstData = mstbl.getfields

                        converted_rchndl = Henrei.GetM16FldValue_NoTrim(mstData, "REC")
                        ' Rows with an empty REC value, or whose field data starts with "*", are
                        ' passed over without being flagged.
                        If converted_rchndl = "" Or mstData.StartsWith("*") Then
                            Dummy = mstbl.MoveNext()
                        Else
                            strRecID = Henrei.GetM16FldValue(mstData, "LNUM")

                            ' IDs are matched by linear search on their string form. A found row
                            ' has its text overwritten; otherwise a new row is appended.
                            If rsRec.RecordCount > 0 Then rsRec.MoveFirst()

                            While Not rsRec.EOF
                                If rsRec.Fields("id").Value.ToString = strRecID Then
                                    Exit While
                                End If
                                rsRec.MoveNext()
                            End While

                            If rsRec.EOF Then
                                rsRec.AddNew()
                            End If
                            rsRec.Fields("rec").Value = converted_rchndl
                            rsRec.Fields("id").Value = strRecID
                            Dummy = mstbl.setfields("FLAG 1")
                            Dummy = mstbl.StoreToDB(1)
                            Dummy = mstbl.MoveNext()
                            ' cnt counts the rows copied into rsRec.
                            cnt = cnt + 1
                        End If
                    Next

                    selcnt = mstbl.Select(2)
                Loop

                LogH("createHenreiRecordSet 9")
                Dim num As Integer = 1
                Dim firstFlag As Boolean = True

                ' Merge pass: rows are sorted by ID. A row whose field 1 equals the running
                ' counter num starts a new entry and advances num. Any other row is appended to
                ' the previous row and deleted. Example: fields "1", "", "2" leave two rows, the
                ' first with the empty-field row's text appended.
                If rsRec.RecordCount > 0 Then
                    rsRec.Sort = "ID ASC"
                    rsRec.MoveFirst()
                    LogH("createHenreiRecordSet 91 recordcount" + rsRec.RecordCount.ToString())
                    While Not rsRec.EOF
                        LogH("createHenreiRecordSet 91.1")

                        Dim record As String = CType(rsRec.Fields("rec").Value, String)

                        If record = "" Then
                            rsRec.MoveNext()
                            Continue While
                        End If

                        strTmp = Henrei.GetCSValue(record, 1)
                        ' Only the first non-empty record can reset the counter. A starting value
                        ' other than "1" becomes num, so that record counts as a match; a value
                        ' that TryParse rejects sets num to 0.
                        If firstFlag AndAlso (strTmp <> "" And Not strTmp = "1") Then
                            Integer.TryParse(strTmp, num)
                        End If
                        firstFlag = False

                        If strTmp = "" Or strTmp <> num.ToString() Then

                            LogH("createHenreiRecordSet 92")
                            rsRec.MovePrevious()
                            LogH("createHenreiRecordSet 93")
                            Dim str As String = CType(rsRec.Fields("rec").Value, String)
                            LogH("createHenreiRecordSet 93.5")
                            rsRec.Fields("rec").Value = str + record
                            LogH("createHenreiRecordSet 94")
                            rsRec.MoveNext()
                            LogH("createHenreiRecordSet 95")
                            ' After Delete, the MoveNext at the end of the loop steps past the
                            ' deleted row.
                            rsRec.Delete()
                            LogH("createHenreiRecordSet 96")
                        Else
                            num += 1
                        End If

                        LogH("createHenreiRecordSet 97")
                        rsRec.MoveNext()
                        LogH("createHenreiRecordSet 98")
                    End While
                End If

            End If
        End If

createHenreiRecordSet_END:
        LogH("createHenreiRecordSet 10")

createHenreiRecordSet_EXIT:

        LogH("createHenreiRecordSet 11")
        ' The result is always 0; the real outputs are rsRec and kbango.
        Return 0

    End Function


    ''' <summary>
    ''' Returns True when the table tablename has a column named exactly fieldname. The mdb is
    ''' opened on each call and released at End Using.
    ''' </summary>
    Public Function FindFieldInTable(ByVal fieldname As String, ByVal tablename As String) As Boolean
        Dim boResult As Boolean = False

        Using oracon As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")

            Dim dtResult As DataTable
            dtResult = oracon.OpenDataTable(tablename)

            For Each dc As DataColumn In dtResult.Columns
                If dc.ColumnName = fieldname Then
                    boResult = True
                    Exit For
                End If
            Next

        End Using

        Return boResult

    End Function

    ''' <summary>
    ''' 廃止傷病名かどうか判定する
    ''' </summary>
    ''' <param name="strSY">傷病コード</param>
    ''' <param name="SIMONTH">対象月</param>
    Public Function HaisiByoumei(ByVal strSY As String, ByVal strKanjaName As String, ByVal strByoumei As String, ByVal SIMONTH As String) As String
        ' A missing or unloaded master stops the program with an exception instead of returning a
        ' result.
        If bymaste_obj Is Nothing OrElse bymaste_obj.GetTablename = "" Then
            Throw New Exception("全件マスタの読み込みに失敗しました。プログラムを終了します。")
        End If

        Dim by_rtn As Integer

        Dim strWk As String
        ' Characters 4 to 10 of strSY are the disease code, trimmed and right-padded with spaces
        ' to exactly seven characters.
        strWk = Mid(strSY, 4, 7)
        strWk = Trim(strWk) + Space(7 - Len(Trim(strWk)))
        ' Each of the seven characters contributes its character code in hex, so "1" becomes "31".
        ' That forms a seven-byte key.
        by_rtn = bymaste_obj.SetKeyValueAndKeyLength("0x" + Hex(Asc(Mid(strWk, 1))) + Hex(Asc(Mid(strWk, 2))) + Hex(Asc(Mid(strWk, 3))) + Hex(Asc(Mid(strWk, 4))) + Hex(Asc(Mid(strWk, 5))) + Hex(Asc(Mid(strWk, 6))) + Hex(Asc(Mid(strWk, 7))), 7)

        Dim DbCnt As Integer = bymaste_obj.Select(1)

        Dim tmpByoumei As String = strSY

        ' Appending "00" and "01" gives bounds that are compared with the yyyymmdd integers built
        ' from fromKIGEN below.
        Dim simonth_8 As String = ch_ErrorCheckUtil.GetSeirekiStr(SIMONTH) & "00"                          '取込対象年月の1日
        Dim simonth_9 As String = ch_ErrorCheckUtil.GetSeirekiStr(SIMONTH) & "01"

        Dim Changed_haisiby As Integer = 0
        Dim dtby_haisi08 As Integer
        If DbCnt > 0 Then
            by_rtn = bymaste_obj.Movetop()
            For Wicnt As Integer = 1 To DbCnt
                Dim geta As String = bymaste_obj.getfields
                ' BY_KIGEN packs two dates into one value, the low 16 bits and the high 16 bits.
                ' For example, 196612 (&H30004) gives byKigen08 4 and byKigen09 3. A value of 0
                ' means the code is returned unchanged.
                Dim currKigen As Integer = Val(kenshin2.GetFieldData(geta, "BY_KIGEN"))
                Dim byKigen08 As Integer = currKigen And 65535
                Dim byKigen08_y, byKigen08_m, byKigen08_d As Integer
                If currKigen = 0 Then
                    Return tmpByoumei
                End If

                fromKIGEN(byKigen08, byKigen08_y, byKigen08_m, byKigen08_d)
                dtby_haisi08 = byKigen08_y * 10000 + byKigen08_m * 100 + byKigen08_d
                Dim byKigen09 As Integer = (currKigen And &HFFFF0000) >> 16
                Dim byKigen09_y, byKigen09_m, byKigen09_d As Integer
                fromKIGEN(byKigen09, byKigen09_y, byKigen09_m, byKigen09_d)
                Dim dtby_haisi09 As Integer = byKigen09_y * 10000 + byKigen09_m * 100 + byKigen09_d

                ' An abolition date before the target month records the date and keeps scanning. A
                ' row still valid in the target month, whose second date is absent or not after
                ' simonth_9, ends the check with the code unchanged.
                If (byKigen08 > 0 And dtby_haisi08 < simonth_8) Then
                    Changed_haisiby = dtby_haisi08
                ElseIf (byKigen08 = 0 Or dtby_haisi08 >= simonth_8) Then
                    If (byKigen09 = 0 Or dtby_haisi09 <= simonth_9) Then
                        Return tmpByoumei
                    End If
                End If
                by_rtn = bymaste_obj.MoveNext()
            Next
        End If


        ' Setting 1 only logs an error and keeps the code. Setting 2 returns the replacement. Any
        ' other value, or no abolished row, returns strSY.
        If Changed_haisiby > 0 Then
            If OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") = 1 Then
                AlertHaisiByoumei(strSY, strKanjaName, strByoumei, dtby_haisi08)
            ElseIf OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") = 2 Then
                tmpByoumei = ReplaceHaisiByoumei(strSY, strKanjaName, strByoumei, dtby_haisi08)
            End If
        End If

        Return tmpByoumei

    End Function


    Private Function HaisiByoumeiFromHB(ByVal strSY As String, ByVal strKanjaName As String, ByVal strByoumei As String, ByVal SIMONTH As String) As String

        ' CInt drops leading zeros, so "0012345" is matched as "12345" against フィールド3; a
        ' non-numeric code raises an exception.
        Dim wk_code As Integer = CInt(Mid(strSY, 4, 7))

        '対象月より前に廃止された傷病名を取得
        Dim strCode As String = CStr(wk_code)
        Dim strDate As String = ch_ErrorCheckUtil.GetSeirekiStr(SIMONTH) & "00"
        ' OLE DB binds "?" placeholders by position, so the parameters must be added in the order
        ' フィールド3, フィールド24.
        Dim sSQL As String = "SELECT * FROM Hb WHERE フィールド3 = ? AND フィールド24 < ?;"

        Using conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")

            Dim DbCmd As OleDb.OleDbCommand
            Dim Changed_haisiby As String
            Dim DbRedr As OleDb.OleDbDataReader

            conn.Open()
            DbCmd = conn.CreateCommand
            DbCmd.CommandText = sSQL
            DbCmd.Parameters.AddWithValue("@p1", strCode)
            DbCmd.Parameters.AddWithValue("@p2", strDate)
            DbRedr = DbCmd.ExecuteReader

            Changed_haisiby = strSY

            If DbRedr.HasRows Then

                ' Each abolished row is handled separately. With setting 2 the replacement from
                ' the last row read is returned.
                While DbRedr.Read

                    If OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") = 1 Then
                        AlertHaisiByoumei(strSY, strKanjaName, strByoumei, DbRedr("フィールド24"))
                    ElseIf OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") = 2 Then
                        Changed_haisiby = ReplaceHaisiByoumei(strSY, strKanjaName, strByoumei, DbRedr("フィールド24"))
                    End If

                End While

            End If

            DbRedr.Close()
            DbCmd.Dispose()

            Return Changed_haisiby

        End Using

    End Function

    ''' <summary>
    ''' Writes one error-log entry naming the patient, disease name, code and abolition date.
    ''' strHaisiDate is split as yyyymmdd text into year, month and day.
    ''' </summary>
    Private Sub AlertHaisiByoumei(ByVal strSY As String, ByVal strKanjaName As String, ByVal strByoumei As String, ByVal strHaisiDate As String)

        Dim sMessage As String
        Dim sErrKbn As String
        sMessage = "患者「" & strKanjaName & "」（患者番号：" & WriteHeaderAndEndRecord.numstr & "）の傷病名「" & strByoumei & "」（傷病名コード：" & Mid(strSY, 4, 7) & "）は、" & Mid(strHaisiDate, 1, 4) & "年" & Mid(strHaisiDate, 5, 2) & "月" & Mid(strHaisiDate, 7, 2) & "日をもって廃止されています。"
        sErrKbn = "傷病名を修正の上、再度書き込みしてください。"

        MakeErrorLog.MakeErrorLogTbl(sMessage, sErrKbn, 16)

    End Sub

End Module
