' Writes receipt CSV lines for each row of a DataView by pulling that row's detail lines from
' ImportFromDB_WOMDB.dtKhms; when UseHenrei is set it also appends returned-receipt records read
' through pantb handles on hrhd and hrms. WriteMS_WOMDB drives everything: it opens the handle
' pairs, loops over patients, builds each line from the data0 to Data3 columns according to the
' JOB code, rewrites IY and SY lines, and passes each finished line to WriteToCsv.
' createHenreiRecordSet_WOMDB fills a DataTable of stored records and sets a kbango value, which
' WriteMS_WOMDB stamps into RE lines before writing those records after the patient's own lines.
' ConvertExceptionalUnit_WOMDB divides the quantity of listed drug codes by a rate from
' dtExceptionalUnit, a table it builds on first use. KanjaName is set by NUM rows and used by SY
' rewriting on later rows, so row order matters.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module WriteDetailRecord_WOMDB

    ''' <summary>
    ''' Built on the first IY line that carries a code and kept for the rest of the run; each row
    ''' gives a code, an 8-digit FROM/TO date range and the rate the quantity is divided by.
    ''' </summary>
    Public dtExceptionalUnit As System.Data.DataTable


    ''' <summary>
    ''' Returns the number of NUM rows written, because NumOfRecords starts at 1 and grows by one
    ''' per NUM row. An empty dv returns 0.
    ''' </summary>
    Public Function WriteMS_WOMDB(ByVal dv As DataView, ByVal MsDBName As String)
        ' Declared As Object, so the pantb handles are called late-bound under Option Strict Off;
        ' ppco/ppcmso and ppc/ppcms are two separate handle pairs on the same hrhd and hrms files.
        Dim ppco, ppcmso, ppc, ppcms As Object
        Dim KanjaNum, strSiMonth, strHihenrei, KanjaName As String
        Dim kbango As String
        Dim SrcRecordSet As DataTable

        Dim line, kyflag As String
        ' Six slots are allocated, but only 0 to 3 are filled, one per data column of a dtKhms
        ' row.
        Dim ch_info_org() As String ' ＣＣ、データ１、データ２、データ３
        Dim NumOfSON As Integer
        Dim NumOfRecords, i, j, ii, index As Integer
        Dim sbRowView As DataRowView

        ReDim ch_info_org(5)
        ' Starts at 1, so NUM rows embed a 1-based sequence number.
        NumOfRecords = 1

        Dim flagHD, flagMS As Boolean
        Dim idxSelectR As Integer

        flagHD = False
        flagMS = False

        ' A pair is usable only when both opendb calls return 0. If the hrms open fails, that
        ' pair's hrhd handle is closed again and its flag stays False. The pair is then neither
        ' searched by createHenreiRecordSet_WOMDB nor closed at the end.
        If UseHenrei Then
            ppco = PantbWrapper.CreatePantb()
            idxSelectR = ppco.opendb("hrhd.dbf", "hrhd.ndx")
            If idxSelectR = 0 Then
                idxSelectR = ppco.attachindex("hrhd.ndx")
                ppcmso = PantbWrapper.CreatePantb()
                idxSelectR = ppcmso.opendb("hrms.dbf", "hrms.ndx")
                If idxSelectR = 0 Then
                    idxSelectR = ppcmso.attachindex("hrms.ndx")
                    flagMS = True
                Else
                    idxSelectR = ppco.closedb()
                End If
            End If


            '返戻用DB
            ppc = PantbWrapper.CreatePantb
            ' Second, independent pair on the same files; its success is tracked by flagHD rather
            ' than flagMS.
            idxSelectR = ppc.opendb("hrhd.dbf", "hrhd.ndx")
            If idxSelectR = 0 Then
                idxSelectR = ppc.attachindex("hrhd.ndx")
                ppcms = PantbWrapper.CreatePantb
                idxSelectR = ppcms.opendb("hrms.dbf", "hrms.ndx")
                If idxSelectR = 0 Then
                    idxSelectR = ppcms.attachindex("hrms.ndx")
                    flagHD = True
                Else
                    idxSelectR = ppc.closedb()
                End If
            End If
        End If

        Call openByMaste()

        ' An empty view writes nothing and reaches LABEL_EXIT_SUB with NumOfRecords still 1, so
        ' the result is 0.
        If dv.Count = 0 Then    '電算につけることができなかったデータ
            GoTo LABEL_EXIT_SUB
        Else
            ImportFromDB_WOMDB.dtKhms.DefaultView.Sort = "SEMONTH, SIMONTH, KIKAN, KANJA, PAPERID, HOHDL, ROHDL, KO1HDL, KO2HDL, NUM"
            For index = 0 To dv.Count - 1
                sbRowView = dv.Item(index)

                Dim ch_searchstr_new As String
                Dim sbrows() As DataRow
                ' Matches dtKhms rows on the nine key columns of the current view row. Sorting the
                ' result by NUM fixes the order in which lines are assembled and written.
                ch_searchstr_new = "SEMONTH = '" & sbRowView("semonth") & "' AND SIMONTH = '" & sbRowView("SIMONTH") & "' AND KIKAN = '" & sbRowView("kikan") & "' AND KANJA = '" & sbRowView("kanja") & "' AND PAPERID = '" & sbRowView("paperid") & "' AND HOHDL = '" & sbRowView("hohdl") & "' AND ROHDL = '" & sbRowView("ROHDL") & "' AND KO1HDL = '" & sbRowView("ko1hdl") & "' AND KO2HDL = '" & sbRowView("ko2hdl") & "'"
                '2020/07/02 並べ替え
                sbrows = ImportFromDB_WOMDB.dtKhms.Select(ch_searchstr_new, "NUM")

                Dim include_YOMI As Integer
                include_YOMI = 0
                ' YOMI is optional in the view, so the reading is only taken, with quote
                ' characters trimmed, when the column exists; the same flag decides whether the
                ' prompt below shows it.
                If sbRowView.Row.Table.Columns.Contains("YOMI") Then
                    include_YOMI = 1
                End If

                If include_YOMI Then
                    furigana = ImportFromDB.TrimChar(VB.Trim(sbRowView.Item("yomi")), "'")
                End If


                ' No detail rows means this patient cannot be output. Unless bNoMsg suppresses the
                ' prompt, answering No stops the whole run, while Yes or a suppressed prompt skips
                ' only this patient.
                If sbrows.Length = 0 Then

                    If Not ImportFromDB.bNoMsg Then
                        If MsgBox(If(include_YOMI <> 0, VB.Trim(sbRowView.Item("yomi")), "") & "(患者番号=" & sbRowView.Item("kanja") & ")の電算データが " & MsDBName & " に存在しないためこの患者の電算レセプトを出力できません。" & vbCrLf & "YCのサポートスタッフまで連絡してください。" & vbCrLf & "お急ぎの場合には月末計算プログラムで、この患者の診療月 = " & GetNenTsukiStr(sbRowView.Item("SIMONTH")) & " 用紙番号=" & sbRowView.Item("paperid") & "のデータを再度計算していただくことでこの問題を回避できる可能性があります。" & "この患者をスキップして残りの処理を続けますか？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            GoTo LABEL_CLOSE_DB
                        End If
                    End If
                Else
                    Dim dr As DataRow
                    ' Patient number, treatment month and handle are read once from the first
                    ' detail row and reused for every RE line of this patient. strHihenrei joins
                    ' HexIndex of hohdl and of paperid, each called with width 2.
                    dr = sbrows(0)
                    If UseHenrei Then
                        KanjaNum = dr.Item("kanja")
                        strSiMonth = dr.Item("SIMONTH")
                        strHihenrei = HexIndex(Val(dr.Item("hohdl")), 2) & HexIndex(Val(dr.Item("paperid")), 2)
                    End If

                    '返戻対象レセプトをレセプト赤のレコードセットに追加する
                    '=================================================================================================
                    '========================== 返戻処理 赤レコードを追加する ==============================================
                    kbango = ""

                    ' Each call creates a new table in SrcRecordSet, so when both pairs are open
                    ' the table from the ppc/ppcms call replaces the one from ppco/ppcmso.
                    If (flagMS And UseHenrei) <> 0 Then
                        createHenreiRecordSet_WOMDB(ppco, ppcmso, strSiMonth, KanjaNum, strHihenrei, SrcRecordSet, kbango)
                    End If
                    If (flagHD And UseHenrei) <> 0 Then
                        createHenreiRecordSet_WOMDB(ppc, ppcms, strSiMonth, KanjaNum, strHihenrei, SrcRecordSet, kbango)
                    End If

                    line = ""

                    ' Lines are built across rows: AND rows only append to line, and the next WRT
                    ' or NUM row adds its own parts, writes the joined text and clears line.
                    For ii = 0 To sbrows.Length - 1

                        dr = sbrows(ii)

                        ' NON rows add nothing and leave any pending AND text in line untouched.
                        If dr.Item("JOB") = "NON" Then
                            GoTo Continue_For_WOMDB
                        End If


                        ch_info_org(0) = Trim(dr.Item("data0"))
                        ch_info_org(1) = Trim(dr.Item("Data1"))
                        ch_info_org(2) = Trim(dr.Item("Data2"))
                        ch_info_org(3) = Trim(dr.Item("Data3"))

                        Select Case dr.Item("JOB")
                            Case "WRT"
                                ' A CO row is dropped when data1 is longer than 3 characters and
                                ' starts with quote, CR, LF, quote (codes 39, 13, 10, 39). It is
                                ' also dropped when data1 is shorter than 3 characters and data0
                                ' contains 810000001. A dropped row leaves line as it was, so an
                                ' AND prefix carries over to the next written row.
                                If Left(ch_info_org(0), 2) = "CO" Then
                                    kyflag = ch_info_org(1)
                                    If Len(kyflag) > 3 Then
                                        If Asc(Mid(kyflag, 1, 1)) = 39 And Asc(Mid(kyflag, 2, 1)) = 13 And Asc(Mid(kyflag, 3, 1)) = 10 And Asc(Mid(kyflag, 4, 1)) = 39 Then
                                            GoTo Continue_For_WOMDB
                                        End If
                                    Else
                                        If InStr(ch_info_org(0), "810000001") <> 0 And Len(kyflag) < 3 Then
                                            GoTo Continue_For_WOMDB
                                        End If
                                    End If
                                End If

                                line = line + ch_info_org(0) + ch_info_org(1) + ch_info_org(2) + ch_info_org(3)
                                ' For RE lines, SetCSValue is called with position 20 for
                                ' strHihenrei and position 18 for kbango, the latter only when a
                                ' value was found.
                                If dr.Item("record") = "RE" And UseHenrei Then
                                    line = SetCSValue(line, strHihenrei, 20)

                                    If kbango <> "" Then
                                        line = SetCSValue(line, kbango, 18)
                                    End If

                                End If

                                ' rcdstr and numstr are declared outside this function and end up
                                ' holding the record type and patient number of the last written
                                ' row.
                                rcdstr = dr.Item("record")
                                numstr = dr.Item("kanja")

                                ' Checked on the assembled line, so an IY line built onto an AND
                                ' prefix is converted as a whole.
                                If Left(line, 2) = "IY" Then
                                    line = ConvertExceptionalUnit_WOMDB(line, sbRowView.Item("SIMONTH"))
                                End If

                                ' KanjaName is set only by NUM rows, so it holds the name from the
                                ' most recent NUM row of the run and is Nothing before the first
                                ' one. When fBY_KIGEN is False the line goes through
                                ' HaisiByoumeiFromHB_WOMDB, which returns it unchanged.
                                If Left(line, 2) = "SY" AndAlso ReadSetting("ReplaceHaisiByoumei") > 0 Then
                                    If fBY_KIGEN Then
                                        line = HaisiByoumei(line, KanjaName, Trim(dr.Item("EXTRA")), dr.Item("SIMONTH"))
                                    Else
                                        line = HaisiByoumeiFromHB_WOMDB(line, KanjaName, Trim(dr.Item("EXTRA")), dr.Item("SIMONTH"))
                                    End If
                                End If

                                If Left(line, 2) = "HO" Or Left(line, 2) = "KO" Then
                                    '現在はマスターのレコードを追加する処理を止めている
                                End If


                                ' Only IOException is caught. It stops the run after the message,
                                ' skipping later patients and this patient's returned-receipt
                                ' records.
                                Try
                                    Call WriteToCsv(line)
                                Catch ex As System.IO.IOException
                                    MessageBox.Show(ex.Message & "処理を中断します")
                                    GoTo LABEL_CLOSE_DB
                                End Try

                                line = ""
                            Case "NUM"
                                ' NUM rows insert the running counter right after data0; for
                                ' example, the third NUM row puts 3 there.
                                line = line & ch_info_org(0) & NumOfRecords & ch_info_org(1) & ch_info_org(2) & ch_info_org(3)
                                rcdstr = dr.Item("record")
                                numstr = dr.Item("kanja")


                                If dr.Item("record") = "RE" And UseHenrei Then
                                    line = SetCSValue(line, strHihenrei, 20)

                                    If kbango <> "" Then
                                        line = SetCSValue(line, kbango, 18)
                                    End If
                                End If

                                Try
                                    Call WriteToCsv(line)
                                Catch ex As System.IO.IOException
                                    MessageBox.Show(ex.Message & "処理を中断します")
                                    GoTo LABEL_CLOSE_DB
                                End Try

                                ' Takes the text between the 4th and 5th commas as the patient
                                ' name. For "A,B,C,D,NAME,F", CommaInstr gives 8 and 13, and
                                ' Mid(line, 9, 4) is "NAME".
                                i = CommaInstr(4, line)
                                j = CommaInstr(5, line)
                                KanjaName = Mid(line, i + 1, j - (i + 1))
                                ' The status label refreshes every 10 NUM rows, and DoEvents lets
                                ' the form repaint during the long loop.
                                If NumOfRecords Mod 10 = 0 Then
                                    ImportFromDB.label_status_extImp.Text = "CSVファイルに出力中…　" & NumOfRecords & "件"
                                    Application.DoEvents()
                                End If
                                line = ""

                                NumOfRecords = NumOfRecords + 1
                            Case "AND"

                                line = line + ch_info_org(0) + ch_info_org(1) + ch_info_org(2) + ch_info_org(3)


                        End Select
Continue_For_WOMDB:
                    Next
                    ' Returned-receipt records are written after all of the patient's own lines.
                    ' The table is then dropped, so the next patient starts without it.
                    If UseHenrei And (flagHD Or flagMS) And Not SrcRecordSet Is Nothing Then
                        If SrcRecordSet.Rows.Count <> 0 Then
                            Dim srcRecsSorted As DataView
                            Dim null_myRowIDX As Integer

                            ' ID is an Int32 column holding LNUM, so records sort numerically,
                            ' e.g. 10 after 9.
                            srcRecsSorted = New DataView(SrcRecordSet, "", "ID", DataViewRowState.CurrentRows)

                            For null_myRowIDX = 0 To srcRecsSorted.Count - 1
                                Try
                                    Call WriteToCsv(srcRecsSorted.Item(null_myRowIDX).Item("rec").ToString)
                                Catch ex As System.IO.IOException
                                    MessageBox.Show(ex.Message & "処理を中断します")
                                    GoTo LABEL_CLOSE_DB
                                End Try
                            Next
                        End If
                        SrcRecordSet = Nothing
                    End If


                End If
            Next
            If NumOfSON <> NumOfRecords - 1 Then
            End If
        End If

LABEL_EXIT_SUB:
        ' Reached by falling through after the loop or directly from an empty view. The stop paths
        ' jump to LABEL_CLOSE_DB and pass over this assignment.
        WriteMS_WOMDB = NumOfRecords - 1

LABEL_CLOSE_DB:
        ' Only pairs whose two opens both succeeded are closed here.
        If flagMS Then
            Call ppco.closedb()
            ppco = Nothing
            Call ppcmso.closedb()
            ppcmso = Nothing
        End If

        If flagHD Then
            Call ppc.closedb()
            ppc = Nothing
            Call ppcms.closedb()
            ppcms = Nothing
        End If
    End Function

    ''' <summary>
    ''' Finds one patient's stored returned-receipt header records for a month in hdtbl and picks
    ''' the one with the largest HRMONTH. It then copies the detail records filed under that header
    ''' from mstbl into rsRec, marking each visited record with FLAG 1. rsRec is recreated on each
    ''' call and stays empty when nothing matches, and kbango changes only when a header is chosen.
    ''' The result is 0 whenever the function finishes.
    ''' </summary>
    Private Function createHenreiRecordSet_WOMDB(ByRef hdtbl As Object, ByRef mstbl As Object, ByVal strSiMonth As String, ByVal strPidnum As String, ByVal strRCHndl_org As String, ByRef rsRec As DataTable, ByRef kbango As String) As Integer
        Dim i As Integer
        Dim kakuteiFind, flagi As Boolean
        Dim kakusu, maxRCHndl As String
        Dim strKey As String
        Dim idxSelectR, cnt, itmp, rcehndl_flag As Integer
        Dim rcval As String
        Dim drRec As DataRow
        Dim work, laterrcehndl_str As String

        cnt = 0
        kakuteiFind = False
        rsRec = New DataTable
        rsRec.Columns.Add("Rec", Type.GetType("System.String"))
        rsRec.Columns.Add("ID", Type.GetType("System.Int32"))

        On Error GoTo Exit_and_NoError
        On Error GoTo 0

        If UseHenrei Then

            ' The search key is the treatment month and patient number as hex text after "0x". The
            ' length passed is half the characters after the prefix, so 10 characters give 5.
            strKey = "0x" & HexIndex(CLng(strSiMonth), 4) & HexIndex(CLng(strPidnum), 6)
            cnt = hdtbl.ResetSelectCondition
            cnt = hdtbl.SetKeyValueAndKeyLength(strKey, (Len(strKey) - 2) / 2)
            kakusu = ""

            '一致する患者をレセプト赤から抽出する
            idxSelectR = hdtbl.Select(1)

            ' Select(1) returns the match count. The first pass looks for a header whose RC_HNDL
            ' ends in the same two characters as the caller's handle; a hit clears kakuteiFind, so
            ' headers are then chosen by handle, while no hit keeps it True.
            If idxSelectR <> 0 Then
                kakuteiFind = True
                Call hdtbl.Movetop
                For i = 1 To idxSelectR
                    work = hdtbl.getfields
                    laterrcehndl_str = GetM16FldValue(work, "RC_HNDL")
                    '最新の返戻レセが確定しているレセプトかどうか
                    If Right(strRCHndl_org, 2) = Right(laterrcehndl_str, 2) Then
                        kakuteiFind = False
                        Exit For
                    End If

                    Call hdtbl.MoveNext        '次のレコード
                Next

                '最新の返戻レセプトの中で確定してていないレセプトをkakusuに保持する
                If kakuteiFind Then
                    ' With no handle match, only headers whose RC_HNDL is blank or "0x0000"
                    ' qualify; if there are none, the function leaves with rsRec empty.
                    Call hdtbl.Movetop

                    flagi = False
                    For i = 1 To idxSelectR
                        work = hdtbl.getfields
                        laterrcehndl_str = GetM16FldValue(work, "RC_HNDL")

                        If Trim(laterrcehndl_str) = "" Or Trim(laterrcehndl_str) = "0x0000" Then   '旧レセプトの取得に失敗したとき
                            kakuteiFind = True
                            flagi = True
                        End If

                        Call hdtbl.MoveNext                        '次のレコード
                    Next

                    If flagi = False Then
                        GoTo Exit_and_NoError
                    End If
                End If

                '一致する患者から一番大きいRcHndlは何かをchRCHndlに保持する
                Do While idxSelectR <> 0
                    ' Walks every batch of matches, with Select(2) giving the next batch until it
                    ' returns 0, and keeps the qualifying header with the largest HRMONTH. kakusu
                    ' starts empty, so Val gives 0 and the first qualifying header is always
                    ' taken; because of the <= test, a later header with an equal month wins.
                    Call hdtbl.Movetop
                    For i = 1 To idxSelectR
                        work = hdtbl.getfields
                        laterrcehndl_str = GetM16FldValue(work, "RC_HNDL")

                        If (kakuteiFind = False And Right(strRCHndl_org, 2) = Right(laterrcehndl_str, 2)) Or _
                        (kakuteiFind = True And (Trim(laterrcehndl_str) = "" Or Trim(laterrcehndl_str) = "0x0000")) Then   '最新の返戻レセが確定しているレセプトかどうか

                            laterrcehndl_str = GetM16FldValue(work, "HRMONTH")          '再収しているレセを対象にする
                            If Val(kakusu) <= Val(laterrcehndl_str) Then
                                kakusu = laterrcehndl_str
                                kbango = GetM16FldValue(work, "SNUM")
                                rcehndl_flag = Val(GetM16FldValue(work, "FLAG"))
                                maxRCHndl = Trim(GetM16FldValue(work, "RC_HNDL"))
                            End If

                            ' Every qualifying header is marked FLAG 1 and stored, not only the
                            ' chosen one.
                            itmp = hdtbl.setfields("FLAG 1")
                            itmp = hdtbl.StoreToDB(1)
                        End If
                        itmp = hdtbl.MoveNext        '次のレコード
                    Next

                    idxSelectR = hdtbl.Select(2)     '再度1人の患者を検索する
                Loop

                '一番大きいrcehndlを持っているレセが返戻(kakusu)されているレセか
                If kakuteiFind Then
                    ' The detail key extends the header key with a 4-character handle part, the
                    ' chosen FLAG as 2 hex digits and HRMONTH as 6. With no handle match the
                    ' handle part is "0000".
                    strKey = "0x" & HexIndex(CLng(strSiMonth), 4) & HexIndex(CLng(strPidnum), 6) & Right("00000000", 4) & HexIndex(rcehndl_flag, 2) & HexIndex(Val(kakusu), 6)
                Else
                    ' The handle is reduced to its last 4 characters after left padding, e.g.
                    ' "0x12AB" gives "12AB" and "AB" gives "00AB".
                    strKey = "0x" & HexIndex(CLng(strSiMonth), 4) & HexIndex(CLng(strPidnum), 6) & Right("0000" & maxRCHndl, 4) & HexIndex(rcehndl_flag, 2) & HexIndex(Val(kakusu), 6)
                End If

                'レセプト請求のDBから最後のレコード番号からのレコードをレセプト赤用に取得する
                cnt = mstbl.ResetSelectCondition
                cnt = mstbl.SetKeyValueAndKeyLength(strKey, (Len(strKey) - 2) / 2)
                idxSelectR = mstbl.Select(1)
                If idxSelectR Then
                    GoTo Get_t_rccehndl
                Else
                    GoTo Exit_and_NoError
                End If
Get_t_rccehndl:
                Call mstbl.Movetop
                ' Each detail record's REC text is kept untrimmed, with LNUM as its sort ID, and
                ' the record is marked FLAG 1 and stored. Select(2) then fetches further batches
                ' until none remain.
                For i = 1 To idxSelectR
                    work = mstbl.getfields
                    rcval = GetM16FldValue_NoTrim(work, "REC")
                    drRec = rsRec.NewRow()
                    drRec.Item("rec") = rcval
                    drRec.Item("id") = GetM16FldValue(work, "LNUM")
                    rsRec.Rows.Add(drRec)

                    itmp = mstbl.setfields("FLAG 1")
                    itmp = mstbl.StoreToDB(1)
                    itmp = mstbl.MoveNext        '次のレコード
                    '通常のレセプト出力レコードを読む
                    cnt = cnt + 1
                Next
                idxSelectR = mstbl.Select(2)
                If idxSelectR Then
                    GoTo Get_t_rccehndl
                End If
            End If

        End If
Exit_and_NoError:
        createHenreiRecordSet_WOMDB = 0
    End Function

    '換算率の例外を処理
    Private Sub MakeExceptionalUnit()
        ' Recreates the table empty; rows are added only by ConvertExceptionalUnit_WOMDB.
        dtExceptionalUnit = New DataTable

        dtExceptionalUnit.Columns.Add(New DataColumn("電算化コード", Type.GetType("System.Int32")))
        dtExceptionalUnit.Columns.Add(New DataColumn("ID3", Type.GetType("System.Int32")))
        dtExceptionalUnit.Columns.Add(New DataColumn("NCODE", Type.GetType("System.Int32")))
        dtExceptionalUnit.Columns.Add(New DataColumn("医薬品名称", Type.GetType("System.String")))
        dtExceptionalUnit.Columns.Add(New DataColumn("FROM", Type.GetType("System.Int32")))
        dtExceptionalUnit.Columns.Add(New DataColumn("TO", Type.GetType("System.Int32")))
        dtExceptionalUnit.Columns.Add(New DataColumn("換算率", Type.GetType("System.Double")))

        dtExceptionalUnit.DefaultView.Sort = "電算化コード,FROM,TO"
    End Sub

    ''' <summary>
    ''' Returns s unchanged unless its drug code, taken from ch_YCsplit position 4, has an exception
    ''' row whose FROM to TO range contains the first day of the treatment month.
    ''' </summary>
    Private Function ConvertExceptionalUnit_WOMDB(ByVal s As String, ByVal SIMONTH As String) As String
        Dim IYdenno As String
        Dim stringSearchCondition As String
        Dim Applied_DATE As String
        Dim Convert_rate As Double
        Dim drsorted() As DataRow

        IYdenno = ch_ErrorCheckUtil.ch_YCsplit(s, 4)

        If Len(IYdenno) = 0 Then
            ConvertExceptionalUnit_WOMDB = s
            Exit Function
        End If

        ' Filled once, on first need, with two fixed codes, both with rate 20000.
        If dtExceptionalUnit Is Nothing Then
            MakeExceptionalUnit()
            dtExceptionalUnit.Rows.Add(610444043, 0, 0, "ガスチーム", 20060401, 99999999, 20000.0)
            dtExceptionalUnit.Rows.Add(610444134, 150, 20060, "プロナーゼＭＳ", 20040401, 99999999, 20000.0)
        End If

        ' Appends "01" to the Western-calendar month from GetSeirekiStr. Both this date and the
        ' code are placed unquoted in the filter and compared as numbers with the 8-digit FROM and
        ' TO, so both must be all digits.
        Applied_DATE = ch_ErrorCheckUtil.GetSeirekiStr(SIMONTH) & "01"
        stringSearchCondition = "電算化コード = " & IYdenno & " AND FROM <= " & Applied_DATE & " AND " & Applied_DATE & " <= TO"
        drsorted = dtExceptionalUnit.Select(stringSearchCondition)

        ' Only the first matching row's rate is used. The value at ch_YCsplit position 5 is
        ' divided by it and written back between the 4th and 5th commas with five decimals, so
        ' 40000 / 20000 gives "2.00000"; both commas are kept.
        If drsorted.Length > 0 Then
            Convert_rate = ch_ErrorCheckUtil.ch_YCsplit(s, 5)
            Convert_rate = Convert_rate / drsorted(0).Item("換算率")
            s = Left(s, CsvWriter.CommaInstr(4, s)) + Format(Convert_rate, "#####.00000") + Right(s, Len(s) - CsvWriter.CommaInstr(5, s) + 1)
        End If

        ConvertExceptionalUnit_WOMDB = s
    End Function

    ''' <summary>
    ''' Returns strSY as given; the other arguments are not used.
    ''' </summary>
    Private Function HaisiByoumeiFromHB_WOMDB(ByVal strSY As String, ByVal strKanjaName As String, ByVal strByoumei As String, ByVal SIMONTH As String) As String
        Dim ret As String

        ret = strSY
        Return ret
    End Function


End Module
