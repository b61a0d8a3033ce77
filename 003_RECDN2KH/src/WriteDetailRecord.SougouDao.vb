' Exports detail records to CSV for each distinct shinryoCode that MakeShinryoukaArray collects
' from the header recordset. For each code it may first write one IR/YK lead line. It then queries
' the MsDBname table for every header row with that code and writes its WRT and NUM rows, followed
' by a GO line of totals. The running counters hr, pat, hrcode and numOfRecord carry over between
' headers and codes. When UseHenrei is nonzero, two pantb tables are opened at the start, and the
' code under pausekaiji3 closes them along with the masters from openByMaste.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Partial Module WriteDetailRecord

    ''' <summary>
    ''' rs_hdr needs the columns shinryoCode, semonth, SIMONTH, KIKAN, kanja, paperid, hohdl, ROHDL,
    ''' ko1hdl, ko2hdl, KO3HDL, ROTEN, HOTEN, KO1TEN and KO3TEN. MsDBname is pasted into each SQL
    ''' string as the table name. On a normal finish the result is pat - 1. Any path that returns
    ''' early or jumps to pausekaiji3 skips that assignment, so the function returns its default
    ''' value.
    ''' </summary>
    Public Function WriteSougou_DAO(ByVal rs_hdr As DAO.Recordset, ByVal MsDBname As String)
        Dim pantb As Object
        Dim pantb2 As Object
        Dim kana As String

        Dim npat As Integer

        Dim Byoumei As String
        Dim kanjaName As String
        Dim KO1TEN As Integer
        Dim hr As Integer
        Dim hrcode As Integer
        Dim DataCodeInKoui() As String
        Dim NumOfDataInKoui As Integer
        Dim DataInitial() As String
        Dim ByoumeiCodeInKoui As String
        Dim KanaInHBTEN As String
        Dim Koui As String
        Dim OutputLine As String


        Dim rs_rec As DAO.Recordset
        Dim rs_rec2 As DAO.Recordset


        ' Only indexes 0 to 3 of these arrays are filled. They hold the four data columns of one
        ' row.
        ReDim DataInitial(5)
        ReDim DataCodeInKoui(5)

        hrcode = 0

        Dim sql As String
        Dim key As String
        Dim pat As Integer
        Dim numOfRecord As Integer
        Dim NumOfMessage() As String

        ' Index 0 is the fixed first field of the GO totals line. Indexes 1 to 3 are filled just
        ' before each GO line is written.
        ReDim NumOfMessage(5)
        NumOfMessage(0) = "GO"
        ' pat starts at 1 and goes up once per NUM or RE2 row, so pat - 1 is the number of such
        ' rows handled.
        pat = 1
        Dim first As Boolean
        first = False

        Dim MonthInString As String
        Dim ExceptionalUnit As String
        Dim NumOfMessageInString As String
        Dim ByoumeiKigo As Boolean = False

        ' 部分編集用
        Dim tmp_sin_code As String
        Dim tmp_msgtag As String
        Dim tmp_GO As String
        Dim tmp_charBidx As Integer
        Dim tmp_charEidx As Integer

        ' ByoumeiKigo becomes True only when both hrhd and hrms open. It is the only flag that
        ' makes the closing block at the end close them. If hrms fails to open, hrhd is closed
        ' here at once.
        If UseHenrei <> 0 Then

            pantb = PantbWrapper.CreatePantb
            npat = pantb.opendb("hrhd.dbf", "hrhd.ndx")
            If npat = 0 Then
                npat = pantb.attachindex("hrhd.ndx")
                pantb2 = PantbWrapper.CreatePantb
                npat = pantb2.opendb("hrms.dbf", "hrms.ndx")
                If npat = 0 Then
                    npat = pantb2.attachindex("hrms.ndx")
                    ByoumeiKigo = True
                Else
                    npat = pantb.closedb
                End If
            End If

        End If

        ' Paired with closeByMaste at pausekaiji3, which every path that jumps there passes
        ' through.
        openByMaste()

        ' An empty header set skips all output, and the function returns 0 (pat - 1).
        If rs_hdr.RecordCount <> 0 Then

            'MakeShinryoukaArray関数が非効率で重たくなっていたのを改良
            Dim var As Collection = MakeShinryoukaArray(rs_hdr)

            ' firstLoop stays True until a lead IR/YK row is actually found. Until then, every
            ' code runs the lead query and resets hr, whatever its semonth.
            Dim firstLoop As Boolean = True
            ' re becomes True when the first header row has semonth >= 42205. It then suppresses
            ' the GO line for each code, and one combined GO line is written after the loop.
            Dim re As Boolean = False

            Dim temp As Object
            For Each temp In var

                ' Leaves the cursor on the first header row whose shinryoCode equals this code, so
                ' that row's semonth and keys drive the lead query below.
                rs_hdr.MoveFirst()
                While Not rs_hdr.EOF
                    If rs_hdr.Fields("shinryoCode").Value = temp Then
                        Exit While
                    End If
                    rs_hdr.MoveNext()
                End While

                ' For older months, hr restarts at 1 for each code. Otherwise it keeps counting
                ' across codes: if code A had NUM rows numbered 1 to 3, code B's first NUM row
                ' gets 4.
                If rs_hdr.Fields("semonth").Value < 42205 Or firstLoop = True Then
                    hr = 1
                End If


                Dim db As DAO.Database = MakeRecordSet.db_current
                '===============================202301医改対応========
                If rs_hdr.Fields("semonth").Value < 42205 Or firstLoop = True Then
                    ' Unlike the detail query, this one does not filter by KANJA. Only the first
                    ' matching row, in KANJA order, is used.
                    key = "SELECT * FROM " & MsDBname _
                        & " WHERE (SEMONTH = " & rs_hdr.Fields("semonth").Value _
                        & " AND SIMONTH = " & rs_hdr.Fields("SIMONTH").Value _
                        & " AND KIKAN = " & rs_hdr.Fields("KIKAN").Value _
                        & " AND PAPERID = " & rs_hdr.Fields("paperid").Value _
                        & " AND SHINRYOCODE = " & temp _
                        & " AND (RECORD = ""IR"" OR RECORD = ""YK"")) ORDER BY KANJA;"

                    rs_rec2 = db.OpenRecordset(key)
                    If rs_rec2.RecordCount <> 0 Then
                        firstLoop = False
                        rs_rec2.MoveFirst()

                        ''47文字行単位のカナの読み込み
                        DataCodeInKoui(0) = Trim(rs_rec2.Fields("data0").Value)
                        DataCodeInKoui(1) = Trim(rs_rec2.Fields("Data1").Value)
                        DataCodeInKoui(2) = Trim(rs_rec2.Fields("Data2").Value)
                        DataCodeInKoui(3) = Trim(rs_rec2.Fields("Data3").Value)
                        ' The four trimmed data columns are joined with no separator to form the
                        ' full CSV line.
                        OutputLine = DataCodeInKoui(0) + DataCodeInKoui(1) + DataCodeInKoui(2) + DataCodeInKoui(3)

                        ' The fifth CSV value is padded to two characters when it has exactly one:
                        ' "7" becomes "07". Longer values are left as they are.
                        tmp_GO = Henrei.GetCSValue(OutputLine, 5)
                        If Len(tmp_GO) = 1 Then
                            tmp_GO = "0" & tmp_GO
                        End If
                        OutputLine = SetCSValue(OutputLine, tmp_GO, 5)
                        ''47文字行単位のカナの読み込み

                        ' データの発生した項目番号とレセプトのレコード種別 
                        WriteHeaderAndEndRecord.rcdstr = rs_rec2.Fields("record").Value
                        ' In this function, rcdstr and numstr are set before each WriteToCsv call
                        ' to the record type and patient number of the line being written.
                        WriteHeaderAndEndRecord.numstr = rs_rec2.Fields("kanja").Value

                        ' CSVへの書き込み処理
                        Try

                            WriteToCsv(OutputLine)

                        Catch parmErr As System.IO.IOException

                            MessageBox.Show(parmErr.Message & "処理を中断します")

                            ' An IOException ends the export here. The masters, the tables
                            ' and rs_rec2 are still closed.
                            rs_rec2.Close()
                            GoTo pausekaiji3
                        End Try
                    End If

                    ' Closed whether or not a lead row was found.
                    rs_rec2.Close()
                End If

                rs_hdr.MoveFirst()

                ' Tested on the first header row after MoveFirst, not on the row matched above.
                If rs_hdr.Fields("semonth").Value >= 42205 Then
                    re = True
                End If

                ' Walks every header row. Only rows with the current code run a detail query; the
                ' others are just stepped past.
                While Not rs_hdr.EOF
                    tmp_sin_code = rs_hdr.Fields("shinryoCode").Value
                    If tmp_sin_code = temp Then
                        ' Matches the full identity of the header, including its payer flags, and
                        ' leaves out JOB = "NON" rows. ORDER BY NUM keeps the rows in the sequence
                        ' they must be joined and written in.
                        sql = "SELECT * FROM " & MsDBname _
                            & " WHERE (SEMONTH = " & rs_hdr.Fields("semonth").Value _
                            & " AND SIMONTH = " & rs_hdr.Fields("SIMONTH").Value _
                            & " AND KIKAN = " & rs_hdr.Fields("kikan").Value _
                            & " AND KANJA = " & rs_hdr.Fields("kanja").Value _
                            & " AND PAPERID = " & rs_hdr.Fields("paperid").Value _
                            & " AND SHINRYOCODE = " & temp _
                            & " AND HOHDL = " & rs_hdr.Fields("hohdl").Value _
                            & " AND ROHDL = " & rs_hdr.Fields("ROHDL").Value _
                            & " AND KO1HDL = " & rs_hdr.Fields("ko1hdl").Value _
                            & " AND KO2HDL = " & rs_hdr.Fields("ko2hdl").Value _
                            & " AND JOB <> ""NON"")" _
                            & "ORDER BY NUM;"

                        rs_rec = db.OpenRecordset(sql)
                        ' YOMI is optional. The name test is an exact string match. Without the
                        ' column, furigana keeps whatever value it already had.
                        Dim yomifield As Integer
                        yomifield = 0
                        Dim field1 As DAO.Field
                        For Each field1 In rs_hdr.Fields
                            If (field1.Name = "YOMI") Then
                                yomifield = 1
                            End If
                        Next
                        If yomifield <> 0 Then
                            furigana = TrimChar(Trim(rs_hdr.Fields("yomi").Value), "'") 'DAO 使っていたらエスケープ文字を使ってる可能性
                        End If


                        ' When no detail rows exist, the user is asked whether to skip this
                        ' patient or stop.
                        If rs_rec.RecordCount <> 0 Then

                            ' OH+PH = 用紙コード(Hex)の作成
                            If UseHenrei <> 0 Then
                                Dim ho As Integer
                                Dim pa As Integer
                                Dim tmp_ej_ho As String
                                Dim tmp_ej_pa As String

                                Dim kanja As String
                                Dim SIMONTH As String

                                kanja = rs_rec.Fields("kanja").Value
                                SIMONTH = rs_rec.Fields("SIMONTH").Value

                                ' Koui joins HexIndex results, width 2, for hohdl and then
                                ' paperid. It is written into CSV value 20 of RE lines.
                                ho = CInt(Val(rs_rec.Fields("hohdl").Value))
                                pa = 2
                                tmp_ej_ho = HexIndex(ho, pa)

                                ho = CInt(Val(rs_rec.Fields("paperid").Value))
                                pa = 2
                                tmp_ej_pa = HexIndex(ho, pa)
                                Koui = tmp_ej_ho & tmp_ej_pa
                            End If

                            ' 変数の初期化
                            ByoumeiCodeInKoui = ""
                            KanaInHBTEN = ""

                            ' JOB decides what happens to each row. AND rows only add text to the
                            ' buffer. A WRT row adds its text and writes the buffer. A NUM row
                            ' does the same with hr inserted. An RE2 row adds to the buffer but is
                            ' not written.
                            While Not rs_rec.EOF
                                DataInitial(0) = Trim(rs_rec.Fields("data0").Value)
                                DataInitial(1) = Trim(rs_rec.Fields("Data1").Value)
                                DataInitial(2) = Trim(rs_rec.Fields("Data2").Value)
                                DataInitial(3) = Trim(rs_rec.Fields("Data3").Value)

                                Select Case rs_rec.Fields("JOB").Value

                                    Case "WRT"

                                        ' Skipped CO rows jump to endofWhile, which still advances
                                        ' the cursor. The buffer is not cleared, so earlier AND
                                        ' text carries over to the next written line.
                                        If Left(DataInitial(0), 2) = "CO" Then

                                            ' 傷病名欄の先頭レコードの場合、それをBYに格納する　plsstopの場合と、初期レコードの場合は格納しない
                                            Byoumei = DataInitial(1)

                                            ' The Len > 3 check keeps the Mid calls inside the
                                            ' string. A match means Byoumei starts with a quote,
                                            ' CR, LF and another quote.
                                            If Len(Byoumei) > 3 Then
                                                If (Asc(Mid(Byoumei, 1, 1)) = Asc("'") And _
                                                    Asc(Mid(Byoumei, 2, 1)) = 13 And _
                                                    Asc(Mid(Byoumei, 3, 1)) = 10 And _
                                                    Asc(Mid(Byoumei, 4, 1)) = Asc("'")) Then

                                                    ' 何もしない
                                                    GoTo endofWhile

                                                End If
                                            End If

                                            ' A CO row whose code contains 810000001 is dropped
                                            ' when its name is shorter than 3 characters.
                                            If InStr(DataInitial(0), "810000001") <> 0 And _
                                                Len(Byoumei) < 3 Then

                                                ' 何もしない
                                                GoTo endofWhile

                                            End If

                                        End If

                                        ' Example: AND rows X and Y followed by WRT row Z produce
                                        ' one line made of X's, Y's and Z's data columns in that
                                        ' order.
                                        ByoumeiCodeInKoui = ByoumeiCodeInKoui & DataInitial(0) & DataInitial(1) & DataInitial(2) & DataInitial(3)

                                        ' 47文字化
                                        If rs_rec.Fields("record").Value = "RE" And UseHenrei Then
                                            ' For RE lines under UseHenrei, CSV values 20, 19 and
                                            ' (when set) 18 are overwritten in place by
                                            ' SetCSValue.
                                            ByoumeiCodeInKoui = SetCSValue(ByoumeiCodeInKoui, Koui, 20)
                                            ByoumeiCodeInKoui = SetCSValue(ByoumeiCodeInKoui, "42004", 19)
                                            If KanaInHBTEN <> "" Then
                                                ByoumeiCodeInKoui = SetCSValue(ByoumeiCodeInKoui, KanaInHBTEN, 18)
                                            End If
                                        End If
                                        WriteHeaderAndEndRecord.rcdstr = rs_rec.Fields("record").Value
                                        WriteHeaderAndEndRecord.numstr = rs_rec.Fields("kanja").Value


                                        ' IY lines go through unit conversion keyed on the
                                        ' header's SIMONTH.
                                        If Left(ByoumeiCodeInKoui, 2) = "IY" Then
                                            ByoumeiCodeInKoui = ConvertExceptionalUnit(ByoumeiCodeInKoui, rs_hdr.Fields("SIMONTH").Value)
                                        End If

                                        ' SY lines are rewritten only when the ReplaceHaisiByoumei
                                        ' setting is positive, and fBY_KIGEN picks which routine
                                        ' does it. kanjaName comes from the last NUM or RE2 row
                                        ' handled, so an SY line written before any such row gets
                                        ' the value left over from before.
                                        If Left(ByoumeiCodeInKoui, 2) = "SY" Then
                                            If OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") > 0 Then
                                                If fBY_KIGEN = True Then
                                                    ByoumeiCodeInKoui = HaisiByoumei(ByoumeiCodeInKoui, kanjaName, Trim(rs_rec.Fields("EXTRA").Value), rs_rec.Fields("SIMONTH").Value)
                                                Else
                                                    ByoumeiCodeInKoui = HaisiByoumeiFromHB(ByoumeiCodeInKoui, kanjaName, Trim(rs_rec.Fields("EXTRA").Value), rs_rec.Fields("SIMONTH").Value)
                                                End If
                                            End If
                                        End If


                                        Try

                                            WriteToCsv(ByoumeiCodeInKoui)

                                        Catch parmErr As System.IO.IOException

                                            MessageBox.Show(parmErr.Message & "処理を中断します")

                                            rs_rec.Close()
                                            GoTo pausekaiji3
                                        End Try

                                        ' Cleared after writing, so the next line starts empty.
                                        ByoumeiCodeInKoui = ""

                                    Case "NUM", "RE2"
                                        ' hr's digits go between the first and second data
                                        ' columns. This places the running row number inside the
                                        ' line.
                                        ByoumeiCodeInKoui = ByoumeiCodeInKoui & DataInitial(0) & hr & DataInitial(1) & DataInitial(2) & DataInitial(3)

                                        ' 47文字化
                                        If rs_rec.Fields("JOB").Value <> "RE2" AndAlso (rs_rec.Fields("record").Value = "RE" And UseHenrei) Then
                                            ByoumeiCodeInKoui = SetCSValue(ByoumeiCodeInKoui, Koui, 20)
                                            ByoumeiCodeInKoui = SetCSValue(ByoumeiCodeInKoui, "42004", 19)
                                            If KanaInHBTEN <> "" Then
                                                ByoumeiCodeInKoui = SetCSValue(ByoumeiCodeInKoui, KanaInHBTEN, 18)
                                            End If
                                        End If

                                        WriteHeaderAndEndRecord.rcdstr = rs_rec.Fields("record").Value
                                        WriteHeaderAndEndRecord.numstr = rs_rec.Fields("kanja").Value

                                        If rs_rec.Fields("JOB").Value <> "RE2" Then
                                            Try

                                                WriteToCsv(ByoumeiCodeInKoui)

                                            Catch parmErr As System.IO.IOException

                                                MessageBox.Show(parmErr.Message & "処理を中断します")

                                                Exit Function
                                            End Try
                                        End If

                                        ' 氏名部分を特定する
                                        tmp_charBidx = CommaInstr(4, ByoumeiCodeInKoui)
                                        tmp_charEidx = CommaInstr(5, ByoumeiCodeInKoui)
                                        kanjaName = Mid(ByoumeiCodeInKoui, tmp_charBidx + 1, tmp_charEidx - tmp_charBidx - 1)

                                        ' Updates the status label on every tenth row (pat = 10,
                                        ' 20, …). DoEvents lets the form repaint during the long
                                        ' loop.
                                        If pat Mod 10 = 0 Then
                                            ImportFromDB.label_status_extImp.Text = "CSVファイルに出力中…　" & hr & "件"
                                            Application.DoEvents()
                                        End If
                                        If rs_rec.Fields("JOB").Value <> "RE2" Then
                                            ByoumeiCodeInKoui = ""
                                        End If

                                        hr = hr + 1
                                        pat = pat + 1
                                    Case "AND"
                                        ByoumeiCodeInKoui = ByoumeiCodeInKoui & DataInitial(0) & DataInitial(1) & DataInitial(2) & DataInitial(3)
                                End Select

endofWhile:
                                rs_rec.MoveNext()
                            End While

                            ' hrcode adds one for each payer group flagged on this header.
                            ' Example: hohdl and ko1hdl set, others zero, adds 2. The flags are
                            ' tested as nonzero values.
                            If rs_hdr.Fields("hohdl").Value Or rs_hdr.Fields("ROHDL").Value Then
                                hrcode = hrcode + 1
                            End If

                            If rs_hdr.Fields("ko1hdl").Value Then
                                hrcode = hrcode + 1
                            End If

                            If rs_hdr.Fields("ko2hdl").Value Then
                                hrcode = hrcode + 1
                            End If

                            If rs_hdr.Fields("KO3HDL").Value Then
                                hrcode = hrcode + 1
                            End If

                            ' numOfRecord adds one points total per header, chosen in priority
                            ' order: ROTEN, then HOTEN, then KO3TEN or KO1TEN under ko1hdl. With
                            ' no flag set, nothing is added.
                            If rs_hdr.Fields("ROHDL").Value Then
                                numOfRecord = numOfRecord + rs_hdr.Fields("ROTEN").Value
                            ElseIf rs_hdr.Fields("hohdl").Value Then
                                numOfRecord = numOfRecord + rs_hdr.Fields("HOTEN").Value
                            Else
                                If rs_hdr.Fields("ko1hdl").Value Then
                                    If rs_hdr.Fields("KO3HDL").Value Then
                                        numOfRecord = numOfRecord + rs_hdr.Fields("KO3TEN").Value
                                    Else
                                        numOfRecord = numOfRecord + rs_hdr.Fields("KO1TEN").Value
                                    End If
                                End If
                            End If

                        Else
                            ' With bNoMsg set, headers with no detail rows are skipped without
                            ' asking.
                            If Not bNoMsg Then
                                Dim response As Integer
                                Dim MsgStr As String
                                MsgStr = If(yomifield <> 0, Trim(rs_hdr.Fields("yomi").Value), "") _
                                        & "(患者番号=" & rs_hdr.Fields("kanja").Value _
                                        & ")の電算データが " & MsDBname & " に存在しないためこの患者の電算レセプトを出力できません。" _
                                        & vbCrLf & "YCのサポートスタッフまで連絡してください。" _
                                        & vbCrLf & "お急ぎの場合には月末計算プログラムで、この患者の診療月 = " _
                                        & ConvFDtoMultiVolume.GetNenTsukiStr(rs_hdr.Fields("SIMONTH").Value) _
                                        & " 用紙番号=" & rs_hdr.Fields("paperid").Value & "のデータを再度計算していただくことでこの問題を回避できる可能性があります。" _
                                        & "この患者をスキップして残りの処理を続けますか？"

                                response = MsgBox(MsgStr, MsgBoxStyle.YesNo)

                                ' No stops the whole export. Yes continues with the next header
                                ' row.
                                If response = MsgBoxResult.No Then
                                    rs_rec.Close()
                                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rs_rec)
                                    GoTo pausekaiji3
                                End If
                            End If
                        End If
                        ' The header cursor is advanced before rs_rec is closed and its COM object
                        ' released. This is done once per matching header.
                        rs_hdr.MoveNext()
                        rs_rec.Close()
                        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rs_rec)
                    Else
                        rs_hdr.MoveNext()

                    End If

                End While

                ' Writes one totals line for this code, then resets the counters. Example: hrcode
                ' 5 and numOfRecord 1234 give "GO,5,1234,99".
                If Not re Then
                    NumOfMessage(1) = hrcode
                    NumOfMessage(2) = numOfRecord
                    NumOfMessage(3) = 99
                    NumOfMessageInString = NumOfMessage(0) & "," & NumOfMessage(1) & "," & NumOfMessage(2) & "," & NumOfMessage(3)


                    WriteHeaderAndEndRecord.rcdstr = "GO"
                    Try

                        WriteToCsv(NumOfMessageInString)

                    Catch parmErr As System.IO.IOException

                        MessageBox.Show(parmErr.Message & "処理を中断します")

                        Exit Function
                    End Try
                    hrcode = 0
                    numOfRecord = 0
                End If


            Next

            ' In the re case the counters have added up across all codes, so this single GO line
            ' holds the totals for the whole run.
            If re Then

                NumOfMessage(1) = hrcode
                NumOfMessage(2) = numOfRecord
                NumOfMessage(3) = 99
                NumOfMessageInString = NumOfMessage(0) & "," & NumOfMessage(1) & "," & NumOfMessage(2) & "," & NumOfMessage(3)


                WriteHeaderAndEndRecord.rcdstr = "GO"
                Try

                    WriteToCsv(NumOfMessageInString)

                Catch parmErr As System.IO.IOException

                    MessageBox.Show(parmErr.Message & "処理を中断します")

                    Exit Function
                End Try
                hrcode = 0
                numOfRecord = 0
            End If



        End If

        ' Only reached when the loop ends normally.
        WriteSougou_DAO = pat - 1

' Shared exit for the IOException paths on WRT and lead lines, and for the user's choice to stop.
pausekaiji3:
        closeByMaste()

        ' Closes both pantb tables only when both were opened at the start.
        If ByoumeiKigo = True Then
            pantb.closedb()
            pantb = Nothing
            pantb2.closedb()
            pantb2 = Nothing
        End If

    End Function

End Module
