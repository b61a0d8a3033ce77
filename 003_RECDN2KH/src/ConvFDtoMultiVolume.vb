' Converts a set of floppy disks, each holding a RECEIPTC.UKE receipt CSV, into one numbered
' multi-volume set. ConvertFD_MultiVolume takes the disks in order. For each disk, SearchDisk
' confirms the drive can be written, and the IR, first RE and GO records are read and checked.
' Sei9tsukiCheck requires every disk's claim month to match the first disk's, the file is imported
' and dumped through DumpFDMain, and MakeMsgstr builds the confirmation prompt. The IR, GO and RE
' records are then rewritten through a temporary file that is copied back onto the disk, and the
' last disk's GO record receives totals from GetReceKensu and GetSouTensu.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.OleDb


Module ConvFDtoMultiVolume

    ''' <summary>
    ''' Claim month of the first disk. Sei9tsukiCheck stores it when called with disk number 1 and
    ''' compares every later disk against it. It keeps its value between calls.
    ''' </summary>
    Dim Sei9tsuki1 As String

    Declare Function GetTempFileName Lib "kernel32" Alias "GetTempFileNameA" (ByVal DirName As String, ByVal Prefix As String, ByVal Unique As Integer, ByVal TempFile As String) As Integer
    Declare Function DeleteFile Lib "kernel32" Alias "DeleteFileA" (ByVal FileName As String) As Integer

    '-------------------------------------------------------------------------------
    '   関数名:MakeMsgstr
    '
    '   機能:ディスク作成の際に表示するメッセージを作成します。
    '
    '   返り値:メッセージ
    '
    '-------------------------------------------------------------------------------
    '   作成日 06/09/2002  Ver.

    'ref sinryoutsukistr 診療年月
    'ref sei9tsukistr 請求年月
    'ref kensustr 件数(string)
    'ref ir_ykshikibetsustr IR_ykshikibetsu (string)
    'ref goshikibetsustr go_shikibetsu (string)
    'ref MakeMsgstr メッセージ（関数の返り値）
    '-------------------------------------------------------------------------------
    Public Function MakeMsgstr(ByVal i As Integer, ByVal sinryoutsukistr As String, ByVal sei9tsukistr As String, ByVal kensustr As String, ByVal ir_ykshikibetsustr As String, ByVal goshikibetsustr As String) As String

        ' Both month values become Western-year text through GetNenTsukiStr. An era-coded value
        ' such as 41402 becomes 2002年2月, and an unknown era code becomes an empty string.
        sinryoutsukistr = GetNenTsukiStr(sinryoutsukistr)
        sei9tsukistr = GetNenTsukiStr(sei9tsukistr)

        'IR_ykshikibetsu＝"00"かつgo_shikibetsu="99"の時：「1枚目」として記録する
        'IR_ykshikibetsu="00"以外または、go_shikibetsu="99"以外：「(IR_ykshikibetsu + 1)枚目」として記録されています。
        If ir_ykshikibetsustr = "00" And goshikibetsustr = "99" Then
            ' The pair 00 and 99 marks a file that has not been split yet, so the message only
            ' proposes recording it as disk i.
            MakeMsgstr = "このディスクには" & sinryoutsukistr & "診療分のレセ電算請求データ(全" & kensustr & "件)が" & sei9tsukistr & "請求分として収録されています。" & vbCrLf & "このディスクを" & CStr(i) & "枚目として記録します。よろしいですか。" & vbCrLf & "「はい」を押したとき　：そのまま処理を続行します。" & vbCrLf & "「いいえ」を押したとき：ディスクを入れなおしてから処理を続行するか、中断します。"
        Else
            ' Any other pair means the file was numbered before. Val of the stored index plus one
            ' gives the old position shown beside the new position i; for example, 01 shows as
            ' disk 2.
            MakeMsgstr = "このディスクには" & sinryoutsukistr & "診療分のレセ電算請求データ(全" & kensustr & "件)が" & sei9tsukistr & "請求分として収録されています。" & vbCrLf & "このディスクはすでにマルチボリューム処理がなされており、" & Val(ir_ykshikibetsustr) + 1 & "枚目として記録されています。" & CStr(i) & "枚目として記録しなおします。よろしいですか。" & vbCrLf & "「はい」を押したとき　：そのまま処理を続行します。" & vbCrLf & "「いいえ」を押したとき：ディスクを入れなおしてから処理を続行するか、中断します。"
        End If

    End Function

    '-------------------------------------------------------------------------------
    '
    '   機能:フロッピーからCSVファイルを読み込んでテーブルにインポートし、
    '        マルチボリューム識別情報を書き込む
    '
    '   返り値:
    '       0:通常 1:ディスク入れ替え時に中断
    '
    '   機能説明:入力:D_alphabet ドライブ(Aなど)
    '   機能説明:入力:maisustr 枚数（FD処理画面から）
    '
    '-------------------------------------------------------------------------------
    '   作成日 06/08/2002  Ver.4-5-5

    'ref D_alphabet
    'ref maisustr
    'ref nn 枚数をカウント
    'ref CsvWriter.CommaInstr
    'ref ImpCYO
    'ref MakeDumpTable
    '-------------------------------------------------------------------------------
    Public Function ConvertFD_MultiVolume(ByVal D_alphabet As String, ByVal maisustr As String) As Integer

        ' Returns 1 only when the user cancels at the prompt between disks. Every other cancel
        ' leaves 0 and is signalled only through ch_ErrorCheckMain.flag_Chudan, so callers must
        ' check that flag too.
        ConvertFD_MultiVolume = 0

        Dim File_No As Integer
        Dim nn As Integer
        Dim acount As Integer = 1
        Dim msgstr As String
        Dim rtn As Integer

        Dim IRrec As String
        Dim GOrec As String
        Dim GOrec1 As String
        ' RE sequence counter, set once here and never reset inside the loop, so RE numbers
        ' continue across disks. For example, if disk 1 holds 40 RE records, disk 2 starts at 41.
        Dim REcount As Integer = 1
        Dim SEIKYUYYMM As String

        Dim commaInstrNo As Integer
        Dim int7pos As Integer
        Dim int8pos As Integer

        Dim Sei9tsukiD2 As String

        Dim tensuKoumoku As String

        Dim commaInstrNo_RE As Integer

        Dim REkensu As String
        Dim REtensu As String

        Dim filenumber As Integer

        Dim datastar_yy_seikyu_mm2 As String

        Dim iVolume As Integer
        Dim intRes As Integer
        Dim sFd As String
        Dim maisu As Integer
        Dim filename As String
        Dim OUTREC As String


        '入力された枚数分のディスクを処理する。
        maisu = Val(maisustr)
        ' Each pass handles disk nn. A non-numeric or zero maisustr makes Val return 0, so the
        ' loop body never runs, yet the final success message is still shown.
        For nn = acount To maisu
' Retry point. Every recoverable problem jumps back here with nn unchanged, so the same disk
' number is tried again after the user reinserts a disk.
next_disk:
            'ディスクがあるかどうか調べる
            rtn = SearchDisk(D_alphabet)
            ' SearchDisk returns non-zero whenever creating or deleting its test file fails, for
            ' example when the drive holds no disk.
            If rtn <> 0 Then
                intRes = MsgBox("指定されたドライブ「" & D_alphabet & "」にはディスクがありません。ディスクを挿入してから「OK」ボタンを押してください。", MsgBoxStyle.OkCancel)
                If intRes = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します。")
                    ch_ErrorCheckMain.flag_Chudan = 1
                    GoTo Ditect_End
                End If
                GoTo next_disk
            End If

            'CSVファイル「RECEIPTC.UKE」のパス名
            sFd = D_alphabet & ":\RECEIPTC.UKE"
            ' Dir returns an empty string when the file is absent.
            filename = Dir(sFd, vbNormal)
            If filename = "" Then
                intRes = MsgBox("このディスクにはCSVファイル「RECEIPTC.UKE」がありません。" & vbCrLf & _
                         "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OkCancel)
                If intRes = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します。")
                    ch_ErrorCheckMain.flag_Chudan = 1
                    GoTo Ditect_End
                End If
                GoTo next_disk
            End If

            GOrec = ""
            GOrec1 = ""
            ' This file number stays open through validation and through the rewrite loop further
            ' down.
            File_No = FreeFile()

            'CSVファイル「RECEIPTC.UKE」をOpen
            FileOpen(File_No, sFd, OpenMode.Input)
            ' Any exception while reading or validating closes the file and is rethrown to the
            ' caller.
            Try

            '最初（１つ目）のレコード取得（ＩＲレコード）
            IRrec = LineInput(File_No)

            '２つ目のレコード取得（ＲＥレコード）
            GOrec1 = LineInput(File_No)

            'ファイルの最後から３０文字前からのデータを取得（ＧＯレコード）
            Seek(File_No, LOF(File_No) - 30)
            ' Starting 30 bytes before the end may land mid-line, so only the last full line read
            ' is kept in GOrec. The GO record is therefore expected to be the file's final line.
            Do Until EOF(File_No) = True
                GOrec = LineInput(File_No)
            Loop

            ' The first line must start with IR or YK. Otherwise the file is closed, and the user
            ' may reinsert a disk or cancel.
            If Left(IRrec, 2) <> "IR" And Left(IRrec, 2) <> "YK" Then
                'UKEファイルを閉じる
                FileClose(File_No)

                intRes = MsgBox("このディスク内のCSVファイル「RECEIPTC.UKE」にはIRレコードがありません。" & vbCrLf & _
                        "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OkCancel)
                If intRes = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します。")
                    ch_ErrorCheckMain.flag_Chudan = 1
                    GoTo Ditect_End
                End If
                GoTo next_disk
            End If

            ' A file whose last line does not start with GO is refused in the same way.
            If Left(GOrec, 2) <> "GO" Then
                'UKEファイルを閉じる
                FileClose(File_No)

                intRes = MsgBox("このディスク内のCSVファイル「RECEIPTC.UKE」にはGOレコードがありません。" & vbCrLf & _
                          "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OkCancel)
                If intRes = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します。")
                    ch_ErrorCheckMain.flag_Chudan = 1
                    GoTo Ditect_End
                End If
                GoTo next_disk
            End If

            'SEIKYUYYMM(YYYYMM)にIRレコードの請求年月を代入
            commaInstrNo = CsvWriter.CommaInstr(7, IRrec)
            ' The claim month is the text between the positions CommaInstr returns for counts 7
            ' and 8 of the IR line.
            int7pos = CsvWriter.CommaInstr(8, IRrec)
            SEIKYUYYMM = Mid(IRrec, commaInstrNo + 1, int7pos - commaInstrNo - 1)
            '一枚目以外のディスクの場合、一枚目のディスクの請求年月と一致するかどうかをチェックする
            intRes = Sei9tsukiCheck(SEIKYUYYMM, nn)
            ' A cancel inside Sei9tsukiCheck sets the abort flag and returns 0, so the flag has to
            ' be tested before the return value.
            If ch_ErrorCheckMain.flag_Chudan = 1 Then
                FileClose(File_No)
                GoTo Ditect_End
            End If
            If intRes <> 0 Then
                FileClose(File_No)
                GoTo next_disk
            End If


            'ＲＥレコードから診療年月取得
            commaInstrNo = CsvWriter.CommaInstr(3, GOrec1)
            ' The diagnosis month is read from the second line, between the positions returned for
            ' counts 3 and 4.
            int7pos = CsvWriter.CommaInstr(4, GOrec1)
            datastar_yy_seikyu_mm2 = Mid(GOrec1, commaInstrNo + 1, int7pos - commaInstrNo - 1)

            ' Like requires exactly five characters: an era digit of 3, 4 or 5 followed by four
            ' digits, such as 41402. A six-digit Western year-month fails this check.
            If Not datastar_yy_seikyu_mm2 Like "[3-5]####" Then
                'UKEファイルを閉じる
                FileClose(File_No)

                intRes = MsgBox("このディスク内のCSVファイル「RECEIPTC.UKE」のフォーマットが正しくありません。" & vbCrLf & "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OkCancel)
                If intRes = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します。")
                    ch_ErrorCheckMain.flag_Chudan = 1
                    GoTo Ditect_End
                End If
                GoTo next_disk
            End If
            Catch
                FileClose(File_No)
                Throw
            End Try
            'ＣＳＶ内容をIMPORT
            Using DB As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
                ' ImpCYO imports the CSV under disk number nn. Its return value goes to
                ' MakeDumpTable and is also shown to the user as the record count, with the
                ' leading space that Str adds.
                iVolume = DumpFDMain.ImpCYO(sFd, nn, 0, DB)
            End Using

            '---------------------------------------------------------------------------
            '   レセプトダンプテーブルの作成
            '---------------------------------------------------------------------------
            Call DumpFDMain.MakeDumpTable(iVolume, nn, 0)

            ' The value ch_YCsplit gives for 9 and the GO record's last two characters are the
            ' current volume markers. MakeMsgstr compares them against 00 and 99.
            tensuKoumoku = ch_ErrorCheckUtil.ch_YCsplit(IRrec, 9)
            Sei9tsukiD2 = Right(GOrec, 2)
            msgstr = MakeMsgstr(nn, datastar_yy_seikyu_mm2, SEIKYUYYMM, Str(iVolume), tensuKoumoku, Sei9tsukiD2)

            '「はい」を押したとき　：そのまま処理を続行します。
            '「いいえ」を押したとき：ディスクを入れなおしてから処理を続行するか、中断します。
            rtn = MsgBox(msgstr, MsgBoxStyle.YesNo)

            'ディスクの入れ替え仕直しの場合
            If rtn = MsgBoxResult.No Then
                'UKEファイルを閉じる
                FileClose(File_No)

                ' The import and dump table for this disk are already done by this point. The
                ' retry repeats them for whichever disk is inserted next.
                intRes = MsgBox("ディスクを挿入しなおして、「OK」ボタンを押してください。", MsgBoxStyle.OkCancel)
                If intRes = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します。")
                    ch_ErrorCheckMain.flag_Chudan = 1
                    GoTo Ditect_End
                End If
                GoTo next_disk
            End If
            ' New IR volume index is nn-1 padded to two digits, so disk 1 gets 00 and disk 3 gets
            ' 02.
            filenumber = FreeFile()

            'IRレコードのマルチボリューム識別情報（０から　n-1）
            tensuKoumoku = Right("00" & Trim(Str(nn - 1)), 2)

            'nn=maisuのとき最後の一枚
            If nn = Val(maisustr) Then
                ' Only the last disk's GO record carries totals: the HO/RO/KO count from
                ' ch_AllRece and the point sum from FDContents, with end marker 99. For example,
                ' with three disks, disk 3 gets 02 in its IR record and 99 in its GO record.
                REkensu = Trim(GetReceKensu("ch_AllRece"))
                REtensu = Trim(GetSouTensu("FDContents"))
                Sei9tsukiD2 = "99"
            Else
                ' Earlier disks get empty count and point fields and an end marker of nn padded to
                ' two digits, so disk 1's GO record becomes GO,,,01.
                REkensu = ""
                REtensu = ""
                Sei9tsukiD2 = Right("00" & Trim(Str(nn)), 2)
            End If

            '一時ファイルにマルチボリューム識別情報を書き入れる
            FileOpen(filenumber, "tempRECEIPTC.UKE", OpenMode.Output)

            '１つ目のレコードから順番にチェックする
            Seek(File_No, 1)
            ' The rewrite rereads the whole file from the start. Lines are matched by full
            ' content, so any line identical to the saved IR or GO text is rewritten the same way.
            Do Until EOF(File_No)
                OUTREC = LineInput(File_No)
                'ＩＲレコードの書き込み
                If OUTREC = IRrec Then
                    'IRレコードの８番目のカンマの後にマルチボリューム識別情報を書き込む
                    int8pos = ch_ErrorCheckUtil.ch_CommaInstr(8, OUTREC)
                    ' The Mid statement overwrites two characters in place, just after the
                    ' position ch_CommaInstr gives for 8. The line keeps its length and only the
                    ' old index changes.
                    Mid(OUTREC, int8pos + 1, 2) = tensuKoumoku
                ElseIf OUTREC = GOrec Then
                    ' The GO record is rebuilt from scratch, replacing whatever fields it held.
                    OUTREC = "GO," & REkensu & "," & REtensu & "," & Sei9tsukiD2
                ElseIf Left(OUTREC, 2) = "RE" Then
                    'レセプト識別”RE”の後に次の順番の番号をいれる
                    'Re record
                    commaInstrNo_RE = CsvWriter.CommaInstr(2, OUTREC)		'２番目をさがす
                    ' Keeps the first three characters (RE and its comma), inserts the running
                    ' count, then appends everything after the second comma, so only the second
                    ' field changes. For example, RE,7,X with REcount 41 becomes RE,41,X.
                    OUTREC = Left(OUTREC, 3) & Trim(Str(REcount)) & "," & Right(OUTREC, Len(OUTREC) - commaInstrNo_RE)
                    REcount = REcount + 1
                End If
                PrintLine(filenumber, OUTREC)
            Loop
            FileClose(File_No)
            FileClose(filenumber)
            ' The temporary file is written in the current working directory, then copied over the
            ' disk's RECEIPTC.UKE and deleted.
            FileCopy("tempRECEIPTC.UKE", sFd)
            Kill("tempRECEIPTC.UKE")
            ' No prompt follows the last disk. Cancelling here leaves the disks already rewritten
            ' as they are.
            If nn <> Val(maisustr) Then
                msgstr = CStr(nn) & "枚目のディスクの処理が終了しました。" & vbCrLf & "処理を継続する場合は" & CStr(nn + 1) & "枚目のディスクを挿入してから「OK」ボタンを押してください。" & vbCrLf & "ここで処理を中断する場合は、「キャンセル」を押してください。"
                intRes = MsgBox(msgstr, MsgBoxStyle.OkCancel)
                If intRes = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します")
                    ConvertFD_MultiVolume = 1
                    ch_ErrorCheckMain.flag_Chudan = 1
                    GoTo Ditect_End
                End If
            End If
        Next nn
        ' Reached only when the loop completes, because every abort jumps past it to Ditect_End.
        MsgBox(maisustr & "枚のディスクのマルチボリューム対応処理がすべて無事終了しました。")

Ditect_End:
    End Function

    '-------------------------------------------------------------------------------
    '   関数名:Sei9tsukiCheck
    '
    '   機能:請求年月が同一かどうかチェックする
    '
    '   返り値: 0:正常 1:異常
    '
    '   機能説明:入力:sei9tsukistr 請求年月（yyyymm)
    '            入力:i 何枚目のディスクか（1のとき請求年月を記憶）
    '
    '-------------------------------------------------------------------------------
    '   作成日 06/12/2002  Ver.
    '-------------------------------------------------------------------------------
    Public Function Sei9tsukiCheck(ByVal sei9tsukistr As String, ByVal i As Integer) As Integer
        Dim rtn As Integer
        ' 返り値を初期化
        Sei9tsukiCheck = 0

        '最初のディスクに対する処理の場合:
        'Sei9tsukistrをSei9tsuki1に代入
        If i = 1 Then
            ' Disk 1 always sets the reference month, overwriting any value left from an earlier
            ' run.
            Sei9tsuki1 = sei9tsukistr
            '２つめ以降の場合
            'Sei9tsuki1とsei9tsukistrの内容が異なる場合
        ElseIf Sei9tsuki1 <> sei9tsukistr Then
            ' A mismatch prompts the user. OK returns 1 so the caller asks for another disk, while
            ' Cancel sets the abort flag and leaves the result at 0.
            rtn = MsgBox("このディスク内に記録されている請求月(" & GetNenTsukiStr(sei9tsukistr) & ")が、一枚目のディスク内に記録されていた請求月(" & GetNenTsukiStr(Sei9tsuki1) & ")と異なります。" & vbCrLf & "別のディスクを挿入して、「OK」ボタンを押してください。", MsgBoxStyle.OkCancel)
            If rtn = MsgBoxResult.Cancel Then
                MsgBox("処理を中断します")
                ch_ErrorCheckMain.flag_Chudan = 1
            Else
                Sei9tsukiCheck = 1  'ディスクを入れなおすため
            End If
        End If

    End Function

    '-------------------------------------------------------------------------------
    '   関数名:GetNenTsukiStr
    '
    '   機能:請求月をフォーマットする
    '
    '   機能説明:入力:gyymm 請求年月（yyyymm または gyymm)
    '   
    '   備考: 請求月を指定形式に変換する(ex:1992年2月)
    '
    '-------------------------------------------------------------------------------
    '   作成日 06/09/2002  Ver.4-4-2
    '   改元対応 元号5対応
    '-------------------------------------------------------------------------------
    Public Function GetNenTsukiStr(ByVal gyymm As String) As String

        Dim yyyymmStr As String
        Dim wyystr As String
        Dim wmmstr As String
        Dim wmmstr2 As String
        Dim nenstr As Integer

        ' A six-character value is read as yyyymm, with the month's leading zero trimmed: 200206
        ' gives 2002年6月.
        If gyymm.Length = 6 Then
            yyyymmStr = Left(gyymm, 4) & "年" & Right(gyymm, 2).TrimStart("0"c) & "月"
        Else
            ' Otherwise the first character is the era code, the next two are the year within that
            ' era, and the last two are the month.
            wyystr = Left(gyymm, 1)
            wmmstr = Mid(gyymm, 2, 2)
            wmmstr2 = Val(Right(gyymm, 2))
            ' Each era's offset turns its year into a Western year. For example, era 4 year 14
            ' gives 14 + 1988 = 2002, and era 5 year 01 gives 2019.
            Select Case wyystr
                Case 1 '明治
                    nenstr = Val(wmmstr) + 1867
                Case 2 '大正
                    nenstr = Val(wmmstr) + 1911
                Case 3 '昭和
                    nenstr = Val(wmmstr) + 1925
                Case 4 '平成
                    nenstr = Val(wmmstr) + 1988
                Case 5 '令和
                    nenstr = Val(wmmstr) + 2018
                Case Else
                    ' An unknown era code yields an empty string.
                    yyyymmStr = ""
                    GoTo END_CASE
            End Select
            yyyymmStr = CStr(nenstr) & "年" & wmmstr2 & "月"
        End If
END_CASE:
        GetNenTsukiStr = yyyymmStr

    End Function

    '-------------------------------------------------------------------------------
    '   関数名:SearchDisk
    '
    '   機能:指定されたドライブにディスクがあるかどうかをチェックします
    '
    '   返り値:ディスクが存在する:0 ディスクが存在しない:1
    '
    '   機能説明:入力:D_alphabet　ドライブ(D:など)
    '
    '-------------------------------------------------------------------------------
    '   作成日 06/09/2002  Ver.4-4-5-3
    '   修正日 07/22/2002  Ver.4-4-6-3-2
    '   ドライブ名から最後の「:」を取り除く処理を追加
    '
    '   修正日 01/17/2003  Ver.4-5-7-3
    '   フロッピードライブのアルファベットを与えること(A,Bなど)
    '   または、ネットワークパスの位置(\\HOSTNAME\DIRECTORY"など)
    '-------------------------------------------------------------------------------
    Public Function SearchDisk(ByVal D_alphabet As String) As Integer
        ' Returns 0 when a test file can be created and deleted, and 1 when any step raises an
        ' error.
        SearchDisk = 0

        On Error GoTo ErrorCheck

        Dim buf As String
        buf = Space(60)
        Dim lst As String

        ' A bare letter such as A becomes A:. A value that already has a colon, or starts with a
        ' backslash such as a network share path, is used unchanged.
        If D_alphabet.IndexOf(":") >= 0 OrElse D_alphabet.StartsWith("\") Then
            lst = D_alphabet
        Else
            lst = D_alphabet & ":"
        End If

        ' Creating a real file checks that the medium is present and writable, not only that the
        ' drive exists.
        Dim fs As System.IO.FileStream = _
            System.IO.File.Create(lst & "\temp.txt")
        fs.Close()
        Kill(lst & "\temp.txt")
        Exit Function

ErrorCheck:
        'フロッピードライブが存在しなかった。
        'フロッピーディスクが入っていない状態である。
        SearchDisk = 1
        Exit Function
    End Function

    ''' <summary>
    ''' Counts the rows of the given table whose record identifier is HO, RO or KO. The table name
    ''' is placed directly into the SQL text.
    ''' </summary>
    Public Function GetReceKensu(ByVal importedcsvtablename As String) As String
        Dim Query As String = ""
        Dim Result As String = ""
        Dim ctr1 As String = ""

        Dim kensu As Integer = 0
        Dim ctr As Integer = 0

        Using DB As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Query = "SELECT * FROM " & importedcsvtablename & " WHERE (レコード識別情報 = 'HO' or " & _
                      "レコード識別情報 = 'RO' or レコード識別情報 = 'KO') " & _
                      "ORDER BY カウンタ;"

            Dim readercsvimported2table As DataRowCollection = DB.OpenRows(Query, importedcsvtablename)
            ' Str puts a leading space before the count, which the caller removes with Trim.
            GetReceKensu = Str(readercsvimported2table.Count)
            readercsvimported2table = Nothing
        End Using
    End Function

    ''' <summary>
    ''' Adds one point value per row. It takes the RO main-insurance points when non-zero, otherwise
    ''' the HO main-insurance points when non-zero, otherwise the public-funding 1 points when that
    ''' field is not empty.
    ''' </summary>
    Public Function GetSouTensu(ByVal dumptablename As String) As String
        Dim kensu As Integer

        Dim readerdumptable As OleDbDataReader

        Using DB As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            readerdumptable = DB.OpenRecordSet(dumptablename)
            If readerdumptable.HasRows = True Then
                kensu = 0
                While readerdumptable.Read()
                    ' Appending an empty string turns a null field into text, so Val reads it as
                    ' 0.
                    If Val(readerdumptable("主保険分請求点fromRO") & "") <> 0 Then
                        kensu += readerdumptable("主保険分請求点fromRO")
                    ElseIf Val(readerdumptable("主保険分請求点fromHO") & "") <> 0 Then
                        kensu += readerdumptable("主保険分請求点fromHO")
                    ElseIf readerdumptable("公費1分請求点") <> "" Then
                        kensu = kensu + Val(readerdumptable("公費1分請求点"))
                    End If

                End While
            End If
            readerdumptable = Nothing
            ' With no rows the sum stays 0, and Str returns it with a leading space.
            GetSouTensu = Str(kensu)
        End Using
    End Function
End Module
