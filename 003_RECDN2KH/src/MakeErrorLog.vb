' Turns numbered error codes from record checks into Japanese messages for the user. The messages
' go either to a text log or into a row of an error table in an Access database. MakeErrorLogfile
' handles codes 1–15. MakeErrorLogTbl handles codes 1–29 and splits each message into a summary, a
' detail and an instruction, plus a rule number. Both read numstr, shown as the patient number,
' and some also read rcdstr at call time, so these must hold the current record's values before a
' call. Atoshimatsu only writes a failure text to the status labels of two forms.
Option Strict Off
Option Explicit On
Module MakeErrorLog
    ''' <summary>
    ''' Name of the error table. It is used both in the SELECT text and as the table that
    ''' OpenDataTable loads, so changing it affects both.
    ''' </summary>
    Public Const erlogtbl_makeFD As String = "ErLogTbl_makeFD2"

    ''' <summary>
    ''' Appends one message for errorshurui to receErrorlog.txt in the current directory and returns
    ''' 1. targetstr is the string where the problem was found and hitstr is the offending
    ''' character, for the codes whose text includes them.
    ''' </summary>
    Public Function MakeErrorLogfile(ByVal targetstr As String, ByVal hitstr As String, ByVal errorshurui As Integer) As Integer
        Dim nowtime As String
        Dim rv As Integer
        Dim felog As String  'エラー内容を出力する
        Dim filenum As Integer
        ' Dir returns an empty string when no file matches, so the time header is written only
        ' once, when the file is first created. Later calls only append.
        If Dir("receErrorlog.txt") = "" Then
            filenum = FreeFile()
            FileOpen(filenum, "receErrorlog.txt", OpenMode.Append)
            ' With Option Strict Off, the Date from Now is turned into text in the current
            ' culture's format.
            nowtime = Now
            Print(filenum, nowtime)
            FileClose(filenum)
        End If
        ' The file is opened again even right after it was created, so the header and the message
        ' are written by separate opens, both in append mode.
        filenum = FreeFile()
        FileOpen(filenum, "receErrorlog.txt", OpenMode.Append)
        ' Print adds no line break, so each message starts with vbCrLf to move past the header or
        ' the previous entry. For example, code 10 writes a new line saying the TO record's
        ' material name exceeded 40 bytes, then the string itself, then that everything from byte
        ' 41 on was removed.
        Select Case errorshurui
            Case 1
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "の記号番号「" + targetstr + "」に空白文字が含まれていました。削除しましたのでそのままご提出下さい。"
            Case 2
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "の情報にJIS規格外文字「" + hitstr + "」が含まれていました。空白文字に変換しました。修正の上､再度書き込みして下さい｡" + vbCrLf + "レコード識別情報：" + rcdstr + Space(3) + "この文字の検出された文字列：" + targetstr
            Case 3
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "の情報にJIS規格外文字「" + hitstr + "」が含まれていました。削除しました。修正の上､再度書き込みして下さい｡" + vbCrLf + "レコード識別情報：" + rcdstr + Space(3) + "この文字の検出された文字列：" + targetstr
            Case 4
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "の患者氏名「" + targetstr + "」の姓名間に空白文字がありません。再度書き込みして下さい。"
            Case 5
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "の患者氏名「" + targetstr + "」に連続した空白文字が含まれていました。片方を削除しましたので、そのままご提出下さい。"
            Case 6
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "の患者氏名「" + targetstr + "」にJIS規格外文字「" + hitstr + "」が含まれていました。フリガナに変換しましたのでそのままご提出下さい。"
            Case 7
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "の患者氏名「" + targetstr + "」にJIS規格外文字「" + hitstr + "」が含まれていました。修正の上、再度書き込みして下さい。"
            Case 8
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "の保険者番号が未入力です。修正の上、再度書き込みして下さい。"
            Case 9
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "のCOレコードのコメント文字データに半角文字が混ざっています。" & vbCrLf & "コメント文が長すぎる可能性があります。" + vbCrLf + "当該コメント文：" + targetstr + vbCrLf + "コメントを短く直し、再度書き込みして下さい。"
            Case 10
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "のTOレコードの特定器材名称が40バイトを超えていました。" & vbCrLf + "当該文字列：" + targetstr & vbCrLf & "41バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 11
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "のCOレコードのコメント文字データが76バイトを超えていました。" & vbCrLf + "当該コメント文：" + targetstr & vbCrLf & "77バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 12
                felog = vbCrLf & "患者番号：" + numstr + Space(1) + "のSYレコードの傷病名称が40バイトを超えていました。" & vbCrLf + "当該文字列：" + targetstr + vbCrLf + "41バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 13
                ' Code 13 concerns the facility name, so unlike the other codes its text names no
                ' patient.
                felog = vbCrLf + "医療機関名称が40バイトを超えていました。" + vbCrLf + "当該文字列：" + targetstr + vbCrLf + "41バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 14
                felog = vbCrLf + "患者番号：" + numstr + Space(1) + "の患者氏名「" + targetstr + "」が40バイトを超えていました。" + vbCrLf + "フリガナに変換しましたのでそのままご提出いただけます。"
            Case 15
                felog = vbCrLf + "患者番号：" + numstr + Space(1) + "の患者氏名「" + targetstr + "」が40バイトを超えていました。" + vbCrLf + "41バイト目以降を削除いたしましたので、そのままご提出いただけます。"

        End Select

        Print(filenum, felog)
        FileClose(filenum)
        ' Every path that reaches this line returns 1. A failing open or write raises an exception
        ' instead of returning.
        rv = 1
        MakeErrorLogfile = rv
    End Function

    ''' <summary>
    ''' Both status labels, of the open forms where they are open, get the failure text in black.
    ''' rv is never assigned, so this returns 0.
    ''' </summary>
    Function Atoshimatsu() As Integer
        Dim rv As Integer
        ' If returns the form that OpenForms finds by that name, otherwise a new instance that is
        ' never shown, so the label writes below always have a target. Option Strict Off lets the
        ' Form be assigned to the FileDisk variable.
        Dim fd As FileDisk = If(Application.OpenForms("FileDisk"), New FileDisk)
        Dim fdmon As FDoutMonths = If(Application.OpenForms("FDoutMonths"), New FDoutMonths)
        fd.label_status.ForeColor = System.Drawing.Color.Black
        fd.label_status.Text = "CSVファイル出力に失敗しました。"
        fdmon.label_status.ForeColor = System.Drawing.Color.Black
        fdmon.label_status.Text = "CSVファイル出力に失敗しました。"
        Return rv
    End Function

    '' フォームに渡されるエラー情報をエラー格納テーブルに格納
    Public Function MakeErrorLogTbl(ByVal targetstr As String, ByVal hitstr As String, ByVal errorshurui As Integer) As Integer
        Dim errorlog1 As String
        Dim errorlog2 As String
        Dim errorlog3 As String
        Dim rule_no As Integer
        ' rule_no is the code itself unless a case below overrides it. Codes 16 and 17 pass the
        ' caller's text straight through under rule 294, and code 18 maps a record type to a
        ' number from 300 to 315.
        rule_no = errorshurui

        ' Any text a case does not set stays Nothing. For example, codes 1 and 4–8 leave the
        ' detail empty, and code 17 leaves the instruction empty.
        Select Case errorshurui
            Case 1
                errorlog1 = "患者番号：" & numstr & Space(1) & "の記号番号「" & targetstr & "」に空白文字が含まれていました。"
                errorlog3 = "余分な空白文字を削除しましたのでそのままご提出下さい｡"
            Case 2
                errorlog1 = "患者番号：" & numstr & Space(1) & "の情報にJIS規格外文字「" & hitstr & "」が含まれていました。"
                errorlog2 = "レコード識別情報：" & rcdstr & Space(3) & "この文字の検出された文字列：" & targetstr
                errorlog3 = "JIS規格外文字を空白文字に変換しました。修正の上､再度書き込みして下さい｡"
            Case 3
                errorlog1 = "患者番号：" & numstr & Space(1) & "の情報にJIS規格外文字「" & hitstr & "」が含まれていました。"
                errorlog2 = "レコード識別情報：" & rcdstr & Space(3) & "この文字の検出された文字列：" & targetstr
                errorlog3 = "JIS規格外文字を削除しました。修正の上､再度書き込みして下さい｡"
            Case 4
                errorlog1 = "患者番号：" & numstr & Space(1) & "の患者氏名「" & targetstr & "」の姓名間に空白文字がありません。"
                errorlog3 = "再度書き込みして下さい｡"
            Case 5
                errorlog1 = "患者番号：" & numstr & Space(1) & "の患者氏名「" & targetstr & "」に連続した空白文字が含まれていました。"
                errorlog3 = "余分な空白文字を削除しましたので､そのままご提出下さい｡"
            Case 6
                errorlog1 = "患者番号：" & numstr & Space(1) & "の患者氏名「" & targetstr & "」にJIS規格外文字「" & hitstr & "」が含まれていました。"
                errorlog3 = "患者氏名をフリガナに変換しましたのでそのままご提出下さい｡"
            Case 7
                errorlog1 = "患者番号：" & numstr & Space(1) & "の患者氏名「" & targetstr & "」にJIS規格外文字「" & hitstr & "」が含まれていました。"
                errorlog3 = "修正の上､再度書き込みして下さい｡"
            Case 8
                errorlog1 = "患者番号：" & numstr & Space(1) & "の保険者番号が未入力です。"
                errorlog3 = "修正の上､再度書き込みして下さい｡"
            Case 9
                errorlog1 = "患者番号：" & numstr & Space(1) & "のCOレコードのコメント文字データに半角文字が混ざっています。コメント文が長すぎる可能性があります。"
                errorlog2 = "当該コメント文：" & targetstr
                errorlog3 = "コメントを短く直し、再度書き込みして下さい。"
            Case 10
                errorlog1 = "患者番号：" & numstr & Space(1) & "のTOレコードの特定器材名称が40バイトを超えていました。"
                errorlog2 = "当該文字列：" & targetstr
                errorlog3 = "41バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 11
                errorlog1 = "患者番号：" & numstr & Space(1) & "のCOレコードのコメント文字データが76バイトを超えていました。"
                errorlog2 = "当該コメント文：" & targetstr
                errorlog3 = "77バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 12
                errorlog1 = "患者番号：" & numstr & Space(1) & "のSYレコードの傷病名称が40バイトを超えていました。"
                errorlog2 = "当該文字列：" & targetstr
                errorlog3 = "41バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 13
                errorlog1 = "医療機関名称が40バイトを超えていました。"
                errorlog2 = "当該文字列：" & targetstr
                errorlog3 = "41バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 14
                errorlog1 = "患者番号：" & numstr & Space(1) & "の患者氏名「" & targetstr & "」が40バイトを超えていました。"
                errorlog3 = "フリガナに変換しましたのでそのままご提出いただけます。"
            Case 15
                errorlog1 = "患者番号：" & numstr & Space(1) & "の患者氏名「" & targetstr & "」が40バイトを超えていました。"
                errorlog3 = "41バイト目以降を削除いたしましたので、そのままご提出いただけます。"
            Case 16
                errorlog1 = targetstr
                errorlog3 = hitstr
                rule_no = 294
            Case 17
                errorlog1 = targetstr
                rule_no = 294
            Case 18
                ' hitstr names the record type and targetstr is the field count actually found.
                ' For example, hitstr "SI" with targetstr "40" stores a rule text requiring 44
                ' fields, a detail saying 40 were found, and rule_no 302. A type not listed here
                ' sets no texts and leaves rule_no at 18.
                Select Case hitstr
                    Case "RE"
                        errorlog1 = "チェックルール：REレコードのフィールド数は36でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のREレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 300
                    Case "HO"
                        errorlog1 = "チェックルール：HOレコードのフィールド数は15でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のHOレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 301
                    Case "SI"
                        errorlog1 = "チェックルール：SIレコードのフィールド数は44でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のSIレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 302
                    Case "CO"
                        errorlog1 = "チェックルール：COレコードのフィールド数は5でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のCOレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 303
                    Case "IR"
                        errorlog1 = "チェックルール：IRレコードのフィールド数は10でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のIRレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 304
                    Case "KO"
                        errorlog1 = "チェックルール：KOレコードのフィールド数は12でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のKOレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 305
                    Case "KH"
                        errorlog1 = "チェックルール：KHレコードのフィールド数は2でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のKHレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 306
                    Case "SY"
                        errorlog1 = "チェックルール：SYレコードのフィールド数は8でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のSYレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 307
                    Case "IY"
                        errorlog1 = "チェックルール：IYレコードのフィールド数は44でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のIYレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 308
                    Case "TO"
                        errorlog1 = "チェックルール：TOレコードのフィールド数は48でなければならない "
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のTOレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 309
                    Case "NI"
                        errorlog1 = "NIレコードのフィールド数は32でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のNIレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 310
                    Case "SJ"
                        errorlog1 = "チェックルール：SJレコードのフィールド数は3でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のSJレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 311
                    Case "TI"
                        errorlog1 = "チェックルール：TIレコードのフィールド数は10でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のTIレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 312
                    Case "TR"
                        errorlog1 = "チェックルール：TRレコードのフィールド数は18でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のTRレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 313
                    Case "TS"
                        errorlog1 = "チェックルール：TSレコードのフィールド数は5でなければならない"
                        errorlog2 = "患者番号：" & numstr & Space(1) & "のTSレコードのフィールド数が" & targetstr & "でした。"
                        errorlog3 = "サポート先に連絡してください"
                        rule_no = 315
                End Select
            ' Codes 19–23 concern totals. For 20 and 21, hitstr is the figure from the sales
            ' summary table and targetstr is the figure from the electronic receipt. For 23,
            ' targetstr is the year and hitstr is the month.
            Case 19
                errorlog1 = "患者番号：" & numstr & Space(1) & "の合計点数が0点でした。"
                errorlog3 = "合計点数が0点のレセプトがあります。確認してください。 "
            Case 20
                errorlog1 = "患者番号：" & numstr & Space(1) & "の売り上げ集計用テーブルの請求点数は" & hitstr & "点ですが、電算レセプトの合計点数が" & targetstr & "点でした。"
                errorlog3 = "請求が抜け落ちている可能性があります。確認後、サポートに連絡してください。"
            Case 21
                errorlog1 = "売り上げ集計用テーブルの請求件数は" & hitstr & "件ですが、電算レセプトの請求件数が" & targetstr & "件でした。"
                errorlog3 = "請求が抜け落ちている可能性があります。確認後、サポートに連絡してください。"
            Case 22
                errorlog1 = "患者番号：" & numstr & Space(1) & "の請求は売り上げ集計用テーブルの中にありません。"
                errorlog3 = "診療データを確認後、サポートに連絡してください。"
            Case 23
                errorlog1 = targetstr + "年" + hitstr + "月の請求データが売り上げ集計用テーブルの中にありません。"
                errorlog3 = "請求月が正しいか確認後、サポートに連絡してください。"
            ' Codes 24–28 carry only the patient number as detail. The rule text itself states the
            ' check, on the submission or treatment period and the counts and calculation days of
            ' SI/IY/TO records.
            Case 24
                errorlog1 = "チェックルール：2012年4月以前提出のレセプトで、SI/IY/TOレコードの点数が省略されているのに、回数が省略されていません。"
                errorlog2 = "患者番号：" + numstr + Space(1)
                errorlog3 = "サポートに連絡して下さい。"
            Case 25
                errorlog1 = "チェックルール：2012年5月以降提出のレセプトで、SI/IY/TOレコードの回数が出力されていない。"
                errorlog2 = "患者番号：" + numstr + Space(1)
                errorlog3 = "サポートに連絡して下さい。"
            Case 26
                errorlog1 = "チェックルール：2012年3月以前診療のレセプトで、SI/IY/TOレコードの算定日情報が出力されている。"
                errorlog2 = "患者番号：" + numstr + Space(1)
                errorlog3 = "サポートに連絡して下さい。"
            Case 27
                errorlog1 = "チェックルール：SI/IY/TOレコードの算定日情報が点数・回数単位内で不一致"
                errorlog2 = "患者番号：" + numstr + Space(1)
                errorlog3 = "サポートに連絡して下さい。"
            Case 28
                errorlog1 = "チェックルール：SI/IY/TOレコードの算定日情報の合計が回数と不一致"
                errorlog2 = "患者番号：" + numstr + Space(1)
                errorlog3 = "サポートに連絡して下さい。"
            Case 29
                errorlog1 = "旧総合病院で、SHINRYOCODE, SHINRYOKAフィールドの読み込みに失敗しました。"
                errorlog2 = "患者番号：" + numstr + Space(1) + "のレセプトが出力されていない可能性があります。"
                errorlog3 = "サポートに連絡して下さい。"
        End Select
        Dim recdnDb As OleDbRecdn2kh
        ' The path has no drive letter, so it resolves against the root of the current drive.
        recdnDb = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Dim oleConnection As OleDb.OleDbConnection
        Dim oleCommand As OleDb.OleDbCommand
        Dim sqlselect As String
        Dim erTable As DataTable
        Dim sqlinsert As String
        Dim erRecord As DataRow
        Dim errornumber As String
        ' Because addtime is Static, it keeps its value between calls for the life of the process.
        ' Every row added after the table was last seen empty therefore carries that same time.
        ' For example, a first call on an empty table stamps 10:00, and a later call finds one row
        ' and reuses 10:00. If the first call of the process already finds rows, addtime is still
        ' Nothing.
        Static addtime As String
        Try
            '' データベースへの接続
            oleConnection = recdnDb.GetConnection()

            sqlselect = "SELECT * FROM " & erlogtbl_makeFD & ""
            oleCommand = oleConnection.CreateCommand
            oleCommand.CommandText = sqlselect
            '' エラーログテーブルのオープン
            erTable = recdnDb.OpenDataTable(erlogtbl_makeFD)
            If erTable.Rows.Count = 0 Then
                addtime = Now
            End If
            sqlinsert = "INSERT INTO " & erlogtbl_makeFD & "(" +
                        "rule_no" + "," +
                        "内容1" + "," +
                        "内容2" + "," +
                        "内容3" + "," +
                        "time" +
                        ") VALUES({0},{1},{2},{3},{4})"
            errornumber = String.Format(sqlinsert, rule_no, errorlog1, errorlog2, errorlog3, addtime)
            ' NewRow gives a row with the table's schema. Its columns are filled by name, so each
            ' name here must exist in the table.
            erRecord = erTable.NewRow()

            erRecord("rule_no") = rule_no
            erRecord("内容1") = errorlog1
            erRecord("内容2") = errorlog2
            ' When the instruction is Nothing, the column is left unset. Otherwise every "、" is
            ' stripped from the instruction before it is stored. Only 内容3 gets this removal, so
            ' 内容1 and 内容2 keep their commas.
            If errorlog3 IsNot Nothing Then
                erRecord("内容3") = errorlog3.Replace("、", "")
            End If
            erRecord("addtime") = addtime
            ' The row is added to the in-memory table, and then UpdateDataTable is handed the
            ' whole table.
            erTable.Rows.Add(erRecord)

            ' エラーログテーブルの更新
            recdnDb.UpdateDataTable(erTable)
        Finally
            ' Finally runs whether the update succeeds or throws, so the database object is
            ' disposed on both paths.
            If recdnDb IsNot Nothing Then
                recdnDb.Dispose()
            End If
        End Try
    End Function

End Module
