' Writes receipt detail rows to CSV, grouped by each shinryoCode value that MakeShinryoukaArray
' draws from the header table. For each code it may first write one IR/YK record. It then queries
' the detail rows of every header row carrying that code and assembles them into CSV lines
' according to each row's JOB value. Insurance counts and points from the header rows are summed
' into "GO" total records, written per code or once at the end. WriteHeaderAndEndRecord.rcdstr and
' numstr are updated before each CsvWriter.WriteToCsv call. The master and return-data tables
' opened at the start are closed under skipRest.
Option Strict Off
Option Explicit On

Partial Module WriteDetailRecord

    Function WriteSougou(ByVal dt_hdr As DataTable, ByVal MsDBName As String) As Object

        Dim rtn_henrei As Object
        Dim PT_henrei As Object
        Dim hexHenrei As String
        Dim RI As Integer
        Dim kanjaName As String
        Dim goRecord As String
        Dim hokenCount As Integer
        Dim extraStr As String
        Dim commaPos4, commaPos5 As Integer
        Dim wkDateInt As Integer
        Dim wkdata(5) As String
        Dim totals() As String
        Dim srchShinryoCd As String
        Dim karikubun(5) As String
        ' Index 0 keeps the record tag "GO"; indexes 1 to 3 are refilled before each GO record is
        ' built.
        totals = New String(5) {}
        hokenCount = 0
        Dim rowstr As String
        Dim tenTotal As Integer = 0
        totals(0) = "GO"
        ' Starts at 1 and is never reset, so the return value wkDateInt - 1 is the number of
        ' NUM/RE2 rows processed across all codes.
        wkDateInt = 1
        Dim wk_row, wkstr, henreiRow As String
        Dim fUseHenrei As Boolean = False
        Dim rtn As Integer
        Dim shinryoConCol As Collection
        Dim fzennenn, fNewFormat As Boolean
        Dim sicCol As Object
        Dim conn As OleDb.OleDbConnection
        Dim count, j As Integer
        Dim drow As DataRow
        Dim comm As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim ret__ As String
        Dim col2 As DataColumn
        Dim F_YOMI As Integer
        Dim ans As Integer
        Dim msg As String

        '返戻をつけるかどうか
        If UseHenrei Then
            ' fUseHenrei becomes True only when both hrhd and hrms open; if hrms fails, hrhd is
            ' closed again. The attachindex results are not checked. Field stamping further down
            ' tests UseHenrei, not fUseHenrei.
            rtn_henrei = PantbWrapper.CreatePantb()
            rtn = rtn_henrei.opendb("hrhd.dbf", "hrhd.ndx")

            If rtn = 0 Then

                rtn = rtn_henrei.attachindex("hrhd.ndx")

                PT_henrei = PantbWrapper.CreatePantb()
                rtn = PT_henrei.opendb("hrms.dbf", "hrms.ndx")

                If rtn = 0 Then
                    rtn = PT_henrei.attachindex("hrms.ndx")
                    fUseHenrei = True
                Else
                    rtn = rtn_henrei.closedb
                End If
            End If

        End If

        ' Paired with closeByMaste under skipRest, which is reached on normal completion and when
        ' the user declines to skip a patient.
        openByMaste()

        ' Leaving this block by any route, including GoTo skipRest or errExit, disposes r and the
        ' connection taken from it.
        Using r As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")

            ' With no header rows, the function returns 0 and writes no GO record.
            If dt_hdr.Rows.Count <= 0 Then GoTo jump

            shinryoConCol = MakeShinryoukaArray(dt_hdr)

            fzennenn = True
            fNewFormat = False

            For Each sicCol In shinryoConCol

                'dt_hdrによりDBを検索
                For count = 0 To dt_hdr.Rows.Count - 1
                    ' Finds the first header row carrying this code; that row's months, kikan and
                    ' paperid drive the IR/YK lookup and the format checks below.
                    If dt_hdr.Rows(count).Item("shinryoCode") = sicCol Then Exit For
                Next

                ' RI is the sequence number inserted into NUM/RE2 rows. It restarts at 1 per code
                ' while the semonth is below 42205 or while no IR/YK record has been found yet.
                ' Otherwise it keeps counting from the previous code.
                If dt_hdr.Rows(count).Item("semonth") < 42205 Or fzennenn Then RI = 1

                conn = r.GetConnection

                ' Once any IR/YK record has been found, fzennenn stays False, so codes at or above
                ' 42205 skip this lookup afterwards.
                If dt_hdr.Rows(count).Item("semonth") < 42205 Or fzennenn Then
                    rowstr = "SELECT * FROM " & MsDBName & _
                               " WHERE (SEMONTH = " & _
                               dt_hdr.Rows(count).Item("semonth") & _
                              " AND SIMONTH = " & dt_hdr.Rows(count).Item("SIMONTH") & _
                              " AND KIKAN = " & dt_hdr.Rows(count).Item("kikan") & _
                              " AND PAPERID = " & dt_hdr.Rows(count).Item("paperid") & _
                              " AND SHINRYOCODE = " & sicCol & _
                              " AND (RECORD = " & """" & "IR" & """" & " OR RECORD = " & """" & "YK" & """" & ")) " & _
                              "ORDER BY KANJA;"

                    comm = conn.CreateCommand
                    comm.CommandText = rowstr

                    reader = comm.ExecuteReader

                    comm.Dispose()

                    '該当レコードあり
                    ' 返戻データの処理
                    If reader.HasRows Then
                        fzennenn = False
                        '１件目読み込み
                        reader.Read()

                        karikubun(0) = Trim(reader("data0"))
                        karikubun(1) = Trim(reader("Data1"))
                        karikubun(2) = Trim(reader("Data2"))
                        karikubun(3) = Trim(reader("Data3"))
                        henreiRow = karikubun(0) & karikubun(1) & karikubun(2) & karikubun(3)

                        ' Field 5 is padded to two characters: "7" becomes "07". Longer values are
                        ' kept as they are.
                        ret__ = Henrei.GetCSValue(henreiRow, 5)

                        If Len(ret__) = 1 Then
                            ret__ = "0" & ret__
                        End If

                        henreiRow = SetCSValue(henreiRow, ret__, 5)

                        '返戻データの出力
                        WriteHeaderAndEndRecord.rcdstr = reader("record")
                        WriteHeaderAndEndRecord.numstr = reader("kanja")
                        Try
                            CsvWriter.WriteToCsv(henreiRow)
                        Catch ex As System.IO.IOException
                            ' On a write failure, this path jumps to errExit, which skips the
                            ' cleanup under skipRest and leaves the return value unset.
                            System.Windows.Forms.MessageBox.Show(ex.Message & "処理を中断します")
                            GoTo errExit
                        End Try

                    End If
                    reader.Close()

                End If

                ' Once True, fNewFormat stays True for all later codes, which moves GO output to
                ' the single record after the loop.
                If dt_hdr.Rows(count).Item("semonth") >= 42205 Then fNewFormat = True

                For j = 0 To dt_hdr.Rows.Count - 1

                    drow = dt_hdr.Rows(j)

                    srchShinryoCd = drow("shinryoCode")

                    If srchShinryoCd = sicCol Then

                        ' Selects the detail rows for one patient and insurer combination,
                        ' excluding JOB "NON". They are ordered by NUM so that continuation rows
                        ' are concatenated in order.
                        rowstr = "SELECT * FROM " & MsDBName & _
                                           " WHERE (SEMONTH = " & drow("semonth") & _
                              " AND SIMONTH = " & drow("SIMONTH") & _
                             " AND KIKAN = " & drow("kikan") & _
                             " AND KANJA = " & drow("kanja") & _
                             " AND PAPERID = " & drow("paperid") & _
                             " AND SHINRYOCODE = " & sicCol & _
                            " AND HOHDL = " & drow("hohdl") & _
                            " AND ROHDL = " & drow("ROHDL") & _
                            " AND KO1HDL = " & drow("ko1hdl") & _
                            " AND KO2HDL = " & drow("ko2hdl") & _
                      " AND JOB <> " & """" & "NON" & """" & ")" & _
                            "ORDER BY NUM;"

                        comm = conn.CreateCommand
                        comm.CommandText = rowstr
                        reader = comm.ExecuteReader

                        '初期化
                        F_YOMI = 0

                        ' furigana is refreshed only when the header table has a column named
                        ' exactly "YOMI"; otherwise it keeps its earlier value.
                        For Each col2 In dt_hdr.Columns
                            If col2.ColumnName = "YOMI" Then
                                F_YOMI = 1
                            End If
                        Next

                        If F_YOMI Then
                            furigana = ImportFromDB.TrimChar(Trim(drow("yomi")), "'")
                        End If

                        If reader.HasRows Then
                            If UseHenrei Then
                                Dim tmp1, tmp3 As Integer
                                Dim tmp2, tmp4 As Integer

                                tmp1 = Val(drow("hohdl"))
                                tmp2 = 2

                                tmp3 = Val(drow("paperid"))
                                tmp4 = 2

                                ' Value stamped into field 20 of RE rows: the HexIndex results for
                                ' hohdl and paperid, each with width argument 2, joined together.
                                hexHenrei = Henrei.HexIndex(tmp1, tmp2) & Henrei.HexIndex(tmp3, tmp4)
                            End If
                            extraStr = ""
                            wk_row = ""

                            Do While reader.Read()
                                wkdata(0) = Trim(reader("data0"))
                                wkdata(1) = Trim(reader("Data1"))
                                wkdata(2) = Trim(reader("Data2"))
                                wkdata(3) = Trim(reader("Data3"))

                                ' WRT writes the accumulated line and clears it. NUM writes it
                                ' with RI inserted after data0. RE2 builds it the same way but
                                ' neither writes nor clears it, so the next row appends to it. AND
                                ' only appends.
                                Select Case reader("JOB")

                                    Case "WRT"
                                        If Left(wkdata(0), 2) = "CO" Then
                                            wkstr = wkdata(1)
                                            ' Skips a CO row whose Data1 starts with apostrophe,
                                            ' CR, LF, apostrophe and is longer than 3 characters.
                                            ' Any text already accumulated by AND rows is kept for
                                            ' the next row.
                                            If Len(wkstr) > 3 AndAlso (Asc(Mid(wkstr, 1, 1)) = 39 And Asc(Mid(wkstr, 2, 1)) = 13 And Asc(Mid(wkstr, 3, 1)) = 10 And Asc(Mid(wkstr, 4, 1)) = 39) Then
                                                Continue Do
                                            End If
                                            ' A CO row containing "810000001" in data0 is skipped
                                            ' when its Data1 is shorter than 3 characters.
                                            If Not InStr(wkdata(0), "810000001") = 0 And Len(wkstr) < 3 Then
                                                Continue Do
                                            End If
                                        End If

                                        wk_row = wk_row & wkdata(0) & wkdata(1) & wkdata(2) & wkdata(3)

                                        If reader("record") = "RE" And UseHenrei Then
                                            wk_row = SetCSValue(wk_row, hexHenrei, 20)
                                            If extraStr <> "" Then
                                                wk_row = SetCSValue(wk_row, extraStr, 18)
                                            End If
                                        End If

                                        WriteHeaderAndEndRecord.rcdstr = reader("record")
                                        WriteHeaderAndEndRecord.numstr = reader("kanja")

                                        If Left(wk_row, 2) = "IY" Then
                                            ' IY lines are passed through ConvertExceptionalUnit
                                            ' with the header row's SIMONTH.
                                            wk_row = ConvertExceptionalUnit(wk_row, drow("SIMONTH"))
                                        End If

                                        ' SY lines are rewritten only when the ReplaceHaisiByoumei
                                        ' setting is positive. fBY_KIGEN chooses between the two
                                        ' functions, and both receive the kanjaName taken from the
                                        ' latest NUM/RE2 line.
                                        If Left(wk_row, 2) = "SY" AndAlso OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") > 0 Then
                                            If fBY_KIGEN Then
                                                wk_row = HaisiByoumei(wk_row, kanjaName, Trim(reader("EXTRA")), reader("SIMONTH"))
                                            Else
                                                wk_row = HaisiByoumeiFromHB(wk_row, kanjaName, Trim(reader("EXTRA")), reader("SIMONTH"))
                                            End If
                                        End If

                                        Try
                                            CsvWriter.WriteToCsv(wk_row)
                                        Catch ex As System.IO.IOException
                                            System.Windows.Forms.MessageBox.Show(ex.Message & "処理を中断します")
                                            GoTo errExit
                                        End Try

                                        wk_row = ""

                                    Case "NUM", "RE2"
                                        wk_row = wk_row & wkdata(0) & RI & wkdata(1) & wkdata(2) & wkdata(3)

                                        If reader("JOB") <> "RE2" AndAlso (reader("record") = "RE" And UseHenrei) Then
                                            wk_row = SetCSValue(wk_row, hexHenrei, 20)
                                            ' Non-RE2 RE lines additionally get field 19 set to
                                            ' "42004".
                                            wk_row = SetCSValue(wk_row, "42004", 19)
                                            If extraStr <> "" Then
                                                wk_row = SetCSValue(wk_row, extraStr, 18)
                                            End If
                                        End If

                                        WriteHeaderAndEndRecord.rcdstr = reader("record")
                                        WriteHeaderAndEndRecord.numstr = reader("kanja")

                                        If reader("JOB") <> "RE2" Then
                                            Try
                                                CsvWriter.WriteToCsv(wk_row)
                                            Catch ex As System.IO.IOException
                                                System.Windows.Forms.MessageBox.Show(ex.Message & "処理を中断します")
                                                GoTo errExit
                                            End Try
                                        End If

                                        commaPos4 = CsvWriter.CommaInstr(4, wk_row)
                                        commaPos5 = CsvWriter.CommaInstr(5, wk_row)
                                        ' Takes the text between the two positions CommaInstr
                                        ' returns. With commaPos4 = 9 and commaPos5 = 14, Mid
                                        ' returns 4 characters starting at position 10.
                                        kanjaName = Mid(wk_row, commaPos4 + 1, commaPos5 - commaPos4 - 1)

                                        ' The check happens before the increment, so the status
                                        ' label refreshes on the 10th, 20th, 30th NUM/RE2 row.
                                        ' DoEvents lets the form repaint during the export.
                                        If wkDateInt Mod 10 = 0 Then
                                            ImportFromDB.label_status_extImp.Text = "CSVファイルに出力中…　" & RI & "件"
                                            System.Windows.Forms.Application.DoEvents()
                                        End If

                                        If reader("JOB") <> "RE2" Then
                                            wk_row = ""
                                        End If

                                        RI = RI + 1
                                        wkDateInt = wkDateInt + 1

                                    Case "AND"
                                        wk_row = wk_row & wkdata(0) & wkdata(1) & wkdata(2) & wkdata(3)

                                End Select

                            Loop

                            ' Counted only for header rows that returned detail rows. Health or
                            ' elderly insurance together count once, and each public-funding flag
                            ' adds one. For example, hohdl and ko1hdl set gives 2.
                            If drow("hohdl") Or drow("ROHDL") Then
                                hokenCount = hokenCount + 1
                            End If
                            If drow("ko1hdl") Then
                                hokenCount = hokenCount + 1
                            End If
                            If drow("ko2hdl") Then
                                hokenCount = hokenCount + 1
                            End If
                            If drow("KO3HDL") Then
                                hokenCount = hokenCount + 1
                            End If

                            ' Only one point figure is added per header row, in this order: ROTEN,
                            ' HOTEN, then KO3TEN or KO1TEN. A row with only ko2hdl set adds
                            ' nothing.
                            If drow("ROHDL") Then
                                tenTotal = tenTotal + drow("ROTEN")
                            ElseIf drow("hohdl") Then
                                tenTotal = tenTotal + drow("HOTEN")
                            ElseIf drow("ko1hdl") Then
                                If drow("KO3HDL") Then
                                    tenTotal = tenTotal + drow("KO3TEN")
                                Else
                                    tenTotal = tenTotal + drow("KO1TEN")
                                End If
                            End If

                        Else

                            ' When bNoMsg is True, the missing patient is skipped silently.
                            ' Answering No jumps to skipRest, ending the export and leaving the
                            ' return value unset.
                            If ImportFromDB.bNoMsg = False Then
                                msg = Trim(drow("yomi")) & "(患者番号=" & drow("kanja") & ")の電算データが " & MsDBName & _
                                    " に存在しないためこの患者の電算レセプトを出力できません。" & vbCrLf & _
                                    "YCのサポートスタッフまで連絡してください。" & vbCrLf & _
                                    "お急ぎの場合には月末計算プログラムで、この患者の診療月 = " & _
                                    ConvFDtoMultiVolume.GetNenTsukiStr(drow("SIMONTH")) & _
                                    " 用紙番号=" & drow("paperid") & _
                                    "のデータを再度計算していただくことでこの問題を回避できる可能性があります。" & _
                                    "この患者をスキップして残りの処理を続けますか？"
                                ans = MsgBox(msg, MsgBoxStyle.YesNo)
                                If ans = MsgBoxResult.No Then
                                    GoTo skipRest
                                End If
                            End If

                        End If

                        reader.Close()
                        comm.Dispose()
                    End If
                Next

                ' In the format below 42205, each code gets its own record, e.g. "GO,3,1250,99",
                ' and the totals restart at zero.
                If fNewFormat = False Then
                    totals(1) = hokenCount
                    totals(2) = tenTotal
                    totals(3) = 99
                    goRecord = totals(0) & "," & totals(1) & "," & totals(2) & "," & totals(3)
                    WriteHeaderAndEndRecord.rcdstr = "GO"
                    Try
                        CsvWriter.WriteToCsv(goRecord)
                    Catch ex As System.IO.IOException
                        System.Windows.Forms.MessageBox.Show(ex.Message & "処理を中断します")
                        GoTo errExit
                    End Try
                    hokenCount = 0
                    tenTotal = 0
                End If
            Next

            ' Codes handled after fNewFormat became True share this single GO record, written
            ' after all codes are done.
            If fNewFormat Then
                totals(1) = hokenCount
                totals(2) = tenTotal
                totals(3) = 99
                goRecord = totals(0) & "," & totals(1) & "," & totals(2) & "," & totals(3)
                WriteHeaderAndEndRecord.rcdstr = "GO"
                Try
                    CsvWriter.WriteToCsv(goRecord)
                Catch ex As System.IO.IOException
                    System.Windows.Forms.MessageBox.Show(ex.Message & "処理を中断します")
                    GoTo errExit
                End Try
                hokenCount = 0
                tenTotal = 0
            End If

jump:
            ' Reached only on normal completion or when dt_hdr is empty.
            WriteSougou = wkDateInt - 1
        End Using

skipRest:
        closeByMaste()
        ' Both tables are closed only when both opened earlier.
        If fUseHenrei Then
            rtn_henrei.closedb()
            rtn_henrei = Nothing
            PT_henrei.closedb()
            PT_henrei = Nothing
        End If

errExit:
    End Function

    Function WriteMS(ByVal dt As DataTable, ByVal MsDBName As String) As Object
        ' Delegates to the three-argument overload with an empty string as the third argument.
        Return WriteMS(dt, MsDBName, "")
    End Function
End Module
