' Helpers for building the detail records of the electronic claim data. They rewrite individual
' comma-separated fields of a record line, swap an abolished disease code for the uncoded-disease
' code and log it, and divide a drug quantity by a conversion rate looked up for the claim month.
' They also open and close the shared master table object held in bymaste_obj. CheckSeikyuTensu
' scans a per-form dbf for records of the claim month and reports what it finds through
' MakeErrorLogTbl error codes 20, 22 or 23.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Module WriteDetailRecord

    '廃止されている傷病名を未コード化傷病名に差し替える
    Private Function ReplaceHaisiByoumei(ByVal strSY As String, ByVal strKanjaName As String, ByVal strByoumei As String, ByVal strHaisiDate As String) As String
        Dim spos As Integer
        Dim strNewSY As String
        Dim strOrgKoumoku As String
        Dim msg As String

        ' Keeps the seven characters from position 4, the old code, for the log message before the
        ' Mid statement overwrites that span in place; the statement writes at most seven
        ' characters.
        strOrgKoumoku = Microsoft.VisualBasic.Mid(strSY, 4, 7)
        Mid(strSY, 4, 7) = "00009999"
        ' The new record is the text up to the position CommaInstr gives for 4, then a comma and
        ' the trimmed name, then the rest from the position it gives for 6, so whatever lay
        ' between those two positions is dropped.
        spos = CsvWriter.CommaInstr(4, strSY)
        strNewSY = Microsoft.VisualBasic.Left(strSY, spos)
        strNewSY = strNewSY & "," & Trim(strByoumei)
        spos = CsvWriter.CommaInstr(6, strSY)
        strNewSY = strNewSY & Microsoft.VisualBasic.Right(strSY, Len(strSY) - spos + 1)
        ' strHaisiDate is read as yyyymmdd: characters 1-4, 5-6 and 7-8 become year, month and
        ' day.
        msg = "患者「" & strKanjaName & "」（患者番号：" & WriteHeaderAndEndRecord.numstr & _
              "）の傷病名「" & strByoumei & "」（傷病名コード：" & strOrgKoumoku & _
              "）は、" & Mid(strHaisiDate, 1, 4) & "年" & Mid(strHaisiDate, 5, 2) & "月" & Mid(strHaisiDate, 7, 2) & _
              "日をもって廃止されています。レセ電算請求データでは、未コード化傷病名として差し替えましたので、そのままご提出いただけます。"
        ' Logged under code 17, while the caller receives the rewritten record.
        Call MakeErrorLogTbl(msg, "", 17)
        ReplaceHaisiByoumei = strNewSY

    End Function
    '特殊薬剤単位への換算を行う
    'Called by WriteDetailRecord
    Private Function ConvertExceptionalUnit(ByVal s As String, ByVal SIMONTH As String) As String
        Dim strCode As String
        Dim dKansann As Double
        Dim strSQL As String
        Dim strFrom As String
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader

        ' Field 4 holds the drug code; an empty code returns the record unchanged without opening
        ' the database.
        strCode = ch_ErrorCheckUtil.ch_YCsplit(s, 4)
        If Len(strCode) = 0 Then
            ConvertExceptionalUnit = s

            Exit Function

        End If
        ' The first day of the claim month goes into the SQL text as an eight-digit number that
        ' must fall within the row's [FROM]..[TO] range; only the code is passed as a parameter.
        strFrom = ch_ErrorCheckUtil.GetSeirekiStr(SIMONTH) & "01"
        strSQL = "SELECT * FROM tblExceptionalUnit WHERE (電算化コード = ?" & _
                " AND [FROM] <= " & strFrom & " AND " & strFrom & " <= [TO])"

        Using conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            conn.Open()
            cmd = conn.CreateCommand()
            cmd.CommandText = strSQL
            cmd.Parameters.AddWithValue("@code", CDbl(strCode))
            rs = cmd.ExecuteReader()
            ' Only the first matching row is used.
            If rs.HasRows Then
                rs.Read()
                'データベースの「換算方法」フィールドは単位を変換する数値がかかれている(「÷15」など)
                'これだと不明なので、テーブルに変換率を表す数値を書いていただき
                '実質的にそれで割る処理とする。
                dKansann = ch_ErrorCheckUtil.ch_YCsplit(s, 5)
                ' Example: a quantity of 30 with 換算率 15 gives 2, written as "2.00000".
                dKansann = dKansann / rs.Item("換算率")
                ' Replaces the text between the positions CommaInstr gives for 4 and 5, the
                ' quantity field, with the quotient at five decimal places.
                s = Microsoft.VisualBasic.Left(s, CsvWriter.CommaInstr(4, s)) & Format(dKansann, "#####.00000") & Microsoft.VisualBasic.Right(s, Len(s) - CsvWriter.CommaInstr(5, s) + 1)
            End If
            rs.Close()
            cmd.Dispose()
        End Using

        ConvertExceptionalUnit = s

    End Function
    ''' <summary>
    ''' Replaces field idx, counted from 0, with data. Example: "a,b,c" with idx 1: Spos stops at
    ''' the first comma (2), i finds the next comma (4), giving "a,X,c".
    ''' </summary>
    Public Function SetCSValue(ByVal ls As String, ByVal data As String, ByVal idx As Integer) As String
        Dim rtns As String
        Dim i As Integer
        Dim Spos As Integer

        rtns = ""
        Spos = 0
        For i = 1 To idx
            Spos = Henrei.InstrPantb(Spos + 1, ls, ",")
        Next i
        i = Henrei.InstrPantb(Spos + 1, ls, ",")
        ' A 0 from InstrPantb means no comma follows, so the target was the last field and nothing
        ' is appended after data.
        If i = 0 Then
            rtns = Microsoft.VisualBasic.Left(ls, Spos) & data
        Else
            rtns = Microsoft.VisualBasic.Left(ls, Spos) & data & Microsoft.VisualBasic.Right(ls, Len(ls) - i + 1)
        End If
        SetCSValue = rtns
    End Function
    Public Function ConvertToHex(ByRef strSRC As String) As String
        Dim Flen As Integer
        Dim i As Integer
        Dim rtns As String

        Flen = Len(strSRC)
        rtns = ""
        For i = 1 To Flen
            ' No zero padding: "A" gives "41", but a character code below 16 gives one digit, so
            ' the output cannot be split back into characters.
            rtns = rtns & Hex(Asc(Mid(strSRC, i, 1)))
        Next
        ConvertToHex = rtns
    End Function
    Public Sub openByMaste()
        Dim ret As Integer
        Dim retindex As Integer
        Dim strFields As String

        ' Closing any previous handle first keeps repeated calls from leaving two open tables.
        If Not bymaste_obj Is Nothing Then
            ret = bymaste_obj.closedb() '２重をｍ防ぐため
        End If
        bymaste_obj = PantbWrapper.CreatePantb()
        ret = bymaste_obj.opendb("by_maste.dbf", "BYMDENCD.NDX")
        retindex = bymaste_obj.attachindex("BYMDENCD.NDX")
        ' A failed open or a failed index attach releases the handle; the exception is raised only
        ' when messages are enabled.
        If ret <> 0 Or retindex <> 0 Then
            ret = bymaste_obj.closedb()
            bymaste_obj = Nothing
            If ImportFromDB.bNoMsg = False Then
                Throw New Exception("全件マスタの読み込みに失敗しました。プログラムを終了します。")
            End If
        End If

        strFields = bymaste_obj.getfieldinfo()
        ' Substring test on the field list; fBY_KIGEN records whether the master has that column.
        If InStr(1, strFields, "BY_KIGEN") > 0 Then fBY_KIGEN = True Else fBY_KIGEN = False

    End Sub

    Private Sub closeByMaste()

        If Not bymaste_obj Is Nothing Then
            Dim ret As Integer
            ret = bymaste_obj.closedb()
        End If
        ' Cleared even when already Nothing, so repeated calls change nothing.
        bymaste_obj = Nothing
    End Sub


    '請求点数のチェックを行い、該当件数を返す
    'Call元 WriteDetailRecord(ここのみ)
    Private Function CheckSeikyuTensu(ByRef str As String, ByRef pidnum As Integer, ByRef tuki As Integer, ByRef paperid As Integer)
        Dim TEKYO As String
        Dim y As Integer
        Dim mm As Integer

        Dim i As Integer
        Dim obj As Object
        Dim rc As Integer
        Dim getlines As String
        Dim FileName As String
        Dim s As String
        Dim retCount As Integer
        Dim fDetail_Match As Boolean
        Dim fListed As Boolean
        Dim mayhalf_tksTekyo As String
        Dim half_tksTekyo As String
        Dim fHasTekyo As Boolean

        ' tuki is yymm plus 40000. Example: 41505 gives ym 1505, y 15, mm 5; CInt rounding cannot
        ' carry into the year because the fraction is at most .12.
        Dim ym As Integer = Integer.Parse(CStr(tuki)) - 40000
        y = CInt(ym / 100)
        mm = ym - y * 100
        Dim soute As Integer = (y + HEISEI_START - 1985) * 12

        Dim mm_index As Integer = mm - 1

        ' Counts months from January 1985 for year y + HEISEI_START: 2003 month 5 gives 18 * 12 +
        ' 4 = 220, and records are matched on this text in field 17.
        Dim keeptuki As String = (soute + mm_index).ToString

        TEKYO = ch_ErrorCheckUtil.ch_YCsplit(str, 6)

        Call ChangeDirToWin3()
        obj = PantbWrapper.GetGlobalPantb()

        If obj Is Nothing Then
            If ImportFromDB.bNoMsg = False Then
                MsgBox("汎用テーブルオブジェクトが作成できません。処理を中止します。サポートに連絡してください。")
            End If
            ' Sets the abort flag and returns without a count.
            ch_ErrorCheckMain.flag_Chudan = 1

            Exit Function

        End If
        FileName = "rdtrc00" & paperid.ToString & ".dbf"
        obj.opendb(FileName, "")
        ' Select(1) yields the first batch size and Select(2) the next one; a full batch of 1024
        ' triggers another fetch, and any smaller batch ends the loop.
        rc = obj.Select(1)
        obj.Movetop()
        fDetail_Match = False
        fHasTekyo = False
        fListed = False
        Do While rc <> 0
            For i = 0 To rc - 1
                getlines = obj.getfields
                obj.MoveNext()
                s = Microsoft.VisualBasic.Left(getlines, 1)
                ' Rows starting with "*" and empty rows are skipped.
                If s = "*" Or Len(getlines) = 0 Then GoTo NEXT_RECTYPE_FILTER
                s = ch_ErrorCheckUtil.ch_YCsplit(getlines, 17)
                ' Substring test; every record of the month counts toward retCount, whichever
                ' patient it belongs to.
                If s.IndexOf(keeptuki) <> -1 Then
                    fHasTekyo = True
                    retCount = retCount + 1
                    s = ch_ErrorCheckUtil.ch_YCsplit(getlines, 1)
                    ' The patient number is the field's value, its last word ("NAME TYPE SIZE value"),
                    ' compared whole.
                    If Val(TrimChar(Mid(s, InStrRev(s, " ") + 1), """")) = pidnum Then
                        fDetail_Match = True
                        If Microsoft.VisualBasic.Left(str, 2) = "HO" Then
                            half_tksTekyo = ch_ErrorCheckUtil.ch_YCsplit(getlines, 10)
                        Else
                            half_tksTekyo = ch_ErrorCheckUtil.ch_YCsplit(getlines, 11)
                        End If

                        s = ch_ErrorCheckUtil.ch_YCsplit(getlines, 10)
                        ' If field 10 contains the whole TEKYO text, the entry counts as listed;
                        ' otherwise a tail of field 10 is kept, and a later matching record
                        ' overwrites it.
                        If s.IndexOf(TEKYO) <> -1 Then
                            fListed = True
                        Else
                            Dim ss As Integer = s.IndexOf("""")
                            Dim ln As Integer = TEKYO.Length
                            ' Requires field 10 to hold a double quote followed by at least eight
                            ' more characters; otherwise Substring throws. A TEKYO longer than
                            ' those nine characters keeps all nine.
                            mayhalf_tksTekyo = s.Substring(ss, 9)
                            ' Example: for field 10 starting "ABCDEFGH and a four-character TEKYO,
                            ' the nine characters from the quote end in "EFGH", which is kept.
                            mayhalf_tksTekyo = mayhalf_tksTekyo.Substring(mayhalf_tksTekyo.Length - Math.Min(ln, 9))

                        End If
                    End If
                End If
NEXT_RECTYPE_FILTER:
            Next i
            If rc = 1024 Then
                rc = obj.Select(2)
                If rc Then
                    obj.Movetop()
                End If
            Else
                rc = 0
            End If
        Loop

        ' Error 20 is logged only when a record for this patient exists and none of its records
        ' contained TEKYO; signal is the tail kept from the last one.
        If fDetail_Match = True And fListed = False Then
            Dim signal As String = mayhalf_tksTekyo
            'レコード中に存在するのは傷病名での差し換え文字列「＊＊＊＊＊＊」であって'全文ではないため
            'それを含む、請求摘要。データとしては「請求摘要」であるが内容は傷病名とある。
            MakeErrorLogTbl(TEKYO, signal, 20)
        End If
        ' Code 22 means the month has records but none for this patient; code 23 means the month
        ' has none at all and is logged with the western year and month.
        If fHasTekyo Then
            If fDetail_Match = False Then
                MakeErrorLogTbl("", "", 22)

            End If
        Else
            MakeErrorLogTbl((y + HEISEI_START).ToString, (mm).ToString, 23)
        End If
        obj.closedb()
        obj = Nothing
        ' The function declares no return type, so the count comes back as Object.
        CheckSeikyuTensu = retCount
    End Function
End Module
