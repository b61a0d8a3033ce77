' Writes receipt records to a CSV file from header rows: for each header it reads the matching
' detail rows from the Access table named by MsDBName and passes them to CsvWriter.WriteToCsv in
' NUM order. Header rows are grouped by shinryoCode. Each group opens with its IR or YK record and
' closes with a GO record that holds the group's counted rows and point total. When UseHenrei is
' set, two optional DBF pairs opened through PantbWrapper supply values that are stamped into RE
' records. AddReaderParameters binds the current header row's columns to the ? placeholders of
' each query.
Imports System.Data.OleDb
Imports System.IO

Partial Module WriteDetailRecord
    ''' <summary>
    ''' Precondition: rs_hdr must already be positioned on its first row, because its columns are
    ''' read before any Read call here; the function then advances it after each header. Returns the
    ''' number of NUM records written (iNumber - 1), or 0 when rs_hdr has no rows. Paths that leave
    ''' through Exit Function or GoTo proEnd1 skip that assignment, so the result stays Nothing.
    ''' </summary>
    Public Function WriteSougou_Old(ByVal rs_hdr As OleDbDataReader, ByVal MsDBName As String)
        Dim csv_Renstr(5) As String
        Dim csv_Tmpstr(5) As String
        Dim csv_GOstr(5) As String
        Dim TotalRowCount As Integer
        Dim sel_command As String

        Dim firstLoop As Boolean = True

        Dim henreiStr As String = ""
        Dim rec_str As String

        Dim rs_mult As OleDbDataReader
        Dim rs_Kanja As ADODB.Recordset
        Dim sel_mult_command As String
        Dim kanjaName As String
        Dim strKarimonth As String

        TotalRowCount = 0
        Dim rec_str2 As String
        Dim TotalTen As Integer = 0
        ' csv_GOstr(0) stays "GO" for the whole run; only slots 1 to 3 are refilled for each
        ' trailer record.
        csv_GOstr(0) = "GO"
        ' iNumber is the running sequence number inserted into each NUM record. It starts at 1 and
        ' is not reset between shinryoCode groups.
        Dim iNumber As Integer = 1
        Dim next_rseof As Boolean = False
        Dim for_ret_mult As Boolean = False
        Dim for_ret_mult_zai As Boolean = False
        Dim op_hrhd As Object
        Dim op_hrms As Object
        Dim op_hrshd As Object
        Dim op_hrsms As Object
        Dim rs_mult_shohou As OleDbDataReader
        Dim ShohouStr As String
        Dim furigana2 As String
        Dim CompStr As String
        Dim yobi As String

        ' A DBF pair is usable only when both of its files open (opendb returns 0). If the second
        ' file fails, the first is closed again, so for_ret_mult and for_ret_mult_zai are True
        ' exactly when both handles of their pair are open, and the cleanup after proEnd1 relies
        ' on that.
        If UseHenrei Then
            op_hrhd = PantbWrapper.CreatePantb()
            Dim ret_hrhd As Integer
            ret_hrhd = op_hrhd.opendb("hrhd.dbf", "hrhd.ndx")
            If ret_hrhd = 0 Then
                ret_hrhd = op_hrhd.attachindex("hrhd.ndx")
                op_hrms = PantbWrapper.CreatePantb()
                Dim retHrms As Integer
                retHrms = op_hrms.opendb("hrms.dbf", "hrms.ndx")
                If retHrms = 0 Then
                    retHrms = op_hrms.attachindex("hrms.ndx")
                    for_ret_mult = True
                Else
                    ret_hrhd = op_hrhd.closedb()
                End If

            End If
            ' The second pair is opened independently, so it is still tried when the first pair
            ' failed.
            op_hrshd = PantbWrapper.CreatePantb()
            Dim ret_hrshd As Integer
            ret_hrshd = op_hrshd.opendb("hrshd.dbf", "hrshd.ndx")
            If ret_hrshd = 0 Then
                ret_hrshd = op_hrshd.attachindex("hrshd.ndx")
                op_hrsms = PantbWrapper.CreatePantb()
                Dim ret_hrsms As Integer
                ret_hrsms = op_hrsms.opendb("hrsms.dbf", "hrsms.ndx")
                If ret_hrsms = 0 Then
                    ret_hrsms = op_hrsms.attachindex("hrsms.ndx")
                    for_ret_mult_zai = True
                Else
                    ret_hrshd = op_hrshd.closedb()
                End If

            End If
        End If
        ' openByMaste is matched by closeByMaste after proEnd1, which the GoTo from the skip
        ' prompt also reaches.
        Call openByMaste()

        If rs_hdr.HasRows Then
            Dim cnn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            Try
                cnn.Open()

                ' Only the first row of this query is used. It is the group's IR or YK record,
                ' written ahead of the group's detail records.
                sel_command = "SELECT * FROM " & MsDBName & " WHERE (SEMONTH = ? AND SIMONTH = ? AND KIKAN = ? AND PAPERID = ? AND SHINRYOCODE = ? AND (RECORD = ""IR"" OR RECORD = ""YK"")) ORDER BY KANJA;"
                ' firstLoop starts True and is only cleared after a first match, so the first header
                ' always queries the prescription-source record, whatever its semonth.
                If rs_hdr("semonth") < 42205 Or firstLoop = True Then
                    Dim sel_comm As OleDbCommand
                    sel_comm = cnn.CreateCommand
                    sel_comm.CommandText = sel_command
                    AddReaderParameters(sel_comm, rs_hdr, "semonth", "SIMONTH", "kikan", "paperid", "shinryoCode")
                    rs_mult_shohou = sel_comm.ExecuteReader()
                    sel_comm.Dispose()
                    If rs_mult_shohou.Read() Then
                        firstLoop = False
                        csv_Tmpstr(0) = Trim(rs_mult_shohou("data0"))
                        csv_Tmpstr(1) = Trim(rs_mult_shohou("Data1"))
                        csv_Tmpstr(2) = Trim(rs_mult_shohou("Data2"))
                        csv_Tmpstr(3) = Trim(rs_mult_shohou("Data3"))
                        ShohouStr = csv_Tmpstr(0) & csv_Tmpstr(1) & csv_Tmpstr(2) & csv_Tmpstr(3)

                        furigana2 = Henrei.GetCSValue(ShohouStr, 5) ' 2003/02/27 21->5

                        ' Field 5 is padded to two characters: "7" becomes "07", while "12" is
                        ' written unchanged.
                        If Len(furigana2) = 1 Then furigana2 = "0" & furigana2
                        ShohouStr = SetCSValue(ShohouStr, furigana2, 5) ' 2003/02/27 21->5
                        WriteHeaderAndEndRecord.rcdstr = rs_mult_shohou("record")
                        WriteHeaderAndEndRecord.numstr = rs_mult_shohou("kanja")
                        Try
                            CsvWriter.WriteToCsv(ShohouStr)
                        Catch ex As IOException
                            MessageBox.Show(ex.Message & "処理を中断します")
                            Exit Function
                        End Try

                        rs_mult_shohou.Close()
                    End If
                End If
                Do

                    ' strKarimonth keeps this header's shinryoCode so that, after rs_hdr advances,
                    ' a change of code can be detected and the group closed.
                    strKarimonth = rs_hdr("shinryoCode")
                    ' Detail rows must match all nine key columns of the current header. JOB =
                    ' "NON" rows are left out, and NUM ordering decides the output order.
                    sel_mult_command = "SELECT * FROM " & MsDBName & " WHERE (SEMONTH = ? AND SIMONTH = ? AND KIKAN = ? AND KANJA = ? AND PAPERID = ? AND HOHDL = ? AND ROHDL = ? AND KO1HDL = ? AND KO2HDL = ? AND JOB <> ""NON"")" & "ORDER BY NUM;"

                    Dim sel_com2 As OleDbCommand

                    sel_com2 = cnn.CreateCommand
                    sel_com2.CommandText = sel_mult_command
                    AddReaderParameters(sel_com2, rs_hdr, "semonth", "SIMONTH", "kikan", "kanja", "paperid", "hohdl", "ROHDL", "ko1hdl", "ko2hdl")
                    rs_mult = sel_com2.ExecuteReader()

                    ' The YOMI column is optional in the header reader. furigana, which is not a
                    ' local, is only updated when that column exists.
                    Dim ffuri As Integer = 0
                    For rec_mult_obj As Integer = 0 To rs_hdr.FieldCount - 1

                        If rs_hdr.GetName(rec_mult_obj) = "YOMI" Then
                            ffuri = 1
                        End If
                    Next

                    If ffuri Then furigana = ImportFromDB.TrimChar(Trim(rs_hdr("yomi")), "'")

                    Dim kanjaStr As String
                    Dim hoKey As String
                    If rs_mult.HasRows Then
                        If UseHenrei Then
                            kanjaStr = rs_hdr("kanja")
                            yobi = rs_hdr("SIMONTH")
                            ' hoKey joins two HexIndex results of width 2, taken from hohdl and
                            ' paperid; it is written into field 20 of RE records below.
                            hoKey = Henrei.HexIndex(Val(rs_hdr("hohdl")), 2) _
                                    & Henrei.HexIndex(Val(rs_hdr("paperid")), 2)

                        End If
                        ' Cleared for every header so that a previous patient's lookup result
                        ' never reaches this patient's RE records. When both DBF pairs are open,
                        ' both lookups run with the same patient, month and key.
                        henreiStr = ""
                        If (for_ret_mult And UseHenrei) <> 0 Then createHenreiRecordSet(op_hrhd, op_hrms, yobi, kanjaStr, hoKey, rs_Kanja, henreiStr)
                        If (for_ret_mult_zai And UseHenrei) <> 0 Then createHenreiRecordSet(op_hrshd, op_hrsms, yobi, kanjaStr, hoKey, rs_Kanja, henreiStr)
                        ' rec_str collects AND rows until the next WRT or NUM row, which appends
                        ' its own text and writes the whole buffer as one CSV line. Rows with any
                        ' other JOB value are ignored.
                        rec_str = ""
                        Do While rs_mult.Read()


                            csv_Renstr(0) = Trim(rs_mult("data0"))
                            csv_Renstr(1) = Trim(rs_mult("Data1"))
                            csv_Renstr(2) = Trim(rs_mult("Data2"))
                            csv_Renstr(3) = Trim(rs_mult("Data3"))

                            Select Case rs_mult("JOB")

                                Case "WRT"

                                    ' Two kinds of CO rows are skipped without writing: those
                                    ' whose Data1 begins with a single quote, carriage return,
                                    ' line feed and single quote, and those whose Data0 contains
                                    ' 810000001 while Data1 is shorter than three characters.
                                    If Left(csv_Renstr(0), 2) = "CO" Then
                                        CompStr = csv_Renstr(1)
                                        If Len(CompStr) > 3 Then If Asc(Mid(CompStr, 1, 1)) = 39 And _
                                                                    Asc(Mid(CompStr, 2, 1)) = 13 And _
                                                                    Asc(Mid(CompStr, 3, 1)) = 10 And _
                                                                    Asc(Mid(CompStr, 4, 1)) = 39 Then Continue Do
                                        If InStr(csv_Renstr(0), "810000001") <> 0 And Len(CompStr) < 3 Then Continue Do
                                    End If

                                    rec_str = rec_str & csv_Renstr(0) & csv_Renstr(1) & csv_Renstr(2) & csv_Renstr(3)
                                    ' For RE records with UseHenrei, field 20 gets hoKey, and
                                    ' field 18 gets the lookup result only when one was found.
                                    If rs_mult("record") = "RE" And UseHenrei Then
                                        rec_str = SetCSValue(rec_str, hoKey, 20)
                                        If henreiStr <> "" Then rec_str = SetCSValue(rec_str, henreiStr, 18)
                                    End If
                                    WriteHeaderAndEndRecord.rcdstr = rs_mult("record")
                                    WriteHeaderAndEndRecord.numstr = rs_mult("kanja")
                                    ' The IY and SY checks look at the first two characters of the
                                    ' whole buffer, which come from the first AND row when any
                                    ' precede this row.
                                    If Left(rec_str, 2) = "IY" Then
                                        rec_str = ConvertExceptionalUnit(rec_str, CStr(rs_hdr("SIMONTH")))
                                    End If
                                    'ReplaceHaisiByoumei
                                    If Left(rec_str, 2) = "SY" AndAlso OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") > 0 Then
                                        If fBY_KIGEN Then
                                            ' kanjaName comes from the most recent NUM record, so
                                            ' that record must come before the patient's SY rows.
                                            rec_str = HaisiByoumei(rec_str, kanjaName, Trim(rs_mult("EXTRA")), CStr(rs_mult("SIMONTH")))
                                        Else
                                            rec_str = HaisiByoumeiFromHB(rec_str, kanjaName, Trim(rs_mult("EXTRA")), CStr(rs_mult("SIMONTH")))
                                        End If
                                    End If
                                    If Left(rec_str, 2) = "HO" Then
                                    End If
                                    Try
                                        CsvWriter.WriteToCsv(rec_str)
                                    Catch ex As IOException
                                        MessageBox.Show(ex.Message & "処理を中断します")
                                        Exit Function
                                    End Try
                                    rec_str = ""
                                Case "NUM"
                                    ' The sequence number goes straight after Data0: with iNumber
                                    ' 3 the line is Data0, then "3", then Data1 to Data3.
                                    rec_str = rec_str & csv_Renstr(0) & iNumber & csv_Renstr(1) & csv_Renstr(2) & csv_Renstr(3)
                                    If rs_mult("record") = "RE" And UseHenrei Then
                                        rec_str = SetCSValue(rec_str, hoKey, 20)
                                        ' NUM records also get the fixed value "42004" in field
                                        ' 19, besides the same hoKey and henreiStr stamping that
                                        ' WRT records get.
                                        rec_str = SetCSValue(rec_str, "42004", 19)
                                        If henreiStr <> "" Then rec_str = SetCSValue(rec_str, henreiStr, 18)
                                    End If
                                    WriteHeaderAndEndRecord.rcdstr = rs_mult("record")
                                    WriteHeaderAndEndRecord.numstr = rs_mult("kanja")
                                    Try
                                        CsvWriter.WriteToCsv(rec_str)
                                    Catch ex As IOException
                                        MessageBox.Show(ex.Message & "処理を中断します")
                                        Exit Function
                                    End Try
                                    Dim bnc As Integer
                                    Dim com As Integer
                                    ' kanjaName is the text between the two comma positions that are
                                    ' returned. For example, with commas at 8 and 11 it is
                                    ' Mid(rec_str, 9, 2).
                                    bnc = CsvWriter.CommaInstr(4, rec_str)
                                    com = CsvWriter.CommaInstr(5, rec_str)
                                    kanjaName = Mid(rec_str, bnc + 1, com - bnc - 1)
                                    ' The status label is refreshed on every tenth NUM record (10,
                                    ' 20, ...), and DoEvents lets the form repaint during the long
                                    ' loop.
                                    If iNumber Mod 10 = 0 Then
                                        ImportFromDB.label_status_extImp.Text = "CSVファイルに出力中…　" & iNumber & "件"
                                        Application.DoEvents()
                                    End If

                                    rec_str = ""
                                    iNumber += 1
                                Case "AND"
                                    rec_str = rec_str & csv_Renstr(0) & csv_Renstr(1) & csv_Renstr(2) & csv_Renstr(3)
                            End Select
                        Loop
                        ' Each header adds one to the trailer count per set flag group. hohdl or
                        ' ROHDL together count once, then ko1hdl, ko2hdl and KO3HDL count once
                        ' each, so a header with hohdl and ko1hdl set adds 2.
                        If rs_hdr("hohdl") Or rs_hdr("ROHDL") Then
                            TotalRowCount = TotalRowCount + 1
                        End If
                        If rs_hdr("ko1hdl") Then
                            TotalRowCount = TotalRowCount + 1
                        End If
                        If rs_hdr("ko2hdl") Then
                            TotalRowCount = TotalRowCount + 1
                        End If
                        If rs_hdr("KO3HDL") Then
                            TotalRowCount = TotalRowCount + 1
                        End If
                        ' Points come from one source only, by priority: ROTEN when ROHDL is set,
                        ' else HOTEN, else KO3TEN or KO1TEN under ko1hdl. For example, with ROHDL
                        ' and hohdl both set, ROTEN 800 and HOTEN 1000, the total grows by 800.
                        ' Headers without detail rows add nothing to either total.
                        If rs_hdr("ROHDL") Then
                            TotalTen = TotalTen + rs_hdr("ROTEN")
                        ElseIf rs_hdr("hohdl") Then
                            TotalTen = TotalTen + rs_hdr("HOTEN")
                        ElseIf rs_hdr("ko1hdl") Then
                            If rs_hdr("KO3HDL") Then
                                TotalTen = TotalTen + rs_hdr("KO3TEN")
                            Else
                                TotalTen = TotalTen + rs_hdr("KO1TEN")
                            End If
                        End If
                    Else
                        ' When bNoMsg is set, the prompt is suppressed and the patient is skipped
                        ' silently. Answering No ends the whole export through proEnd1, leaving
                        ' the Do loop and the Try, whose Finally still disposes the connection.
                        If ImportFromDB.bNoMsg = False Then
                            Dim msbox_ret As Integer
                            msbox_ret = MsgBox(Trim(rs_hdr("yomi")) & "(患者番号=" & rs_hdr("kanja") & ")の電算データが " & MsDBName & " に存在しないためこの患者の電算レセプトを出力できません。" & vbCrLf & _
                                    "ZQのサポートスタッフまで連絡してください。" & vbCrLf & _
                                    "お急ぎの場合には月末計算プログラムで、この患者の診療月 = " & ConvFDtoMultiVolume.GetNenTsukiStr(CStr(rs_hdr("SIMONTH"))) & " 用紙番号=" & rs_hdr("paperid") & "のデータを再度計算していただくことでこの問題を回避できる可能性があります。" & _
                                    "この患者をスキップして残りの処理を続けますか？", MsgBoxStyle.YesNo)

                            If msbox_ret = vbNo Then
                                GoTo proEnd1
                            End If
                        End If
                    End If
                    rs_mult.Close()
                    sel_com2.Dispose()

                    ' Advancing rs_hdr here is what moves the loop to the next header. When no
                    ' rows remain, the last group's trailer is written and the loop ends.
                    If Not rs_hdr.Read Then


                        csv_GOstr(1) = TotalRowCount
                        csv_GOstr(2) = TotalTen
                        csv_GOstr(3) = 99

                        ' A trailer with 5 counted rows and 1234 points is written as
                        ' "GO,5,1234,99".
                        rec_str2 = csv_GOstr(0) & "," & csv_GOstr(1) & "," & csv_GOstr(2) & "," & csv_GOstr(3)
                        WriteHeaderAndEndRecord.rcdstr = "GO"
                        Try
                            CsvWriter.WriteToCsv(rec_str2)
                        Catch ex As IOException
                            MessageBox.Show(ex.Message & "処理を中断します")
                            Exit Function
                        End Try
                        TotalRowCount = 0
                        TotalTen = 0
                        Exit Do
                    ElseIf strKarimonth <> rs_hdr("shinryoCode") Then
                        csv_GOstr(1) = TotalRowCount
                        csv_GOstr(2) = TotalTen
                        csv_GOstr(3) = 99

                        rec_str2 = csv_GOstr(0) & "," & csv_GOstr(1) & "," & csv_GOstr(2) & "," & csv_GOstr(3)
                        WriteHeaderAndEndRecord.rcdstr = "GO"
                        Try
                            CsvWriter.WriteToCsv(rec_str2)
                        Catch ex As IOException
                            MessageBox.Show(ex.Message & "処理を中断します")
                            Exit Function
                        End Try
                        TotalRowCount = 0
                        TotalTen = 0

                        ' Same source-record query as for the first group, but without the semonth
                        ' and firstLoop test, so every later group looks up its IR or YK record.
                        sel_command = "SELECT * FROM " _
                        & MsDBName _
                        & " WHERE (SEMONTH = ?" _
                        & " AND SIMONTH = ?" _
                        & " AND KIKAN = ?" _
                        & " AND PAPERID = ?" _
                        & " AND SHINRYOCODE = ?" _
                        & " AND (RECORD = ""IR"" OR RECORD = ""YK"")) ORDER BY KANJA;"

                        Dim sel_comm As OleDbCommand
                        sel_comm = cnn.CreateCommand
                        sel_comm.CommandText = sel_command
                        AddReaderParameters(sel_comm, rs_hdr, "semonth", "SIMONTH", "kikan", "paperid", "shinryoCode")
                        rs_mult_shohou = sel_comm.ExecuteReader()
                        sel_comm.Dispose()

                        If rs_mult_shohou.Read() Then
                            csv_Tmpstr(0) = Trim(rs_mult_shohou("data0"))
                            csv_Tmpstr(1) = Trim(rs_mult_shohou("Data1"))
                            csv_Tmpstr(2) = Trim(rs_mult_shohou("Data2"))
                            csv_Tmpstr(3) = Trim(rs_mult_shohou("Data3"))
                            ShohouStr = csv_Tmpstr(0) & _
                                        csv_Tmpstr(1) & _
                                        csv_Tmpstr(2) & _
                                        csv_Tmpstr(3)
                            WriteHeaderAndEndRecord.rcdstr = rs_mult_shohou("record")
                            WriteHeaderAndEndRecord.numstr = rs_mult_shohou("kanja")

                            ' Padded the same way as the first group's record.
                            furigana2 = Henrei.GetCSValue(ShohouStr, 5)
                            If Len(furigana2) = 1 Then furigana2 = "0" & furigana2
                            ShohouStr = SetCSValue(ShohouStr, furigana2, 5)
                            Try
                                CsvWriter.WriteToCsv(ShohouStr)
                            Catch ex As IOException
                                MessageBox.Show(ex.Message & "処理を中断します")
                                Exit Function
                            End Try
                            rs_mult_shohou.Close()
                        End If
                    End If
                Loop
            Finally
                ' The Finally runs on normal exit, on Exit Function after a write error, and on
                ' the GoTo to proEnd1.
                If cnn IsNot Nothing Then cnn.Dispose()
            End Try
        End If
        ' For example, three NUM records leave iNumber at 4, giving a result of 3.
        WriteSougou_Old = iNumber - 1
proEnd1:
        Call closeByMaste()

        ' Handles are closed only for pairs whose flag shows both files open; a pair that failed
        ' was already closed or never opened above.
        If for_ret_mult Then
            op_hrhd.closedb()
            op_hrhd = Nothing
            op_hrms.closedb()
            op_hrms = Nothing
        End If
        If for_ret_mult_zai Then
            op_hrshd.closedb()
            op_hrshd = Nothing
            op_hrsms.closedb()
            op_hrsms = Nothing
        End If
    End Function

    ''' <summary>
    ''' OleDb binds ? placeholders by position, not by name, so columns must be listed in the same
    ''' order as the placeholders in the command text; the "@" names only label the parameters.
    ''' Values come from the reader's current row, so the reader must be on the header being
    ''' processed.
    ''' </summary>
    Private Sub AddReaderParameters(ByVal cmd As OleDbCommand, ByVal rs As OleDbDataReader, ByVal ParamArray columns() As String)
        For Each column As String In columns
            cmd.Parameters.AddWithValue("@" & column, rs(column))
        Next
    End Sub
End Module
