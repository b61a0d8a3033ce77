' Builds the header and closing lines of the receipt CSV output: the IR/YK information line, the
' GO totals line, and the RS or AS line, each handed to CsvWriter.WriteToCsv. Template text is
' read from the DATA0 to DATA3 columns of a Jet database at a fixed path, matched on values from
' the first row of the caller's table or recordset, and counts and point totals are then filled
' into it. Before each write the shared field rcdstr is set to that line's record identifier, so
' it always holds the type of the latest line. An IOException from writing shows a message box and
' ends the method.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.IO

Module WriteHeaderAndEndRecord
    ''' <summary>
    ''' Module-wide state overwritten on every write: rcdstr gets the record identifier (IR/YK, GO,
    ''' RS or AS), and numstr gets the KANJA value, set only by WriteIR_YK.
    ''' </summary>
    Public rcdstr, numstr As String
	Const HEISEI_START = 1988

    '関数：WriteIR_YK
    '機能：情報部分をレセプトファイルに書き込む
    '戻値：なし
    '1996/4
    Public Function WriteIR_YK(ByVal dt As DataTable, ByVal MsDBName As String, ByVal KokuhoShahoRousai As Integer)

        Dim dr As DataRow
        Dim DBPath As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        Dim SQL_STRING As String
        Dim odr As OleDbDataReader

        ' The connection is opened even when dt is empty; odr then stays Nothing and the later
        ' HasRows check skips the write, so the function returns Nothing.
        Using MyOle As New OleDbConnection(DBPath)
            MyOle.Open()

            ' All key values come from the first row, so every row in dt is assumed to share
            ' SEMONTH, KIKAN and PAPERID.
            If dt.Rows.Count <> 0 Then

                '国保と社保の発行年月は同じなので社保のデータから抽出している
                If KokuhoShahoRousai = 3 Then

                    Dim SIMONTH As String = dt.Rows(0)("SIMONTH")

                    '該当レセプトためのSQL文
                    For Each dr In dt.Rows
                        ' Val compares numerically, so the largest SIMONTH wins regardless of
                        ' string length; with rows "50203" and "50204", SIMONTH ends as "50204".
                        If Val(SIMONTH) < Val(dr("SIMONTH")) Then
                            SIMONTH = dr("SIMONTH")
                        End If
                    Next

                    'レコードセットを取得するSQL文を作成
                    dr = dt.Rows(0)
                    ' Values are concatenated without quotes, so SEMONTH, SIMONTH, KIKAN and
                    ' PAPERID must be numeric columns; MsDBName supplies the table name, not a
                    ' connection string.
                    SQL_STRING = "SELECT * FROM " & MsDBName & " WHERE (SEMONTH = " & dr("semonth") & " AND SIMONTH = " & SIMONTH & " AND KIKAN = " & dr("kikan") & " AND PAPERID = " & dr("paperid") & " AND (RECORD = ""IR"" OR RECORD = ""YK"")) ORDER BY KANJA;"

                Else

                    'レコードセットを取得するSQL文を作成
                    dr = dt.Rows(0)
                    ' Same query as above, but using the first row's own SIMONTH instead of the
                    ' largest one.
                    SQL_STRING = "SELECT * FROM " & MsDBName & " WHERE (SEMONTH = " & dr("semonth") & " AND SIMONTH = " & dr("SIMONTH") & " AND KIKAN = " & dr("kikan") & " AND PAPERID = " & dr("paperid") & " AND (RECORD = ""IR"" OR RECORD = ""YK"")) ORDER BY KANJA;"
                End If

                'OleDbコマンドのセット
                Dim ocmd As OleDbCommand = MyOle.CreateCommand
                ocmd.CommandText = SQL_STRING     'SQL文
                odr = ocmd.ExecuteReader      'データリーダーの生成
                ocmd.Dispose()
            End If

            Dim strng(5) As String      '格納配列
            Dim s_np As String
            If Not odr Is Nothing AndAlso odr.HasRows Then
                ' Only the first row is read, so each call writes exactly one line: whichever IR
                ' or YK row sorts first by KANJA.
                odr.Read()

                '格納配列のセット
                strng(0) = Trim(CStr(odr("data0")))
                strng(1) = Trim(CStr(odr("Data1")))
                strng(2) = Trim(CStr(odr("Data2")))
                strng(3) = Trim(CStr(odr("Data3")))

                '配列を文字列に変換
                s_np = strng(0) & strng(1) & strng(2) & strng(3)

                ' The identifiers are stored before the write, so they stay set even if the write
                ' fails.
                rcdstr = CStr(odr("record"))    'レコード識別をカット
                numstr = CStr(odr("kanja"))

                Try
                    'ファイル書き込み
                    CsvWriter.WriteToCsv(s_np)
                Catch exioe As System.IO.IOException
                    MessageBox.Show(exioe.Message + "処理を中断します")
                    odr.Close()

                    ' The reader is closed before returning the exception; on success the function
                    ' falls through and returns Nothing.
                    Return exioe
                End Try
                'リーダークローズ
                odr.Close()
            End If
        End Using
    End Function

    '関数：WriteGO
    '機能：診療報酬請求書をカウントするため別のrecordsetを必要とする G0レコードを組み立てる
    '     そして書き込む
    '戻値：なし
    '機能説明：無し
    '1996/2 (1996/3 for ENS)

    Public Function WriteGO(ByVal dt As DataTable)

        ' Only the first four slots are filled and joined into the output line.
        Dim s_go(5) As String
        Dim tosu, tensuu, j As Integer
        Dim dr As DataRow

        tosu = 0
        tensuu = 0    'KIKAN中の点数

        s_go(0) = "GO"

        ' An empty table skips counting and writes "GO,0,0,99".
        If dt.Rows.Count = 0 Then GoTo 12

        '記録条件をsortする
        For j = 0 To dt.Rows.Count - 1
            dr = dt.Rows(j)

            ' Each row adds one per active scheme flag (hohdl or ROHDL counted once, then ko1hdl,
            ' ko2hdl, KO3HDL), so a row adds 0 to 4; a row with hohdl and ko1hdl set adds 2.
            If dr("hohdl") Or dr("ROHDL") Then
                '法
                tosu = tosu + 1
            End If

            If dr("ko1hdl") Then
                '２期　非常に悲しいですが
                tosu = tosu + 1
            End If


            If dr("ko2hdl") Then
                '高額療養費
                tosu = tosu + 1
            End If


            If dr("KO3HDL") Then
                tosu = tosu + 1
            End If

            ' Only one point value is taken per row, in priority ROTEN, HOTEN, then KO3TEN or
            ' KO1TEN; a row with only ko2hdl set adds no points. Example: ROHDL and hohdl both set
            ' with ROTEN 800 and HOTEN 900 adds 800.
            If dr("ROHDL") Then
                '公費で老人の請求
                tensuu = tensuu + dr("ROTEN")
            ElseIf dr("hohdl") Then
                tensuu = tensuu + dr("HOTEN")
            ElseIf dr("ko1hdl") Then
                If dr("KO3HDL") Then
                    tensuu = tensuu + dr("KO3TEN")
                Else
                    tensuu = tensuu + dr("KO1TEN")
                End If
            End If

        Next

12:
        s_go(1) = CStr(tosu)             '制度の数
        s_go(2) = CStr(tensuu)         '合計点数
        s_go(3) = CStr(99)                 '認識番号

        Dim s_np As String
        '配列を文字列に変換
        s_np = s_go(0) & "," & s_go(1) & "," & s_go(2) & "," & s_go(3)
        'set identifier
        rcdstr = "GO"

        Try
            'ファイル書き込み
            CsvWriter.WriteToCsv(s_np)
        Catch exioe As System.IO.IOException
            MessageBox.Show(exioe.Message + "処理を中断します")
            ' On a write failure the IOException itself is returned.
            Return exioe
        End Try

    End Function

    '関数：WriteRS
    '機能：RSレコードを作る
    '戻値：なし
    '機能説明：無し
    'ENS to DRSを考慮

    Public Function WriteRS(ByVal kantokusho As String, ByVal rs_hdr As DAO.Recordset, ByVal khmsName As String)

        Dim rtn As New List(Of String)
        Dim MsDBName As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"

        ' The header values for the query come from the first record, so the caller's current
        ' position does not matter.
        rs_hdr.MoveFirst()

        Dim as_rec As Boolean = False
        Dim SQL_STRING As String

        ' PAPERID 139 selects the AS template and marks the output as an AS line; any other value
        ' uses the RS template.
        If rs_hdr("paperid").Value = 139 Then
            SQL_STRING = "SELECT SEMONTH, DATA0, DATA1, DATA2, DATA3 FROM " & khmsName & " WHERE (RECORD = ""AS"") AND (SEMONTH = " & rs_hdr("semonth").Value & " AND SIMONTH = " & rs_hdr("SIMONTH").Value & " AND KIKAN = " & rs_hdr("kikan").Value & " AND KANJA = " & rs_hdr("kanja").Value & " AND PAPERID = " & rs_hdr("paperid").Value & " AND HOHDL = " & rs_hdr("hohdl").Value & " AND ROHDL = " & rs_hdr("ROHDL").Value & " AND KO1HDL = " & rs_hdr("ko1hdl").Value & " AND KO2HDL = " & rs_hdr("ko2hdl").Value & " ) ORDER BY NUM;"
            as_rec = True
        Else
            SQL_STRING = "SELECT SEMONTH, DATA0, DATA1, DATA2, DATA3 FROM " & khmsName & " WHERE (RECORD = ""RS"") AND (SEMONTH = " & rs_hdr("semonth").Value & " AND SIMONTH = " & rs_hdr("SIMONTH").Value & " AND KIKAN = " & rs_hdr("kikan").Value & " AND KANJA = " & rs_hdr("kanja").Value & " AND PAPERID = " & rs_hdr("paperid").Value & " AND HOHDL = " & rs_hdr("hohdl").Value & " AND ROHDL = " & rs_hdr("ROHDL").Value & " AND KO1HDL = " & rs_hdr("ko1hdl").Value & " AND KO2HDL = " & rs_hdr("ko2hdl").Value & " ) ORDER BY NUM;"
        End If

        ' The drs.ini setting RecednSeirekiRousai defaults to 1 when absent, which allows the
        ' YYYYMM date form below.
        Dim seirekiRousai As Integer = DRSGetProfileInt("drs.ini", "getu", "RecednSeirekiRousai", 1)
        '読み込み
        Using Conn As New OleDbConnection(MsDBName)
            Try
                'ＳＱＬ構文
                Dim SqlCmd As New OleDbCommand(SQL_STRING, Conn)

                ' データベースを開く
                Conn.Open()

                'データリーダーにデータをセット
                Dim dr As OleDbDataReader = SqlCmd.ExecuteReader()

                '改行と復帰を削除
                Dim readstr As String = ""
                ' Only the first template row, in NUM order, is used; Exit While leaves the reader
                ' positioned on that row.
                While dr.Read
                    readstr = dr("DATA0").ToString.Trim + dr("DATA1").ToString.Trim + dr("DATA2").ToString.Trim + dr("DATA3").ToString.Trim
                    Exit While
                End While
                ' CR and LF are removed so the joined template becomes a single line before it is
                ' split on commas.
                readstr = readstr.Replace(Chr(13), "").Replace(Chr(10), "")
                ' If no template row matched, or its text was blank, nothing is written and rcdstr
                ' is left unchanged.
                If readstr = "" Then
                    Exit Function
                End If

                '文字列分割
                Dim orgStr() As String = readstr.Split(",")

                ' SEMONTH is read from the row the loop stopped on; the YYYYMM form is used only
                ' when SEMONTH is 50205 or more and the ini setting is 1, otherwise the GYYMM
                ' form. Both forms end with today's two-digit day.
                If Integer.Parse(dr("SEMONTH").ToString) >= 50205 And seirekiRousai = 1 Then
                    '行での施術にする場合(2005/2から)
                    orgStr(2) = MakeRecordSet.MakeYYYYMMStr(DateAndTime.Today.Year, DateAndTime.Today.Month) & DateAndTime.Today.ToString("dd")
                Else
                    '西暦にする必要はない場合（必ずしも既存のカーソルが元号で始まるとは限らないのがポイント）
                    orgStr(2) = MakeRecordSet.MakeGYYMMStr(DateAndTime.Today.Year, DateAndTime.Today.Month) & DateAndTime.Today.ToString("dd")
                End If
                '文字列を追加
                Dim tennnuu As Integer = 0
                Dim RsrecCount As Integer = 0
                ' Every header record is visited, and its HOTEN is summed into field 10 and the
                ' record count into field 11; the recordset is left at EOF afterwards.
                If rs_hdr.RecordCount <> 0 Then
                    rs_hdr.MoveFirst()
                    While Not rs_hdr.EOF
                        RsrecCount = RsrecCount + 1
                        tennnuu = tennnuu + rs_hdr("HOTEN").Value
                        rs_hdr.MoveNext()
                    End While
                End If
                ' Example: three records with HOTEN 100, 250 and 0 give fields 10 and 11 the
                ' values "350" and "3".
                orgStr(10) = CStr(tennnuu)
                orgStr(11) = CStr(RsrecCount)

                If as_rec Then
                    orgStr(12) = ""
                Else
                    orgStr(12) = CStr(99)
                End If

                ' The template must split into at least 13 fields, or the field assignments above
                ' fail; fields past index 12 are dropped from the output.
                Dim s_np As String = String.Join(",", orgStr, 0, 13)

                '識別子セット
                If as_rec Then
                    rcdstr = "AS"
                Else
                    rcdstr = "RS"
                End If

                Try
                    'ファイル書き込み
                    CsvWriter.WriteToCsv(s_np)
                Catch exioe As System.IO.IOException
                    MessageBox.Show(exioe.Message + "処理を中断します")
                    Exit Function
                End Try

            Finally
                ' The connection is closed even when Exit Function leaves from inside the Try.
                Conn.Close()
            End Try
        End Using

        ' An empty list is returned on success, and Nothing after a write failure or with no template row.
        Return rtn

    End Function

    '関数：WriteRS
    '機能：RSレコードを作る
    '戻値：なし
    '機能説明：無し
    'ENS to DRSを考慮

    Public Function WriteRS(ByVal kantokusho As String, ByVal dt As DataTable, ByVal khmsName As String)

        Dim MsDBName As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"

        Dim as_rec As Boolean = False
        Dim SQL_STRING As String

        ' dt must contain at least one row, because the first row is read before any count check.
        If dt.Rows(0)("paperid") = 139 Then
            as_rec = True
            ' The AS and RS queries are keyed on the same nine first-row values as the recordset
            ' overload, with no SEMONTH column selected.
            SQL_STRING = "SELECT DATA0, DATA1, DATA2, DATA3 FROM " & khmsName & " WHERE (RECORD = ""AS"") AND (SEMONTH = " & dt.Rows(0)("semonth") & " AND SIMONTH = " & dt.Rows(0)("SIMONTH") & " AND KIKAN = " & dt.Rows(0)("kikan") & " AND KANJA = " & dt.Rows(0)("kanja") & " AND PAPERID = " & dt.Rows(0)("paperid") & " AND HOHDL = " & dt.Rows(0)("hohdl") & " AND ROHDL = " & dt.Rows(0)("ROHDL") & " AND KO1HDL = " & dt.Rows(0)("ko1hdl") & " AND KO2HDL = " & dt.Rows(0)("ko2hdl") & " ) ORDER BY NUM;"
        Else
            SQL_STRING = "SELECT DATA0, DATA1, DATA2, DATA3 FROM " & khmsName & " WHERE (RECORD = ""RS"") AND (SEMONTH = " & dt.Rows(0)("semonth") & " AND SIMONTH = " & dt.Rows(0)("SIMONTH") & " AND KIKAN = " & dt.Rows(0)("kikan") & " AND KANJA = " & dt.Rows(0)("kanja") & " AND PAPERID = " & dt.Rows(0)("paperid") & " AND HOHDL = " & dt.Rows(0)("hohdl") & " AND ROHDL = " & dt.Rows(0)("ROHDL") & " AND KO1HDL = " & dt.Rows(0)("ko1hdl") & " AND KO2HDL = " & dt.Rows(0)("ko2hdl") & " ) ORDER BY NUM;"
        End If

        Dim rtn As New List(Of String)

        '読み込み
        Using Conn As New OleDbConnection(MsDBName)
            Try
                'ＳＱＬ構文
                Dim SqlCmd As New OleDbCommand(SQL_STRING, Conn)

                ' データベースを開く
                Conn.Open()

                'データリーダーにデータをセット
                Dim dr As OleDbDataReader = SqlCmd.ExecuteReader()

                '改行と復帰を削除
                Dim readstr As String = ""
                While dr.Read
                    readstr = dr("DATA0").ToString.Trim + dr("DATA1").ToString.Trim + dr("DATA2").ToString.Trim + dr("DATA3").ToString.Trim
                    Exit While
                End While
                readstr = readstr.Replace(Chr(13), "").Replace(Chr(10), "")
                If readstr = "" Then
                    Exit Function
                End If

                '文字列分割
                Dim orgStr() As String = readstr.Split(",")

                ' Unlike the recordset overload, this one always uses the GYYMM form with no ini
                ' or SEMONTH check.
                orgStr(2) = MakeRecordSet.MakeGYYMMStr(DateAndTime.Today.Year, DateAndTime.Today.Month) & DateAndTime.Today.ToString("dd")

                '文字列を追加
                Dim i As Integer = 0
                Dim tennnuu As Integer = 0
                Dim RsrecCount As Integer = 0
                ' Field 11 becomes the number of rows in dt and field 10 the sum of their HOTEN
                ' values.
                If dt.Rows.Count <> 0 Then
                    For i = 0 To dt.Rows.Count - 1
                        Dim dr2 As DataRow = dt.Rows(i)
                        RsrecCount = RsrecCount + 1
                        tennnuu = tennnuu + dr2("HOTEN")
                    Next
                End If

                orgStr(10) = CStr(tennnuu)
                orgStr(11) = CStr(RsrecCount)

                If as_rec Then
                    orgStr(12) = ""
                Else
                    orgStr(12) = CStr(99)
                End If

                ' The same 13-field rule applies: AS lines end with an empty field and RS lines
                ' end with "99".
                Dim s_np As String = String.Join(",", orgStr, 0, 13)

                If as_rec Then
                    rcdstr = "AS"
                Else
                    rcdstr = "RS"
                End If

                Try
                    'ファイル書き込み
                    CsvWriter.WriteToCsv(s_np)
                Catch exioe As System.IO.IOException
                    MessageBox.Show(exioe.Message + "処理を中断します")
                    Exit Function
                End Try

            Finally
                Conn.Close()
            End Try
        End Using

        Return rtn

    End Function


    ''' <summary>
    ''' Counts schemes per row exactly as WriteGO does, but takes the total points from the
    ''' ch_AllRece query instead of from dt.
    ''' </summary>
    Public Function WriteGOUsingEachRecord(ByVal dt As DataTable)

        Dim s_go(5) As String
        Dim tosu, tensuu, j As Integer
        Dim dr As DataRow

        tosu = 0
        tensuu = 0    'KIKAN中の点数

        s_go(0) = "GO"

        ' An empty table still runs the points query, so only the scheme count is forced to 0.
        If dt.Rows.Count = 0 Then GoTo 12

        '記録条件をsortする
        For j = 0 To dt.Rows.Count - 1
            dr = dt.Rows(j)

            If dr("hohdl") Or dr("ROHDL") Then
                '法
                tosu = tosu + 1
            End If

            If dr("ko1hdl") Then
                '２期　非常に悲しいですが
                tosu = tosu + 1
            End If


            If dr("ko2hdl") Then
                '高額療養費
                tosu = tosu + 1
            End If


            If dr("KO3HDL") Then
                tosu = tosu + 1
            End If

        Next

12:
        'ここで総点数を求めるSQL
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
        Dim SQL_STRING As String           'SQL文
        ' There is no Catch here, so a database error propagates to the caller after the
        ' connection is disposed and no GO line is written.
        Try
            Conn.Open()

            SQL_STRING = "SELECT * FROM ch_AllRece"
            Dim ocmd As OleDbCommand = Conn.CreateCommand
            ocmd.CommandText = SQL_STRING     'SQL文
            Dim odr As OleDbDataReader = ocmd.ExecuteReader      'データリーダーの生成

            If odr.HasRows Then
                While odr.Read()
                    ' Every row of ch_AllRece is summed, independent of which rows are in dt; the
                    ' 点数 values must be numeric and non-null for the addition.
                    tensuu = tensuu + odr("点数")
                End While
            End If
            odr.Close()
            ocmd.Dispose()

        Finally
            'データベースの切断
            If (Not Conn Is Nothing) Then
                Call Conn.Dispose()
            End If
        End Try

        s_go(1) = CStr(tosu)             '制度の数
        s_go(2) = CStr(tensuu)         '合計点数
        s_go(3) = CStr(99)                 '認識番号

        Dim s_np As String
        '配列を文字列に変換
        s_np = s_go(0) & "," & s_go(1) & "," & s_go(2) & "," & s_go(3)
        'set identifier
        rcdstr = "GO"

        Try
            'ファイル書き込み
            CsvWriter.WriteToCsv(s_np)
        Catch exioe As System.IO.IOException
            MessageBox.Show(exioe.Message + "処理を中断します")
            ' As in WriteGO, a write failure returns the IOException and success returns Nothing.
            Return exioe
        End Try

    End Function

End Module
