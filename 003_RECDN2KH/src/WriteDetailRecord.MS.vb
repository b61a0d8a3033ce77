' Writes detail records to CSV. For each row of a header DataTable, WriteMS queries a Jet (Access)
' table for the matching detail rows. It joins their Data0–Data3 columns into lines according to
' each row's JOB code and passes the finished lines to WriteToCsv. When UseHenrei is on, it can
' also add data from pantb-backed henrei tables. Several locals carry state from one detail row to
' the next: LastWriteRcd collects fragments until a writing job arrives, cnt numbers NUM lines and
' forms the return value, and kanjaName from a NUM line feeds later SY lines. Recdn2khLogOut
' appends timestamped debug lines, and WriteMS_DAO forwards to a three-argument overload.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Partial Module WriteDetailRecord

    ''' <summary>
    ''' Returns cnt - 1. cnt starts at 1 and rises once per NUM or RE2 row, so three NUM rows give 4
    ''' - 1 = 3; each skipped duplicate K line lowers it by one. If the user answers No to the
    ''' missing-data prompt, control jumps past the assignment and the result stays unassigned. An
    ''' empty targetRECORD drops the RECORD filter from the query, and "EF" keeps the henrei tables
    ''' closed.
    ''' </summary>
    Public Function WriteMS(ByVal dt As DataTable, ByVal MsDBName As String, ByVal targetRECORD As String)

        'KO1,KO2レコード用の保留(バッチファイル)
        Dim rcd_Fetus() As String
        ' Only indices 0 to 3 are filled, from the trimmed Data0–Data3 columns of the current
        ' detail row.
        ReDim rcd_Fetus(5)
        Dim LastWriteRcd As String
        Dim LastWriteRec As String
        ' cnt is both the serial number spliced into NUM/RE2 lines and, minus one, the function
        ' result.
        Dim cnt As Integer = 1
        'KARTEIDがなく，電算からKARTEIDを見つけたときTRUE
        Dim fKarteIDfound As Boolean = False
        Dim comma1st As Integer
        Dim comma2nd As Integer
        Dim kanjaHenrei As String
        Dim MonthHenrei As String
        Dim paperidHexstr As String
        Dim kanjaName As String
        Dim rs_henrei As ADODB.Recordset
        Dim dr As DataRow
        Dim jobstr, KO1th As String
        Dim strKO1str As String

        Dim pantbHRHD As Object = Nothing
        Dim pantbHRMS As Object = Nothing
        Dim errorcode As Integer
        Dim bHenreiKariokiOk As Boolean = False

        Dim pantbHRSHD As Object = Nothing
        Dim pantbHRSMS As Object = Nothing
        Dim bSihHenreiKariokiOk As Boolean = False

        Dim CmnCol As Integer

        ' Each henrei pair (hrhd/hrms and hrshd/hrsms) is opened header first. Its OK flag is set
        ' only when both halves open, and a failed second open closes the first, so the cleanup
        ' after RETURN_WRITEMS can rely on the flags alone.
        If UseHenrei And targetRECORD <> "EF" Then
            pantbHRHD = PantbWrapper.CreatePantb
            errorcode = pantbHRHD.opendb("hrhd.dbf", "hrhd.ndx")
            If errorcode = 0 Then
                errorcode = pantbHRHD.attachindex("hrhd.ndx")
                pantbHRMS = PantbWrapper.CreatePantb
                errorcode = pantbHRMS.opendb("hrms.dbf", "hrms.ndx")
                If errorcode = 0 Then
                    errorcode = pantbHRMS.attachindex("hrms.ndx")
                    bHenreiKariokiOk = True
                Else
                    errorcode = pantbHRHD.closedb()
                End If
            End If

            pantbHRSHD = PantbWrapper.CreatePantb
            errorcode = pantbHRSHD.opendb("hrshd.dbf", "hrshd.ndx")
            If errorcode = 0 Then
                errorcode = pantbHRSHD.attachindex("hrshd.ndx")
                pantbHRSMS = PantbWrapper.CreatePantb
                errorcode = pantbHRSMS.opendb("hrsms.dbf", "hrsms.ndx")
                If errorcode = 0 Then
                    errorcode = pantbHRSMS.attachindex("hrsms.ndx")
                    bSihHenreiKariokiOk = True
                Else
                    errorcode = pantbHRSHD.closedb()
                End If
            End If
        End If

        openByMaste()
        ' An empty table goes straight to ChushiReturn, which returns 0 and still closes any
        ' opened henrei tables.
        If dt.Rows.Count = 0 Then GoTo ChushiReturn
        Dim cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
        Dim o As OleDbCommand
        Dim ord As OleDbDataReader

        Using cn

            cn.Open()

            For i As Integer = 0 To dt.Rows.Count - 1

                dr = dt.Rows(i)

                Dim strSql As String

                ' OleDb placeholders are positional, so the parameters added below must follow
                ' this WHERE clause order exactly, with the optional RECORD value last. JOB NON
                ' rows are excluded, and ordering by NUM keeps fragments in sequence.
                strSql = "SELECT * FROM " & _
                         MsDBName & _
                         " WHERE (SEMONTH = ?" & _
                         " AND SIMONTH = ?" & _
                         " AND KIKAN = ?" & _
                         " AND KANJA = ?" & _
                         " AND PAPERID = ?" & _
                         " AND HOHDL = ?" & _
                         " AND ROHDL = ?" & _
                         " AND KO1HDL = ?" & _
                         " AND KO2HDL = ?"

                If targetRECORD <> "" Then
                    strSql += " AND RECORD = ?"
                End If

                strSql += " AND JOB <> " & """" & "NON" & """" & ")ORDER BY NUM;"

                o = cn.CreateCommand
                o.CommandText = strSql
                o.Parameters.AddWithValue("?", dr("semonth"))
                o.Parameters.AddWithValue("?", dr("SIMONTH"))
                o.Parameters.AddWithValue("?", dr("kikan"))
                o.Parameters.AddWithValue("?", dr("kanja"))
                o.Parameters.AddWithValue("?", dr("paperid"))
                o.Parameters.AddWithValue("?", dr("hohdl"))
                o.Parameters.AddWithValue("?", dr("ROHDL"))
                o.Parameters.AddWithValue("?", dr("ko1hdl"))
                o.Parameters.AddWithValue("?", dr("ko2hdl"))
                If targetRECORD <> "" Then
                    o.Parameters.AddWithValue("?", targetRECORD)
                End If

                ' A failed query is reported in a message box, and that header row is skipped.
                Try
                    ord = o.ExecuteReader
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Continue For
                End Try

                Dim yomiCount As Integer = 0

                ' furigana is set only when the table has a YOMI column; otherwise it keeps
                ' whatever value it already had.
                If dr.Table.Columns.Contains("YOMI") Then yomiCount = 1

                If yomiCount > 0 Then
                    furigana = TrimChar(Trim(dr("yomi")), "'")
                End If
                If ord.Read Then
                    ' Patient number, treatment month and paperidHexstr come from the first detail
                    ' row and are reused for every RE line of this header row. paperidHexstr is
                    ' hohdl followed by paperid, each passed through HexIndex with width 2.
                    If UseHenrei Then
                        kanjaHenrei = ord("kanja")
                        MonthHenrei = ord("SIMONTH")
                        paperidHexstr = HexIndex(Val(ord("hohdl")), 2) & _
                                        HexIndex(Val(ord("paperid")), 2)
                    End If

                    strKO1str = ""
                    If targetRECORD <> "EF" Then
                        ' createHenreiRecordSet runs only when SEI9BIMODE is 2 and the matching
                        ' pair opened. Both calls receive the same rs_henrei and strKO1str, which
                        ' feed the RE lines and the henrei output after the loop.
                        If bHenreiKariokiOk And UseHenrei And dr("SEI9BIMODE") = 2 Then
                            createHenreiRecordSet(pantbHRHD, pantbHRMS, MonthHenrei, kanjaHenrei, paperidHexstr, rs_henrei, strKO1str)
                        End If
                        If bSihHenreiKariokiOk And UseHenrei And dr("SEI9BIMODE") = 2 Then
                            createHenreiRecordSet(pantbHRSHD, pantbHRSMS, MonthHenrei, kanjaHenrei, paperidHexstr, rs_henrei, strKO1str)
                        End If
                    End If
                    LastWriteRcd = ""

                    ' Do…Loop While is used because the first row was already read above. Continue
                    ' Do still passes through the ord.Read condition, so a skipped row advances
                    ' the reader.
                    Do

                        rcd_Fetus(0) = Trim(ord("data0"))
                        rcd_Fetus(1) = Trim(ord("Data1"))
                        rcd_Fetus(2) = Trim(ord("Data2"))
                        rcd_Fetus(3) = Trim(ord("Data3"))
                        Select Case ord("JOB")
                            Case "WRT"
                                ' For CO rows, a Data1 beginning with quote, CR, LF, quote is
                                ' dropped. So is a row whose Data0 contains 810000001 when its
                                ' Data1 is shorter than three characters.
                                If Left(rcd_Fetus(0), 2) = "CO" Then
                                    KO1th = rcd_Fetus(1)
                                    If Len(KO1th) > 3 AndAlso _
                                        (Asc(Mid(KO1th, 1, 1)) = &H27 And _
                                        Asc(Mid(KO1th, 2, 1)) = &HD And _
                                        Asc(Mid(KO1th, 3, 1)) = &HA And _
                                        Asc(Mid(KO1th, 4, 1)) = &H27) Then
                                        Continue Do
                                    End If
                                    If InStr(rcd_Fetus(0), "810000001") <> 0 And Len(KO1th) < 3 Then
                                        Continue Do
                                    End If
                                End If
                                ' LastWriteRcd may already hold fragments from preceding AND or
                                ' RE2 rows; this WRT row completes the line.
                                LastWriteRcd = LastWriteRcd & rcd_Fetus(0) & rcd_Fetus(1) & rcd_Fetus(2) & rcd_Fetus(3)
                                If ord("record") = "RE" And UseHenrei Then
                                    ' For RE lines, SetCSValue is given paperidHexstr for position
                                    ' 20 and, when one was produced, the KO1 string for position
                                    ' 18.
                                    LastWriteRcd = SetCSValue(LastWriteRcd, paperidHexstr, 20)
                                    If strKO1str <> "" Then LastWriteRcd = SetCSValue(LastWriteRcd, strKO1str, 18)
                                End If
                                rcdstr = ord("record")
                                numstr = ord("kanja")
                                If Left(LastWriteRcd, 2) = "IY" Then
                                    LastWriteRcd = ConvertExceptionalUnit(LastWriteRcd, dr("SIMONTH"))
                                End If
                                ' SY lines are rewritten only when the ReplaceHaisiByoumei setting
                                ' is positive. fBY_KIGEN chooses between HaisiByoumei and
                                ' HaisiByoumeiFromHB; both receive the EXTRA column and the
                                ' kanjaName left by the most recent NUM line.
                                If Left(LastWriteRcd, 2) = "SY" Then
                                    Dim ReadSettionStr As Integer
                                    ReadSettionStr = ReadSetting("ReplaceHaisiByoumei")
                                    If ReadSettionStr > 0 Then
                                        If fBY_KIGEN Then
                                            LastWriteRcd = HaisiByoumei(LastWriteRcd, kanjaName, Trim(ord("EXTRA")), ord("SIMONTH"))
                                        Else
                                            LastWriteRcd = HaisiByoumeiFromHB(LastWriteRcd, kanjaName, Trim(ord("EXTRA")), ord("SIMONTH"))

                                        End If
                                    End If
                                End If
                                Dim fKO As Boolean
                                fKO = Left(LastWriteRcd, 2) = "HO" Or Left(LastWriteRcd, 2) = "KO"
                                'K レコードは，患者単位にする必要がある．
                                Try
                                    ' With target K, a line identical to the one just written is
                                    ' not written again, and cnt drops by one. LastWriteRec is
                                    ' updated either way, so only consecutive repeats are caught.
                                    If targetRECORD = "K" And LastWriteRec = LastWriteRcd Then
                                        cnt -= 1
                                    Else
                                        WriteToCsv(LastWriteRcd)
                                    End If
                                    LastWriteRec = LastWriteRcd
                                Catch ex As IOException
                                    MessageBox.Show(ex.Message & "処理を中断します")
                                    ' Jumping out of the Using block still disposes the
                                    ' connection, and the count reached so far is returned.
                                    GoTo ChushiReturn
                                End Try
                                LastWriteRcd = ""
                            Case "NUM", "RE2"
                                ' cnt is inserted between Data0 and Data1. For example, with cnt =
                                ' 3 the line becomes Data0 & "3" & Data1 & Data2 & Data3.
                                LastWriteRcd = LastWriteRcd & rcd_Fetus(0) & cnt & rcd_Fetus(1) & rcd_Fetus(2) & rcd_Fetus(3)
                                rcdstr = ord("record")
                                numstr = ord("kanja")
                                If ord("JOB") <> "RE2" AndAlso ord("record") = "RE" And UseHenrei Then
                                    LastWriteRcd = SetCSValue(LastWriteRcd, paperidHexstr, 20)
                                    If strKO1str <> "" Then LastWriteRcd = SetCSValue(LastWriteRcd, strKO1str, 18)
                                End If

                                If ord("JOB") <> "RE2" Then
                                    Try
                                        WriteToCsv(LastWriteRcd)
                                    Catch ex As IOException
                                        MessageBox.Show(ex.Message & "処理を中断します")
                                        GoTo ChushiReturn
                                    End Try
                                End If

                                comma1st = CommaInstr(4, LastWriteRcd)
                                comma2nd = CommaInstr(5, LastWriteRcd)
                                ' kanjaName is taken from between the CommaInstr positions for
                                ' 4 and 5. Later SY records in this loop pass it to HaisiByoumei
                                ' or HaisiByoumeiFromHB.
                                kanjaName = Mid(LastWriteRcd, comma1st + 1, comma2nd - comma1st - 1)
                                ' Every tenth number the status label is updated, and DoEvents
                                ' lets the form repaint during long exports.
                                If cnt Mod 10 = 0 Then
                                    label_status_extImp.Text = "CSVファイルに出力中…　" & cnt & "件"
                                    Application.DoEvents()
                                End If
                                If ord("JOB") <> "RE2" Then LastWriteRcd = ""
                                cnt += 1
                            ' AND rows only add text; nothing is written until a WRT or NUM row
                            ' arrives.
                            Case "AND"
                                LastWriteRcd = LastWriteRcd & rcd_Fetus(0) & rcd_Fetus(1) & rcd_Fetus(2) & rcd_Fetus(3)
                        End Select
                    Loop While ord.Read
                    ' Henrei lines for this header row are written after its detail lines, in ID
                    ' order. rs_henrei is then closed and set to Nothing, so the next header row
                    ' does not write them again.
                    If UseHenrei And (bHenreiKariokiOk Or bSihHenreiKariokiOk) And Not rs_henrei Is Nothing Then
                        If rs_henrei.RecordCount Then
                            rs_henrei.Sort = "ID ASC"
                            rs_henrei.MoveFirst()
                            Do While Not rs_henrei.EOF
                                Try
                                    WriteToCsv(rs_henrei.Fields.Item("rec").Value.ToString)
                                Catch ex As IOException
                                    MessageBox.Show(ex.Message & "処理を中断します")
                                    GoTo ChushiReturn
                                End Try
                                rs_henrei.MoveNext()
                            Loop
                        End If
                        rs_henrei.Close()
                        rs_henrei = Nothing
                    End If
                Else
                    ' When no detail rows exist and bNoMsg is 0, the user is asked whether to skip
                    ' this patient, and No leaves through RETURN_WRITEMS. When bNoMsg is nonzero,
                    ' the row is skipped without a message.
                    If bNoMsg = 0 Then
                        Dim strMsg As String
                        Dim iRET As Integer
                        strMsg = If(yomiCount > 0, Trim(dr("yomi")), "") & "(患者番号=" & dr("kanja") & ")の電算データが " & _
                                    MsDBName & " に存在しないためこの患者の電算レセプトを出力できません。" & vbNewLine & _
                                    "YCのサポートスタッフまで連絡してください。" & vbNewLine & _
                                    "お急ぎの場合には月末計算プログラムで、この患者の診療月 = " & _
                                    GetNenTsukiStr(dr("SIMONTH")) & " 用紙番号=" & dr("paperid") & "のデータを再度計算していただくことでこの問題を回避できる可能性があります。" & _
                                    "この患者をスキップして残りの処理を続けますか？"

                        iRET = MsgBox(strMsg, MsgBoxStyle.YesNo)
                        If iRET = vbNo Then GoTo RETURN_WRITEMS
                    End If
                End If

                ' The reader and command are released once per header row.
                ord.Close()
                o.Dispose()

            Next

        End Using

ChushiReturn:
        WriteMS = cnt - 1

RETURN_WRITEMS:

        ' Both tables of a pair are closed together, since the flag is true only when both were
        ' opened.
        If bHenreiKariokiOk Then
            pantbHRHD.closedb()
            pantbHRHD = Nothing
            pantbHRMS.closedb()
            pantbHRMS = Nothing
        End If
        If bSihHenreiKariokiOk Then
            pantbHRSHD.closedb()
            pantbHRSHD = Nothing
            pantbHRSMS.closedb()
            pantbHRSMS = Nothing
        End If

EXIT_WRITEMS:
    End Function
    ''' <summary>
    ''' Each call opens recdn2khdbg.txt in the current working directory in append mode with
    ''' Shift_JIS encoding, writes one line prefixed with the current time, and closes the file.
    ''' </summary>
    Public Sub Recdn2khLogOut(ByVal msg As String)
        Dim dtm As DateTime
        Dim SaveString As String
        Dim sr As New StreamWriter("recdn2khdbg.txt", True, System.Text.Encoding.GetEncoding("shift_jis"))
        dtm = DateTime.Now
        SaveString = dtm.ToString & " " & msg
        sr.WriteLine(SaveString)
        sr.Close()
        sr.Dispose()
    End Sub
    ''' <summary>
    ''' Forwards to the three-argument WriteMS_DAO with an empty string as the third argument.
    ''' </summary>
    Public Function WriteMS_DAO(ByRef rs_hdr As DAO.Recordset, ByVal MsDBName As String) As Object
        WriteMS_DAO = WriteMS_DAO(rs_hdr, MsDBName, "")
    End Function

End Module
