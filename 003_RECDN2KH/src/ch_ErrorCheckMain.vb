Option Strict Off
Option Explicit On

''' <summary>
''' レセ電算請求データチェックの本体と、長い処理の中断フラグ。
''' </summary>
Module ch_ErrorCheckMain
    ''' <summary>
    ''' 処理の中断状態：0 正常、1 中断（エラー・キャンセル）、2 読み込みを途中で打ち切ったが結果は使える。
    ''' </summary>
    Public flag_Chudan As Integer

    ''' <summary>
    ''' CSVPath（ワイルドカード可）のレセ電算ファイルを検査し、見つけた誤りをエラー一覧の表（ErLogTbl_makeFD2）に
    ''' 残す。ファイルはレセプト内容表示と同じ読み込み（DumpFDMain.ImpCYO）で ch_AllRece に入れ、その各行に
    ''' ファイル作成時と同じレコード単位のルール（CsvWriter の Check_* と項目数）を当てる。ファイルがなければ
    ''' 知らせ、利用者が中止したときは flag_Chudan を 1 にする。検査したレセプトの件数を返す。
    ''' </summary>
    Public Function ch_rececheck(ByVal CSVPath As String, ByVal status As Label, Optional ByVal opt As Integer = 0) As Integer
        ' Mono の Dir() は二つ目以降の一致の後で例外になり、System.IO は「A:\」を解さないので、「A:/」で探す
        Dim cut As Integer = Math.Max(InStrRev(CSVPath, "\"), InStrRev(CSVPath, "/"))
        ' The folder is everything up to the last slash or backslash, with backslashes turned into
        ' slashes, and the rest is the search pattern. For example, "A:\RREC*.UKE" gives cut 3,
        ' folder "A:/" and pattern "RREC*.UKE". A path with no separator searches "./".
        Dim folder As String = If(cut = 0, "./", Left(CSVPath, cut).Replace("\", "/"))
        Dim files() As String
        Dim kensu As Integer

        'チェックするファイル（RREC*.UKE のようなワイルドカードはすべて、名前の順）
        Do
            ' The list is reset on every try, so a missing folder counts as no match and the
            ' prompt comes round again.
            files = New String() {}
            If System.IO.Directory.Exists(folder) Then
                files = System.IO.Directory.GetFiles(folder, Mid(CSVPath, cut + 1))
                ' GetFiles gives no set order, so the names are sorted to check the files in name
                ' order.
                Array.Sort(files)
            End If
            If files.Length > 0 Then Exit Do
            ' When the no-message bit is set in opt, a missing file ends the check at once with
            ' flag_Chudan 1 and a count of 0, and no prompt is shown.
            If (opt And OutputUKEOption.BIT_BIKKURI_NO_MSSAGE) <> 0 Then
                flag_Chudan = 1
                Return 0
            End If
            ' OK goes round the loop and searches again. Cancel leaves through cancel_utility and
            ' returns 0.
            If MsgBox("チェックするファイル「" & CSVPath & "」がありません。" & vbCrLf & _
                      "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OKCancel) = MsgBoxResult.Cancel Then
                DumpFDUtil.cancel_utility(1, "処理を中断します。")
                Return 0
            End If
        Loop

        For Each ukeFile As String In files
            status.Text = "「" & ukeFile & "」をチェックしています…"
            ' DoEvents lets the label repaint before the long read blocks the UI.
            Application.DoEvents()

            'レセプト内容表示と同じ読み込み：ファイルの一行が ch_AllRece の一行
            Dim dbr As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Try
                ' kensu adds up the receipt counts over all matched files.
                kensu = kensu + DumpFDMain.ImpCYO(ukeFile, 1, DumpFDMain.SINGLE_mode, dbr)
            Finally
                ' The connection is released even when ImpCYO throws.
                dbr.Dispose()
            End Try
            ' Any nonzero flag set during the read returns the count so far, and this file is not
            ' checked.
            If flag_Chudan <> 0 Then Return kensu

            Dim records As DataTable
            Using db As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
                ' Rows come back in カウンタ order. The IR or YK case sets the shared payer and month
                ' values, so those values are in place for the rows checked after it.
                records = db.OpenDataTable("SELECT レコード内容 FROM " & DumpFDMain.ch_AllreceTbl & " ORDER BY カウンタ", DumpFDMain.ch_AllreceTbl)
            End Using
            For Each row As DataRow In records.Rows
                CheckRecord(CStr(row("レコード内容")))
            Next
        Next
        status.Text = "チェックが終わりました。"
        Return kensu
    End Function

    ''' <summary>
    ''' 一レコードに、ファイル作成時に CsvWriter.exchange_quote が当てるルールを当てる。誤りは MakeErrorLogTbl が
    ''' 患者番号（RE の14項目目カルテ番号）とレコード識別情報を添えて記録する。
    ''' </summary>
    Private Sub CheckRecord(ByVal record As String)
        Dim columns() As String = Split(record, ",")
        ' The record ID is stored before any check runs, so each error logged while checking this
        ' record is tagged with it.
        WriteHeaderAndEndRecord.rcdstr = columns(0)

        Try
            Select Case columns(0)
                Case "IR", "YK"
                    'REの項目数（Check_FieldNum）はファイルの審査支払機関と請求年月で決まる
                    CsvWriter.G_KokuhoShaho = Val(ch_ErrorCheckUtil.ch_YCsplit(record, 2))
                    CsvWriter.G_semonth = ch_ErrorCheckUtil.ch_YCsplit(record, 8)
                    CsvWriter.Check_IR_YK(record)
                Case "RE"
                    ' Field 14 of the RE record becomes the number attached to every error logged
                    ' until the next RE.
                    WriteHeaderAndEndRecord.numstr = ch_ErrorCheckUtil.ch_YCsplit(record, 14)
                    'ファイルにフリガナはない
                    WriteDetailRecord.furigana = ""
                    ' furigana is cleared first, so Check_RE never sees a reading left over from
                    ' earlier work.
                    CsvWriter.Check_RE(record)
                Case "HO", "RO"
                    CsvWriter.Check_HORO(record)
                Case "KO"
                    CsvWriter.Check_KO(record)
                Case "TO"
                    CsvWriter.Check_TO(record)
                Case "CO"
                    CsvWriter.Check_CO(record)
                Case "SY"
                    CsvWriter.Check_SY(record)
            End Select
        Catch ex As InvalidCastException
            'ルールの読む項目がないほど短いレコード：項目数の誤りとして下で記録される
        Catch ex As ArgumentException
        End Try

        '外字：作成時は引用符の中の文字列（全角にしたもの）を調べる。RE, HO, RO は上のチェックが調べる
        If Not (columns(0) = "RE" Or columns(0) = "HO" Or columns(0) = "RO") Then
            ' The loop starts at 1 to skip the record ID.
            For i As Integer = 1 To columns.Length - 1
                ' Only fields that are not all half-width are widened and checked for gaiji.
                If Not CsvWriter.IsAllHankaku(columns(i)) Then
                    Dim gaiji As String = CsvWriter.Check_Gaiji(StrConv(columns(i), VbStrConv.Wide))
                    If gaiji <> "" Then
                        MakeErrorLog.MakeErrorLogTbl(columns(i), gaiji, 2)
                    End If
                End If
            Next
        End If

        ' The field count is checked for every record, including unknown IDs and records whose
        ' checks above threw.
        CsvWriter.Check_FieldNum(columns(0), record)
    End Sub
End Module
