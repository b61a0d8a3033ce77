' Imports the receipt CSV file RECEIPTC.UKE from one or more disks into the ch_AllRece table of
' recdn2kh.mdb, one row per line, and then builds one FDContents row per receipt.
' MakeDumpTableForMultiVolume drives the whole process: InitCheck waits for a disk holding the
' file, the file's first and last lines are validated, ImpCYO loads the lines, and MakeDumpTable
' calls MakeOneReceQueryAndDumpTable once per receipt. MakeOneReceQueryAndDumpTable recreates the
' ch_OneRece view and fills the receipt's row through the RecordFrom readers. Volume 1 rebuilds
' ch_AllRece and empties FDContents, while later volumes append to both. The shared flag_Chudan
' tells the driver to stop after a cancel or an import error. ImpCYO_WOMDB builds the same line
' table in memory without the database.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports RECDN2KH.ch_ErrorCheckMain
Imports RECDN2KH.ch_tbl
Module DumpFDMain
    '''<remarks>
    '''格納データベース「recdn2kh.mdb」内テーブル名称
    '''</remarks>
    Public Const ch_AllreceTbl As String = "ch_AllRece"
    ''' <summary>
    ''' Target table holding one summary row per receipt. MakeDumpTable empties it on volume 1,
    ''' MakeOneReceQueryAndDumpTable appends to it, and GetTeisyutusaki reads it.
    ''' </summary>
    Public Const Dump_tablename As String = "FDContents"
    ''' <summary>
    ''' Name of the saved view that MakeOneReceQueryAndDumpTable drops and recreates for each
    ''' receipt. Every RecordFrom reader except RecordFromIR queries through this view, so it must
    ''' point at the current receipt before they run.
    ''' </summary>
    Public Const ch_onereceqry As String = "ch_OneRece"
    Public Const ch_allreceqry As String = "ch_AllReceQ"
    Public Const ch_tmp_one_rece As String = "ch_tmp_OneRece"

    ''' <summary>
    ''' Used in two ways: as the mode flag passed into ImpCYO and MakeDumpTable, and as the value
    ''' written into ボリューム通し番号 in place of the disk number. Rows imported in single mode are
    ''' therefore keyed by volume 99.
    ''' </summary>
    Public Const SINGLE_mode As Integer = 99
    '99システムデータが存在すれば全状況を調べるので、マルチボリューム最大枚数は98枚

    Public Sub InitCheck(ByVal D_alphabet As String, ByVal status_maime As Integer)
        Dim UKE_file As String
        Dim ans1 As Integer
        '初期チェック２            (Disk has UKE File("RECEIPTC.UKE") or not )

        Dim rt As Integer       '戻り値(SearchDisk返り値)
        Dim dumyC As String
        ' Repeats until the drive reports a disk and RECEIPTC.UKE exists at its root. Cancel calls
        ' cancel_utility and returns, and callers then check flag_Chudan rather than a return
        ' value.
        Do
            ' A nonzero result from SearchDisk is treated as "no disk in the drive". OK retries
            ' the check and Cancel abandons it.
            rt = ConvFDtoMultiVolume.SearchDisk(D_alphabet)
            If rt <> 0 Then
                ans1 = MsgBox("指定されたドライブ「" & D_alphabet & "」にはディスクがありません。ディスクを挿入してから「OK」ボタンを押してください。", _
                          MsgBoxStyle.OKCancel)
                If ans1 = MsgBoxResult.Cancel Then
                    rt = DumpFDUtil.cancel_utility(status_maime, "")
                    Exit Sub
                Else
                    Continue Do
                End If
            End If
            UKE_file = D_alphabet & ":\RECEIPTC.UKE"
            ' Dir returns an empty string when the file is not found, so an empty result triggers
            ' the reinsert prompt.
            dumyC = Dir(UKE_file)
            If dumyC = "" Then
                ans1 = MsgBox("このディスクにはCSVファイル「RECEIPTC.UKE」がありません。" & vbCrLf & _
                              "ディスクを挿入しなおしてから「OK」ボタンを押してください。", _
                              MsgBoxStyle.OKCancel)
                If ans1 = MsgBoxResult.Cancel Then
                    dumyC = DumpFDUtil.cancel_utility(status_maime, "")
                    Exit Sub
                Else
                    Continue Do
                End If
            End If
            ' Both checks passed, so the loop ends with the disk ready to read.
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Reads every line of the CSV file into ch_AllRece and returns the receipt count taken at the
    ''' GO or RS line. dbr is passed ByRef: the connection it arrives with is disposed and replaced
    ''' by a new connection to the same database file. The table is rebuilt only when status_maime
    ''' is 1, so later volumes append their rows after the earlier ones.
    ''' </summary>
    Public Function ImpCYO(ByVal rececsvfilename As String, ByVal status_maime As Integer, ByVal mode_flag As Integer, _
                           ByRef dbr As OleDbRecdn2kh) As Integer
        'CSV形式ｼﾞｮｳﾎｳﾃｷｽﾄﾌｧｲﾙからインポート                2003.5.14
        'Impotr TextFile(send code,comma,separate file)
        Dim ret_counter As Integer, DF1 As Integer

        Dim recstr1 As String          'CSVファイルから読み込むレコード
        Dim rece_type As String         'レコード識別(SI,IY)
        Dim csv_counter As Integer      'カウンタ(csvファイル１行目と対応）
        Dim rec_number As Integer       'レコード番号(ボリューム通し番号)
        Dim shokai_RE_flag As Integer
        Dim ayamari_junban As Integer
        Static ch_AllreceCounter As Integer
        Dim DR_rst As DataRow           'データセット１レコード
        Dim SQL1 As String
        Dim ir_uke_type As String       'レコードの識別子
        Dim ir_uke_str As String        'ir_ykstr & _
        Dim y_c_id As String
        Dim fumoney As String
        Dim yakuzaisu As String
        Dim MapData As String
        Dim SinNameCode As String
        Dim impjpcode As String
        Dim rResult As String
        Dim Syoubyou_Name As String
        Dim Dt_rst As DataTable
        Dim rr As DataRow
        Dim newmdbfilename As String
        Dim ryosyu_jikoKubun As String


        '1998/11/04に、請求年月をir_ykstrに付与する。
        Dim NensituKey As String
        Dim Teikikai As String
        Dim daikoMap As String

        Dim recsubstr As String
        Dim daikofumoney As String
        Dim shoubyouID As String

        Dim kazyuKubun As String
        Dim kazyuKingaku As String
        Dim KazyunaiYakuzai As String
        Dim kazyugai_knk As String
        Dim kazyugai_ynk As String

        Dim i As Integer

        Dim Rec_code As String
        Dim day_nums As String

        '1999/10/22
        '摘要内のコード解析必要(サービスコード　等）
        Dim ch_tekiyou As String
        Dim ch_sinpou_tekiyou As String

        Dim ch_tekiyou_nai_kazyu_kingaku As String

        ch_tekiyou = ""
        ch_sinpou_tekiyou = ""
        ' On any runtime error in the import, control jumps to ImpCYO_ERR, which shows a message,
        ' sets flag_Chudan to 1 and returns 0.
        On Error GoTo ImpCYO_ERR


        ' First volume only: drop ch_AllRece if the schema lists it, then recreate it with the ten
        ' columns used below. On volume 2 and later the existing rows are kept.
        If status_maime = 1 Then
            With dbr.GetConnection()
                Dt_rst = .GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                For Each rr In Dt_rst.Rows
                    If rr("TABLE_NAME") = ch_AllreceTbl Then
                        dbr.DeleteTable(ch_AllreceTbl)
                    End If
                Next
            End With
            dbr.CreateTable(ch_AllreceTbl)
            dbr.AddField(ch_AllreceTbl, "カウンタ", "LONG")
            dbr.AddField(ch_AllreceTbl, "レコード内容", "TEXT(255)")
            dbr.AddField(ch_AllreceTbl, "ボリューム通し番号", "LONG")
            dbr.AddField(ch_AllreceTbl, "レセプト通し番号", "LONG")
            dbr.AddField(ch_AllreceTbl, "レコード識別情報", "TEXT(10)")

            dbr.AddField(ch_AllreceTbl, "診療識別", "TEXT(10)")
            dbr.AddField(ch_AllreceTbl, "食事レコードフラグ", "LONG")
            dbr.AddField(ch_AllreceTbl, "負担区分", "TEXT(10)")
            dbr.AddField(ch_AllreceTbl, "点数", "LONG")
            dbr.AddField(ch_AllreceTbl, "電算化コード", "TEXT(50)")


            ' Composite index on receipt number and record type, the two columns the per-receipt
            ' queries filter on.
            dbr.CreateIndex(ch_AllreceTbl, "(レセプト通し番号,レコード識別情報)")
            rr = Nothing

        End If

        '20060310マルチボリューム処理対応
        dbr.Dispose()

        ' A fresh connection is opened after the schema changes and assigned back through the
        ' ByRef parameter, so the caller's variable refers to it afterwards.
        dbr = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")

        ' Loads the whole table into memory. New rows are added to this DataTable and written back
        ' in a single UpdateDataTable call after the loop.
        Dt_rst = dbr.OpenDataTable("SELECT * FROM ch_AllRece", ch_AllreceTbl)

        DF1 = FreeFile()
        rec_number = 1
        FileOpen(DF1, rececsvfilename, OpenMode.Input, OpenAccess.Default)
        shokai_RE_flag = 0                      '初回のレセプト確認
        If status_maime = 1 Then
            ch_AllreceCounter = 0
        End If

        ' Receipt sequence inside this file. Each RE line increments it and GO or RS resets it to
        ' 0, so lines before the first RE, such as IR, get receipt number 0.
        ayamari_junban = 0

        ' One iteration per text line. カウンタ restarts at 1 for each file, so it is unique only
        ' within one volume.
        While EOF(DF1) <> True
            recstr1 = LineInput(DF1)
            rr = Dt_rst.NewRow()
            rr.Item("カウンタ") = rec_number             '2001.9.13 追加
            rr.Item("レコード内容") = recstr1
            '20080305
            If mode_flag = SINGLE_mode Then
                ' In single mode every row is stamped 99 instead of the disk number, which is why
                ' later queries must use 99 as the volume key.
                rr.Item("ボリューム通し番号") = SINGLE_mode
            Else
                rr.Item("ボリューム通し番号") = status_maime
            End If

            'サブルーチン
            '20051226レコード識別を関数から直接取得
            ir_uke_type = Strings.Left(recstr1, 2)
            ' The record type is the first two characters of the raw line, not a parsed field.
            rr("レコード識別情報") = ir_uke_type

            ' Defaults for each line. Record types that do not set a field leave these zeros, so
            ' for example CO and RE rows always get 点数 0.
            y_c_id = 0
            day_nums = "0"
            ryosyu_jikoKubun = "0"

            '初期化先行
            ch_tekiyou = "0"
            Rec_code = "0"
            yakuzaisu = "0"
            ' Field positions passed to ch_YCsplit are 1-based, as its use with index 1 to read
            ' the record type elsewhere in this module shows. SI, IY and TO take fields 2, 3, 4, 6
            ' and 7, while CO takes only fields 2, 3 and 4.
            Select Case ir_uke_type
                Case "RE"
                    ' Starts a new receipt. With lines IR, RE, SI, RE, SI, GO the receipt numbers
                    ' stored are 0, 1, 1, 2, 2, 0.
                    ayamari_junban = ayamari_junban + 1
                    '2007.4.4
                    shokai_RE_flag = 0
                    '初回フラグON

                    y_c_id = 0
                    yakuzaisu = "0"
                    ch_sinpou_tekiyou = "0"

                    ch_tekiyou = "0"
                Case "SI"

                    y_c_id = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 4)
                    yakuzaisu = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 3)
                    rece_type = "SI"

                    day_nums = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 6)
                    ryosyu_jikoKubun = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 7)
                    '2007.3.9に追加
                    ch_tekiyou = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 2)
                    'carry_hidukeから摘要へ変更

                Case "IY"

                    y_c_id = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 4)
                    yakuzaisu = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 3)
                    rece_type = "IY"

                    day_nums = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 6)
                    ryosyu_jikoKubun = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 7)

                    ch_tekiyou = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 2)
                Case "TO"

                    y_c_id = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 4)
                    yakuzaisu = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 3)
                    day_nums = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 6)
                    ryosyu_jikoKubun = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 7)

                    ch_tekiyou = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 2)

                ' CO lines leave day_nums and ryosyu_jikoKubun at "0", so their 点数 is 0.
                Case "CO"

                    y_c_id = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 4)
                    yakuzaisu = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 3)

                    ch_tekiyou = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 2)
                Case "GO", "RS"
                    ' The receipt count is captured here before being reset to 0. A file with no
                    ' GO or RS line leaves ret_counter at 0, and the caller treats that as a
                    ' failed import.
                    ret_counter = ayamari_junban
                    ayamari_junban = 0
                    '１ファイル１レセでの運用では問題ないが、1ファイル複数レセとなると、問題となる
                    shokai_RE_flag = 0
                    y_c_id = 0
                    yakuzaisu = "0"
                    ch_tekiyou = "0"
                    ch_sinpou_tekiyou = "0"

                    day_nums = "0"
                    ryosyu_jikoKubun = "0"

                ' Any other record type, including IR and HO, stores zeros and also clears the
                ' carried 診療識別 to "0".
                Case Else
                    y_c_id = 0
                    yakuzaisu = "0"
                    ch_tekiyou = "0"
                    ch_sinpou_tekiyou = "0"
            End Select


            rr("電算化コード") = y_c_id
            rr("レセプト通し番号") = ayamari_junban
            ' Carries 診療識別 forward. Every case sets ch_tekiyou, so it is empty only when field 2
            ' of an SI, IY, TO or CO line is blank. Example: SI with field 2 "21" followed by SI
            ' with a blank field 2 stores "21" on both rows.
            If ch_tekiyou <> "" Then
                ch_sinpou_tekiyou = ch_tekiyou
                ch_tekiyou = ""
            End If

            '20080115削除20080115挿入
            rr("診療識別") = ch_sinpou_tekiyou
            ' The code "97" in 診療識別 marks the row with 食事レコードフラグ 1, and every other value marks it
            ' 0.
            If ch_sinpou_tekiyou = "97" Then            '食事レコード
                rr("食事レコードフラグ") = 1
            Else
                rr("食事レコードフラグ") = 0
            End If

            rr("負担区分") = yakuzaisu
            ' 点数 is field 6 times field 7, each passed through Val. For example "3" and "25" give
            ' 75, and a non-numeric field counts as 0.
            rr("点数") = Val(day_nums) * Val(ryosyu_jikoKubun)
            Dt_rst.Rows.Add(rr)

            rec_number = rec_number + 1

        End While
        Dim itl_closer(0) As Integer
        ' FileClose takes an array of file numbers, so the single handle is wrapped in a
        ' one-element array.
        itl_closer(0) = DF1
        '2003.7.14に修正
        FileClose(itl_closer)

        ' Writes all new rows back to ch_AllRece, then closes the connection. The caller's Using
        ' disposes it afterwards.
        dbr.UpdateDataTable(Dt_rst)
        '20081031
        dbr.GetConnection().Close()

        ' Returns the receipt count taken from the last GO or RS line in the file.
        ImpCYO = ret_counter
        Exit Function
' Takes the drive letter for the message from the first character of the file path, since callers
' pass paths like "A:\RECEIPTC.UKE".
ImpCYO_ERR:
        MsgBox("UKEファイル(" & Strings.Left(rececsvfilename, 1) & ":\RECEIPTC.UKE)インポート時にエラーが発生しました。処理を中断します。" & vbCrLf & _
                "エラー番号：" & Str(Err().Number) & vbCrLf & _
                "エラーメッセージ：" & Err().Description)
        ' Stop  (debugger stop left in the handler; the message above is enough)
        Err.Clear()

        ' Tells MakeDumpTableForMultiVolume to stop. The function returns 0 here.
        flag_Chudan = 1
        Exit Function
    End Function

    ''' <summary>
    ''' Same line parsing as ImpCYO, but builds a new in-memory DataTable with the same columns
    ''' instead of writing to the database. The DataTable is returned through dt and the receipt
    ''' count is the return value.
    ''' </summary>
    Public Function ImpCYO_WOMDB(ByVal rececsvfilename As String, ByVal status_maime As Integer, ByVal mode_flag As Integer, _
                           ByRef dt As DataTable) As Integer
        'CSV形式ｼﾞｮｳﾎｳﾃｷｽﾄﾌｧｲﾙからインポート                2003.5.14
        'Impotr TextFile(send code,comma,separate file)
        'ImpCYO関数をDB無しでも動くように、修正
        'Return Value:Receipt Count
        'Args1:CSV File name(full path)
        'Args1:Quantum number of PC or Caucus

        Dim ret_counter As Integer, DF1 As Integer
        Dim recstr1 As String       'データセットへ読み込むCSVファイルのレコード
        Dim rece_type As String     'レコード識別(SI,IY)
        Dim csv_counter As Integer  'カウンタ(csvファイル１行目と対応）
        Dim rec_number As Integer   'レコード番号(ボリューム修正区分)
        Dim DR_rst As DataRow       'データセット１レコード
        Dim shokai_RE_flag As Integer
        Dim ayamari_junban As Integer
        Static ch_AllreceCounter As Integer
        Dim impjpcode As String
        'UPM
        Dim rResult As String
        Dim Syoubyou_Name As String

        '2004.2.9追加(公費２のデータセットが、レセプト枚数分行数があり、
        '                                連番がわりにつけることもできる。）
        Dim Multi_Point As Integer  '２以降の振り分けポイント
        Dim ir_uke_type As String
        Dim ir_uke_str As String
        Dim y_c_id As String
        Dim yakuzaisu As String
        Dim MapData As String
        Dim SinNameCode As String

        '1998/11/04に、
        '1996/11/04に、請求年月をir_ykstrに付与する。　「年月」をキーとする
        Dim NensituKey As String
        Dim Teikikai As String
        Dim daikoMap As String
        Dim recsubstr As String
        Dim daikofumoney As String


        Dim kensaController As String
        Dim HonkeFuNyu As String
        Dim Yakuzai As String
        Dim shoubyouID As String

        Dim kazyuKubun As String
        Dim kazyuKingaku As String


        Dim KazyunaiYakuzai As String
        Dim kazyugai_knk As String
        Dim kazyugai_ynk As String
        Dim KazyunaiDate As String

        Dim i As Integer

        Dim Rec_code As String
        Dim day_nums As String

        '摘要内のコード解析必要(サービスコード　等）
        Dim ch_tekiyou As String
        Dim ch_sinpou_tekiyou As String

        Dim ch_tekiyou_nai_kazyu_kingaku As String


        ch_tekiyou = ""
        ch_sinpou_tekiyou = ""

        On Error GoTo ImpCYO_ERR

        ' The ByRef table is always replaced with a new one, so any table the caller passed in is
        ' discarded.
        dt = New DataTable()
        dt.Columns.Add("カウンタ", Type.GetType("System.Int32"))
        dt.Columns.Add("レコード内容", Type.GetType("System.String"))
        dt.Columns.Add("ボリューム通し番号", Type.GetType("System.Int32"))
        dt.Columns.Add("レセプト通し番号", Type.GetType("System.Int32"))
        dt.Columns.Add("レコード識別情報", Type.GetType("System.String"))
        dt.Columns.Add("診療識別", Type.GetType("System.String"))
        dt.Columns.Add("食事レコードフラグ", Type.GetType("System.Int32"))
        dt.Columns.Add("負担区分", Type.GetType("System.String"))
        dt.Columns.Add("点数", Type.GetType("System.Int32"))
        dt.Columns.Add("電算化コード", Type.GetType("System.String"))


        DF1 = FreeFile()

        rec_number = 1
        FileOpen(DF1, rececsvfilename, OpenMode.Input, OpenAccess.Default)
        shokai_RE_flag = 0                      '初回のレセプト確認
        If status_maime = 1 Then
            ch_AllreceCounter = 0
        End If

        ayamari_junban = 0
        Dim recODBC As OleDbRecdn2kh
        While EOF(DF1) <> True
            recstr1 = LineInput(DF1)
            DR_rst = dt.NewRow()
            DR_rst.Item("カウンタ") = rec_number             '2001.9.13 追加
            DR_rst.Item("レコード内容") = recstr1
            ' Volume numbering follows the same rule as ImpCYO: 99 in single mode, otherwise the
            ' disk number.
            If mode_flag = SINGLE_mode Then
                DR_rst.Item("ボリューム通し番号") = SINGLE_mode
            Else
                DR_rst.Item("ボリューム通し番号") = status_maime
            End If

            'サブルーチン

            ir_uke_type = Strings.Left(recstr1, 2)
            DR_rst.Item("レコード識別情報") = ir_uke_type

            '初期化
            y_c_id = 0
            day_nums = "0"

            '初期化→初回処理  
            ch_tekiyou = "0"

            yakuzaisu = "0"
            ' Here 負担区分 is taken from Rec_code (field 3) and 点数 from field 6 times yakuzaisu
            ' (field 7). This gives the same values as ImpCYO even though the variables play
            ' different roles.
            Select Case ir_uke_type
                Case "RE"
                    ayamari_junban = ayamari_junban + 1

                    '2007.4.4
                    shokai_RE_flag = 0
                    '初回フラグON
                    y_c_id = 0
                    Rec_code = "0"

                    day_nums = "0"
                    ch_tekiyou = "0"
                    ch_sinpou_tekiyou = "0"
                Case "SI"

                    y_c_id = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 4)
                    Rec_code = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 3)

                    rece_type = "SI"

                    day_nums = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 6)
                    yakuzaisu = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 7)
                    '2007.3.9に追加
                    ch_tekiyou = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 2)
                    'carry_hidukeから摘要へ変更
                Case "IY"

                    y_c_id = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 4)
                    Rec_code = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 3)
                    rece_type = "IY"

                    day_nums = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 6)
                    yakuzaisu = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 7)
                    '2007.3.9に追加
                    ch_tekiyou = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 2)
                Case "TO"
                    '??toレコードをインポートしていなかったバグ　　2004.6.25
                    y_c_id = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 4)
                    Rec_code = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 3)

                    day_nums = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 6)
                    yakuzaisu = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 7)
                    '2007.3.9に追加
                    ch_tekiyou = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 2)

                Case "CO"

                    y_c_id = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 4)
                    Rec_code = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 3)

                    '2007.3.9に追加
                    ch_tekiyou = ch_ErrorCheckUtil.ch_YCsplit(recstr1, 2)
                ' Only GO closes a receipt in this version. An RS line falls into Case Else and
                ' keeps the current receipt number.
                Case "GO"
                    ret_counter = ayamari_junban
                    ayamari_junban = 0
                    '１ファイル１レセでの運用では問題ないが、1ファイル複数レセとなると、問題となる
                    shokai_RE_flag = 0
                    y_c_id = 0
                    Rec_code = "0"
                    day_nums = "0"
                    ch_tekiyou = "0"
                    ch_sinpou_tekiyou = "0"

                Case Else
                    y_c_id = 0
                    Rec_code = "0"
                    day_nums = "0"

                    ch_tekiyou = "0"
                    ch_sinpou_tekiyou = "0"
            End Select

            DR_rst.Item("電算化コード") = y_c_id
            DR_rst.Item("レセプト通し番号") = ayamari_junban

            If ch_tekiyou <> "" Then
                ch_sinpou_tekiyou = ch_tekiyou
                ch_tekiyou = ""
            End If
            DR_rst.Item("診療識別") = ch_sinpou_tekiyou
            If ch_sinpou_tekiyou = "97" Then            '食事レコード
                DR_rst.Item("食事レコードフラグ") = 1
            Else
                DR_rst.Item("食事レコードフラグ") = 0
            End If
            DR_rst.Item("負担区分") = Rec_code

            ' Example: field 6 "2" and field 7 "10" give 点数 20. Lines without these fields store
            ' 0.
            DR_rst.Item("点数") = Val(day_nums) * Val(yakuzaisu)
            dt.Rows.Add(DR_rst)
            rec_number = rec_number + 1
        End While
        Dim itl_closer(0) As Integer
        itl_closer(0) = DF1
        FileClose(itl_closer)

        ' Sorting the default view does not reorder dt.Rows itself. Only readers that go through
        ' DefaultView see the sorted order.
        dt.DefaultView.Sort = "カウンタ,ボリューム通し番号,レコード識別情報"
        ImpCYO_WOMDB = ret_counter
        Exit Function
ImpCYO_ERR:

        MsgBox("UKEファイル(" & Strings.Left(rececsvfilename, 1) & ":\RECEIPTC.UKE)インポート時にエラーが発生しました。処理を中断します。" & vbCrLf & _
                        "エラー番号：" & Str(Err().Number) & vbCrLf & _
                        "エラーメッセージ：" & Err().Description)
        ' Stop  (debugger stop left in the handler; the message above is enough)
        Err.Clear()
        flag_Chudan = 1
        Exit Function
    End Function

    ''' <summary>
    ''' Builds the FDContents row for receipt i on volume k. The order of calls matters: the view
    ''' must exist before the readers query it, and the derived fields need the values the readers
    ''' have already filled in.
    ''' </summary>
    Public Sub MakeOneReceQueryAndDumpTable(ByVal i As Integer, ByVal k As Integer)
        Dim SQL1 As String
        '20060310マルチボリューム対応
        Dim dbr As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")

        Try
            ' The view is dropped and recreated as a stored query so that each RecordFrom reader,
            ' which opens its own connection, sees only this receipt's lines.
            dbr.DeleteQueryWhenExist(ch_onereceqry)
            SQL1 = "CREATE VIEW ch_OneRece AS SELECT * FROM ch_AllRece WHERE (ボリューム通し番号 = " & k & " AND レセプト通し番号 = " & i & ");"
            dbr.ExecuteCommand(SQL1)

            ' Opens FDContents only to get its schema for NewRow. The new row is appended and
            ' saved at the end.
            Dim dtOneRece As DataTable = dbr.OpenDataTable(Dump_tablename)
            Dim rrOneRece As DataRow = dtOneRece.NewRow
            Dim rt As Integer
            rrOneRece("ボリューム通し番号") = k
            rrOneRece("レセプト通し番号") = i

            ' The IR line belongs to the volume, not to a receipt: it carries receipt number 0, so
            ' it is read from the whole ch_AllRece table by volume. The result codes in rt are not
            ' checked, so a reader that finds nothing just leaves its columns unset.
            rt = RecordFromIR(ch_AllreceTbl, k, rrOneRece)
            rt = RecordFromRE(ch_onereceqry, rrOneRece, 1)
            rt = RecordFromHO(ch_onereceqry, rrOneRece)
            rt = RecordFromRO(ch_onereceqry, rrOneRece)
            rt = RecordFromKO(ch_onereceqry, rrOneRece)
            ' 外在入フラグ below depends on 用紙種別 from RE and on the 一部負担金 columns from HO and RO. 総請求点
            ' depends on the HO, RO and KO 請求点 columns, so both must be computed after these
            ' readers.
            rt = RecordHyojunFutanFromSI(ch_onereceqry, rrOneRece)
            '20051126外在入フラグの計算一部負担金、総請求点の計算を新設
            rrOneRece("外在入フラグ") = GetGaiZaiNyu(rrOneRece("用紙種別"), rrOneRece("一部負担金fromHO_12"), rrOneRece("一部負担金fromRO_13"))
            ' Combines the 請求点 values using MakeSeikyutenStr's precedence: RO first, then HO, then
            ' 公費1.
            rrOneRece("総請求点") = MakeSeikyutenStr(rrOneRece("主保険分請求点fromHO"), rrOneRece("主保険分請求点fromRO"), rrOneRece("公費1分請求点"), rrOneRece("公費2分請求点"))
            dtOneRece.Rows.Add(rrOneRece)
            ' Saves the single new row. The connection is disposed in Finally even if a reader
            ' throws.
            dbr.UpdateDataTable(dtOneRece)
            dtOneRece.Dispose()
            dtOneRece = Nothing
        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates one FDContents row for each receipt 1..kensu of the current volume. Example: kensu 3
    ''' on volume 2 calls MakeOneReceQueryAndDumpTable with (1,2), (2,2) and (3,2).
    ''' </summary>
    Public Sub MakeDumpTable(ByVal kensu As Integer, ByVal status_maime As Integer, ByVal mode_flag As Integer)
        Dim i As Integer
        Dim SQL1 As String

        ' FDContents is emptied only for the first volume, so rows from earlier disks survive
        ' while later disks are added.
        If status_maime = 1 Then
            '20060310日に追加マルチボリューム処理対応
            Using dbr As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
                dbr.ExecuteCommand("delete * from FDContents")
            End Using
        End If

        '20080305追加
        If mode_flag = SINGLE_mode Then
            ' In single mode the volume key becomes 99 to match the ボリューム通し番号 stamped by ImpCYO.
            status_maime = SINGLE_mode
        End If
        ' Receipt numbers run from 1, matching the numbering ImpCYO assigns at each RE line.
        For i = 1 To kensu
            MakeOneReceQueryAndDumpTable(i, status_maime)
        Next
    End Sub

    ''' <summary>
    ''' Main multi-disk loop, built from the labels again, more_no_page and SetReturnValue. Each
    ''' pass validates the inserted disk, imports it, and either finishes or asks for the next disk.
    ''' The 請求年月 and 提出先 read from the first disk are locals that survive the GoTo jumps, so later
    ''' disks are compared against them within the same call. Returns the total receipt count read.
    ''' </summary>
    Public Function MakeDumpTableForMultiVolume(ByVal D_alphabet As String, ByVal status_maime As Integer) As Integer
        Dim ansstr As String
        Dim shokaiTeisyutusaki As String
        Dim ChangedTeisyutusaki As String
        Dim UKE_file As String
        Dim DF1 As Integer
        Dim firstline As String
        Dim exist_ir As String

        Dim EOF_lineC As String
        Dim shokaiTeinenTsuki As String
        Dim ChangedTeinenTsuki As String

        Dim ans1 As Integer
        Dim ans2 As Integer

        'マルチボリュームの場合の戻り値
        Dim kensu As Integer
        Dim RecCount As Integer     '戻り値レセプト数
        Dim rt As Integer


        Dim ImpedFile As String
        Dim ImpedCYOcounter As Integer
        Dim last_rec_no As Integer
        Dim Mode_Flag As Integer

        Dim ir_ykstr_owari As String

        Dim TeseikyuKikan As String
        Dim shonenTime As String
        Dim newNensitsuIRstr As String

        '20051202
        '20060114upd
        '20080305日変更
        '20080511


        Dim recordEnd As String

' Re-entry point for each retry and each new disk. status_maime holds the disk number currently
' expected.
again:
        InitCheck(D_alphabet, status_maime)
        ' A cancel during InitCheck is detected only through the shared flag.
        If flag_Chudan <> 0 Then Exit Function      'イニチェックで中断の場合

        ansstr = ""
        UKE_file = D_alphabet & ":\RECEIPTC.UKE"
        DF1 = FreeFile()
        FileOpen(DF1, UKE_file, OpenMode.Input, OpenAccess.Default)
        ' The first line is expected to be the IR or YK header. The second line is kept for its
        ' field 4, shown later as the 診療 month.
        firstline = LineInput(DF1)
        EOF_lineC = LineInput(DF1)
        ' Jumps to 30 bytes before the end of the file and reads to EOF, so ansstr ends up holding
        ' the last line. The first read after the seek may be a partial line, but the loop keeps
        ' overwriting ansstr.
        Seek(DF1, LOF(DF1) - 30)
        While EOF(DF1) <> True
            ansstr = LineInput(DF1)
        End While
        Dim itl_closer(0) As Integer
        itl_closer(0) = DF1
        FileClose(itl_closer)

        ' The header line must start with IR or YK. Otherwise the user is asked to reinsert the
        ' disk, and OK restarts the whole check.
        If (Left(firstline, 2) <> "IR" And Left(firstline, 2) <> "YK") Then

            ans1 = MsgBox("このディスク内のCSVファイル「RECEIPTC.UKE」にはIRレコードがありません。" & vbCrLf & _
                            "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OKCancel)
            If ans1 = MsgBoxResult.Cancel Then
                rt = DumpFDUtil.cancel_utility(status_maime, "")
                Exit Function
            Else
                GoTo again
            End If
        End If

        '1998.3.18
        '再び摘要項目での判断(1枚目に挿入されたファイルとDisk入換えではGOも考えるべき）2004.1008

IR_YK_Check:
        ' The last line must be a GO record. A file that does not end in GO is rejected before
        ' anything is imported.
        If Left(ansstr, 2) <> "GO" Then
            ans1 = MsgBox("このディスク内のCSVファイル「RECEIPTC.UKE」にはGOレコードがありません。" & vbCrLf & _
                            "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OKCancel)
            If ans1 = MsgBoxResult.Cancel Then
                rt = DumpFDUtil.cancel_utility(status_maime, "")
                Exit Function
            Else
                GoTo again
            End If
        End If

        ' A nonzero result means the user asked to retry with another disk. A zero result
        ' continues with this disk.
        rt = Maime_Check(status_maime, firstline)
        If rt <> 0 Then
            GoTo again
        End If


        ChangedTeinenTsuki = ""

        ' Field 8 of the header is the 請求年月. Disk 1 records it, and every later disk must match it
        ' or the user is asked to swap disks.
        If status_maime = 1 Then
            shokaiTeinenTsuki = ch_ErrorCheckUtil.ch_YCsplit(firstline, 8)

        Else
            ChangedTeinenTsuki = ch_ErrorCheckUtil.ch_YCsplit(firstline, 8)
            If shokaiTeinenTsuki <> ChangedTeinenTsuki Then
                ans1 = MsgBox("このディスクに記録されている請求月(" & ConvFDtoMultiVolume.GetNenTsukiStr(ChangedTeinenTsuki) & _
                              ")が、一枚目に記録されていた請求月(" & ConvFDtoMultiVolume.GetNenTsukiStr(shokaiTeinenTsuki) & _
                              ")と異なります。" & vbCrLf & _
                              "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OKCancel)
                If ans1 = MsgBoxResult.Cancel Then
                    rt = DumpFDUtil.cancel_utility(status_maime, "")
                    Exit Function
                Else
                    GoTo again
                End If
            End If
        End If

        ChangedTeisyutusaki = ""
        ' Same pattern for field 2, the 提出先: recorded from disk 1 and compared on each later disk.
        If status_maime = 1 Then
            shokaiTeisyutusaki = ch_ErrorCheckUtil.ch_YCsplit(firstline, 2)
        Else
            ChangedTeisyutusaki = ch_ErrorCheckUtil.ch_YCsplit(firstline, 2)
            If ChangedTeisyutusaki <> shokaiTeisyutusaki Then
                ans1 = MsgBox("このディスクに記録されている提出先機関(" & ch_ErrorCheckUtil.GetKikanStrForErcheck(ChangedTeisyutusaki) & _
                              ")が、一枚目に記録されていた提出先機関(" & ch_ErrorCheckUtil.GetKikanStrForErcheck(shokaiTeisyutusaki) & _
                              ")と異なります。" & vbCrLf & _
                              "ディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OKCancel)
                If ans1 = MsgBoxResult.Cancel Then
                    rt = DumpFDUtil.cancel_utility(status_maime, "")
                    Exit Function
                Else
                    GoTo again
                End If
            End If
        End If

        ' When the first disk's last line ends in "99", the run switches to single mode and every
        ' row is stored under volume 99.
        If status_maime = 1 And Right(ansstr, 2) = "99" Then        'システム内データ処理
            Mode_Flag = SINGLE_mode
        End If

        Using dbr As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            ' ImpCYO both creates ch_AllRece (on disk 1) and fills it. Its return value is the
            ' receipt count for this disk.
            ImpedCYOcounter = ImpCYO(UKE_file, status_maime, Mode_Flag, dbr)
        End Using

        If flag_Chudan <> 0 Then Exit Function      'インポートCYOで中断の場合

        ' Running total across disks. This is what the function returns whether it finishes
        ' normally or the user cancels between disks.
        RecCount = RecCount + ImpedCYOcounter

        '1998.11.18に移動
        If ImpedCYOcounter = 0 Then         '初日インポート不能時
            ' A zero count covers both a file without GO or RS lines and an import error.
            rt = DumpFDUtil.cancel_utility(status_maime, "UKEファイルをインポートすることができませんでした。")
            Exit Function
        End If

        '20060310モジュール化
        MakeDumpTable(ImpedCYOcounter, status_maime, Mode_Flag)

        ' Field 4 of the GO line equal to "99" means no further disk follows, so the run skips to
        ' the final message.
        ir_ykstr_owari = ch_ErrorCheckUtil.ch_YCsplit(ansstr, 4)
        '.1998/11/05に請求年月をir_ykstrに付与。それにより表示不能な枚数が発生してくる
        If ir_ykstr_owari = "99" Then
            GoTo more_no_page
        End If

        'IRレコード枚数が終データ内容のものと異なる時

        shonenTime = ch_ErrorCheckUtil.ch_YCsplit(EOF_lineC, 4)

        ' Reports what was read and asks for disk status_maime + 1. Cancel ends the run early with
        ' the receipts read so far.
        ans1 = MsgBox(ConvFDtoMultiVolume.GetNenTsukiStr(shonenTime) & "診療、" & ConvFDtoMultiVolume.GetNenTsukiStr(shokaiTeinenTsuki) & _
                        "請求分のデータ(全" & ImpedCYOcounter & "件)を読み込みました。" & vbCrLf & _
                            status_maime + 1 & "枚目のディスクを挿入してください。" & vbCrLf & _
                            "処理を中断してレポートを見る場合は、「キャンセル」を押してください。この場合、処理を再開させることはできませんのでご了承下さい。", _
                            MsgBoxStyle.OKCancel)

        ' flag_Chudan 2 marks a user stop between disks, as distinct from the value 1 set by an
        ' import error.
        If ans1 = MsgBoxResult.Cancel Then          '読み込み時形式エラー発生によるキャンセル時
            MakeDumpTableForMultiVolume = RecCount
            flag_Chudan = 2
            Exit Function
        Else                                        '継続を宣言時
            If ans1 = MsgBoxResult.OK Then
                ' Moves on to the next expected disk number and repeats every check for it.
                status_maime = status_maime + 1
                GoTo again
            End If
        End If
        GoTo SetReturnValue
more_no_page:
        '20080317
        ans1 = MsgBox(ConvFDtoMultiVolume.GetNenTsukiStr(shokaiTeinenTsuki) & "請求分のデータ(全" & status_maime & "枚" & RecCount & "件)を読み込みました。" & vbCrLf & _
                            "明細出力画面に移ります。条件を指定してレポート出力が出来ます。", MsgBoxStyle.OKOnly)
' Both exit paths, normal completion and the last-disk message, return the accumulated count.
SetReturnValue:
        MakeDumpTableForMultiVolume = RecCount
    End Function

    ''' <summary>
    ''' Checks that disk k is the one inserted. Field 9 of the header plus 1 gives the disk's own
    ''' position. It returns 1 only when the positions differ and the user chose OK to retry. It
    ''' returns 0 when they match, or when they differ and the user cancels after cancel_utility has
    ''' run.
    ''' </summary>
    Public Function Maime_Check(ByVal k As Integer, ByVal ir_ykstr As String) As Integer
        '戻り値は１：OK　0：NG

        Dim yourmaime As Integer
        Dim actmaime As Integer
        Dim ans1 As Integer
        Dim rt As Integer
        Maime_Check = 0
        ' Example: a header with field 9 "0" gives position 1, and field 9 "1" gives position 2.
        yourmaime = Val(ch_ErrorCheckUtil.ch_YCsplit(ir_ykstr, 9)) + 1
        If k <> yourmaime Then
            ans1 = MsgBox("このディスクはマルチボリュームの" & yourmaime & "番目に記録されています。" & vbCrLf & _
                            "処理を続行するには" & k & "番目と記録されたディスクが必要です。" & vbCrLf & _
                            "順序通りにディスクを挿入しなおしてから「OK」ボタンを押してください。", MsgBoxStyle.OKCancel)
            If ans1 = MsgBoxResult.Cancel Then
                rt = DumpFDUtil.cancel_utility(k, "")
            Else
                ' Signals the caller to jump back and re-read the newly inserted disk.
                Maime_Check = 1
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies 提出先, 県番号, 医療機関 fields and 請求年月 from volume k's IR line into Du_rst. It needs exactly
    ''' one IR line for that volume; otherwise it returns 1 and the row is left untouched.
    ''' </summary>
    Public Function RecordFromIR(ByVal tablename As String, _
                                 ByVal k As Integer, _
                                 ByVal Du_rst As DataRow) As Integer
        'キーは２つ（ボリューム通し番号、レコード識別情報）
        Dim sql As String
        Dim dt_ir As DataTable
        Dim SQLFromIR As String     '仮変数
        Dim cnt_rst As Integer
        Dim dbr As OleDbRecdn2kh
        'ボリューム通し番号１のレコード識別情報'[IR]を条件に急速検索
        SQLFromIR = "SELECT * FROM " & tablename & " WHERE (ボリューム通し番号 = " & k & " AND レコード識別情報 = 'IR') ORDER BY カウンタ;"
        ' Queries the whole table named by the caller rather than the per-receipt view, because
        ' the IR line has receipt number 0.
        dbr = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Try
            dt_ir = dbr.OpenDataTable(SQLFromIR, tablename)
            '20051127(L31,L32)
            If dt_ir.Rows.Count = 1 Then
                ' Exactly one match is required. Zero or several IR lines for the volume return 1.
                sql = dt_ir.Rows(0).Item("レコード内容")
            Else
                RecordFromIR = 1
                dbr.Dispose()
                GoTo RecordIRReturn
            End If
            dt_ir = Nothing
            'サブルーチン
            Du_rst("提出先") = ch_ErrorCheckUtil.ch_YCsplit(sql, 2)
            ' Fields 2, 3, 5, 7 and 8 of the IR line fill these five columns. Field 4 and field 6
            ' are skipped.
            Du_rst("県番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 3)
            Du_rst("医療機関コード") = ch_ErrorCheckUtil.ch_YCsplit(sql, 5)
            Du_rst("医療機関名称") = ch_ErrorCheckUtil.ch_YCsplit(sql, 7)
            Du_rst("請求年月") = ch_ErrorCheckUtil.ch_YCsplit(sql, 8)
        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try
RecordIRReturn:
    End Function

    ''' <summary>
    ''' Fills patient and 用紙種別 columns from the receipt's RE line in the view. It returns 1 and
    ''' leaves the row unchanged unless exactly one RE line is found. A nonzero mode also copies
    ''' field 12 into 特記事項.
    ''' </summary>
    Public Function RecordFromRE(ByVal queryname As String, _
                                ByVal Du_rst As DataRow, ByVal mode As Integer) As Integer

        Dim i As Integer
        Dim sql As String
        Dim dt_ir As DataTable
        Dim SQLFromIR As String     '仮変数
        Dim cnt_rst As Integer
        Dim AmariStr As String
        Dim JukenSetai As String

        Dim recNototal As Integer
        Dim RecType As String

        'ボリューム通し番号１のレコード識別情報'[IR]を条件に急速検索
        SQLFromIR = "SELECT * FROM " & queryname & " WHERE (レコード識別情報 = 'RE') ORDER BY カウンタ;"
        Dim dbr As OleDbRecdn2kh = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Try
            dt_ir = dbr.OpenDataTable(SQLFromIR, queryname)
            '20051127(L31,L32)
            If dt_ir.Rows.Count = 1 Then
                ' A GoTo out of the Try block still runs Finally, so the connection is disposed on
                ' both paths.
                sql = dt_ir.Rows(0).Item("レコード内容")
            Else
                RecordFromRE = 1
                GoTo RecordREReturn
            End If
            dt_ir = Nothing

            ' 患者番号 comes from field 14, after the fields 3 to 8 that follow it in column order.
            Du_rst("患者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 14)
            Du_rst("診療年月") = ch_ErrorCheckUtil.ch_YCsplit(sql, 4)
            '20051104用紙種別を2文字から1文字に変更（公費１〜３用紙を読み込むため）
            RecType = ch_ErrorCheckUtil.ch_YCsplit(sql, 3)
            Du_rst("用紙種別") = RecType
            Du_rst("患者氏名") = ch_ErrorCheckUtil.ch_YCsplit(sql, 5)
            Du_rst("患者性別") = ch_ErrorCheckUtil.ch_YCsplit(sql, 6)
            Du_rst("患者生年月日") = ch_ErrorCheckUtil.ch_YCsplit(sql, 7)
            Du_rst("給付割合") = ch_ErrorCheckUtil.ch_YCsplit(sql, 8)
            If mode <> 0 Then
                Du_rst("特記事項") = ch_ErrorCheckUtil.ch_YCsplit(sql, 12)
            End If
        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try
RecordREReturn:
    End Function

    ''' <summary>
    ''' Looks up the RE line by line counter instead of by view. It first finds the receipt number
    ''' of the row whose カウンタ equals counter, then finds the first row with that receipt number
    ''' whose field 1 is "RE". It returns 1 when none is found.
    ''' </summary>
    Public Function RecordFromRE_AllRece(ByVal queryname As String, _
                                ByVal Du_rst As DataRow, ByVal mode As Integer, ByVal counter As Integer) As Integer
        Dim i As Integer
        Dim sql As String
        Dim dbr As OleDbRecdn2kh
        Dim SQLFromIR As String     '仮変数
        Dim cnt_rst As Integer
        Dim dr As OleDbDataReader
        Dim ayamari_number As Integer
        Dim ret_line As String
        Dim re_check_type As String
        '交通費レコードを誤ってREレコードとしない

        '4行は新設
        dbr = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Try
            ' First pass: the first row read with a matching カウンタ supplies the receipt number. If
            ' no row matches, Junban stays 0.
            dr = dbr.OpenRecordSet(queryname)

            Dim Junban As Integer
            Junban = 0
            While dr.Read()
                If dr("カウンタ") = counter Then
                    Junban = dr("レセプト通し番号")
                    Exit While
                End If
            End While


            'レコードのカウンタ数をキーとする
            dr = dbr.OpenRecordSet(queryname)

            ' Second pass over a freshly opened reader. An empty sql after the loop means no RE
            ' line was found for that receipt.
            sql = ""
            While dr.Read()
                If dr("レセプト通し番号") = Junban Then
                    ret_line = dr("レコード内容")
                    re_check_type = ch_ErrorCheckUtil.ch_YCsplit(ret_line, 1)
                    If re_check_type = "RE" Then
                        sql = ret_line
                        'レセプト通し番号をキーとする
                        Exit While
                    End If
                End If
            End While
            dbr.Dispose()

            ' The connection has already been disposed by this point, and Finally disposes it
            ' again on exit.
            If sql = "" Then
                RecordFromRE_AllRece = 1
                GoTo RecordRE_AllReceReturn
            End If
            dr = Nothing

            Du_rst("患者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 14)
            Du_rst("診療年月") = ch_ErrorCheckUtil.ch_YCsplit(sql, 4)
            '20051104用紙種別を2文字から1文字に変更（公費１〜３用紙を読み込むため）

            Dim RecType As String
            RecType = ch_ErrorCheckUtil.ch_YCsplit(sql, 3)
            Du_rst("用紙種別") = RecType
            Du_rst("患者氏名") = ch_ErrorCheckUtil.ch_YCsplit(sql, 5)
            Du_rst("患者性別") = ch_ErrorCheckUtil.ch_YCsplit(sql, 6)
            Du_rst("患者生年月日") = ch_ErrorCheckUtil.ch_YCsplit(sql, 7)
            Du_rst("給付割合") = ch_ErrorCheckUtil.ch_YCsplit(sql, 8)
            If mode <> 0 Then
                Du_rst("特記事項") = ch_ErrorCheckUtil.ch_YCsplit(sql, 12)
            End If
        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try
RecordRE_AllReceReturn:
    End Function

    ''' <summary>
    ''' Fills the same columns as RecordFromRE_AllRece from the shared currentRERecord string,
    ''' without opening a connection. An empty cached string returns 1 and leaves the row untouched.
    ''' </summary>
    Public Function RecordFromRE_AllRece_UseCache(ByVal queryname As String, _
                                ByVal Du_rst As DataRow, ByVal mode As Integer) As Integer
        'Cacheした値を使う上記関数の高速版。
        Dim i As Integer
        Dim sql As String
        Dim SQLFromIR As String     '仮変数
        Dim cnt_rst As Integer

        Dim ayamari_number As Integer

        ' The caller must have stored the receipt's RE line in currentRERecord beforehand. This
        ' function never sets it.
        If currentRERecord = "" Then
            RecordFromRE_AllRece_UseCache = 1
            GoTo RecordRE_AllReceReturn
        Else
            sql = currentRERecord
            Du_rst("患者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 14)
            Du_rst("診療年月") = ch_ErrorCheckUtil.ch_YCsplit(sql, 4)
            Dim RecType As String
            RecType = ch_ErrorCheckUtil.ch_YCsplit(sql, 3)
            Du_rst("用紙種別") = RecType
            Du_rst("患者氏名") = ch_ErrorCheckUtil.ch_YCsplit(sql, 5)
            Du_rst("患者性別") = ch_ErrorCheckUtil.ch_YCsplit(sql, 6)
            Du_rst("患者生年月日") = ch_ErrorCheckUtil.ch_YCsplit(sql, 7)
            Du_rst("給付割合") = ch_ErrorCheckUtil.ch_YCsplit(sql, 8)
            If mode <> 0 Then
                Du_rst("特記事項") = ch_ErrorCheckUtil.ch_YCsplit(sql, 12)
            End If

        End If

RecordRE_AllReceReturn:
    End Function

    ''' <summary>
    ''' Copies the main insurance columns from the receipt's first HO line, ordered by カウンタ. Without
    ''' an HO line it returns 0 and leaves those columns unset, which RecordFromRO may then fill
    ''' instead.
    ''' </summary>
    Public Function RecordFromHO(ByVal queryname As String, _
                                ByVal Du_rst As DataRow) As Integer
        Dim i As Integer
        Dim sql As String
        Dim dr As OleDbDataReader
        Dim SQLFromIR As String     '仮変数
        Dim cnt_rst As Integer
        Dim hokenStr As String
        'ボリューム通し番号１のレコード識別情報'[IR]を条件に急速検索

        SQLFromIR = "SELECT * FROM " & queryname & " WHERE (レコード識別情報 = 'HO') ORDER BY カウンタ;"
        Dim dbr As OleDbRecdn2kh = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Try
            dr = dbr.OpenQuery(SQLFromIR)
            ' Only the first HO row is read, whatever the count.
            If dr.HasRows() Then
                dr.Read()
                sql = dr("レコード内容")
            Else
                If dr.HasRows() = False Then
                    dbr.Dispose()
                    GoTo RecordHOReturn
                Else
                    RecordFromHO = 1
                    dbr.Dispose()
                    GoTo RecordHOReturn
                End If
            End If

            'マイナス１は、レコード長の調整
            '1999.9.19に追加
            dr = Nothing

            Du_rst("主保険保険者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 2)
            ' The 法別番号 is the first two characters of field 2, with two spaces mapped to "01".
            ' Example: "06123456" gives "06", and "  123456" gives "01".
            hokenStr = Strings.Left(ch_ErrorCheckUtil.ch_YCsplit(sql, 2), 2)

            If hokenStr = "  " Then
                Du_rst("主保険法別番号") = "01"
            Else
                Du_rst("主保険法別番号") = hokenStr
            End If
            ' 被保険者番号 is field 3 and field 4 joined with no separator.
            Du_rst("主保険被保険者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 3) & ch_ErrorCheckUtil.ch_YCsplit(sql, 4)
            Du_rst("主保険診療実日数fromHO") = ch_ErrorCheckUtil.ch_YCsplit(sql, 5)
            Du_rst("主保険分請求点fromHO") = ch_ErrorCheckUtil.ch_YCsplit(sql, 6)
            Du_rst("一部負担金fromHO_12") = ch_ErrorCheckUtil.ch_YCsplit(sql, 12)
            Du_rst("一部負担金fromHO_13") = ch_ErrorCheckUtil.ch_YCsplit(sql, 13)
            Du_rst("一部負担金fromHO_14") = ch_ErrorCheckUtil.ch_YCsplit(sql, 14)
            Du_rst("一部負担金fromHO_15") = ch_ErrorCheckUtil.ch_YCsplit(sql, 15)

            '200006.19に追加
            Du_rst("主保険分食事療養日数fromHO") = ch_ErrorCheckUtil.ch_YCsplit(sql, 8)
            Du_rst("主保険分食事療養請求円fromHO") = ch_ErrorCheckUtil.ch_YCsplit(sql, 9)
            Du_rst("職務上の事由") = ch_ErrorCheckUtil.ch_YCsplit(sql, 10)


        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try

RecordHOReturn:
    End Function

    ''' <summary>
    ''' Same as RecordFromHO but for the RO line. It also fills the 老人保険 columns from fields 10 and
    ''' 11, and writes to the same 主保険 columns, so when a receipt has both lines RO overwrites HO.
    ''' </summary>
    Public Function RecordFromRO(ByVal queryname As String, _
                                 ByVal Du_rst As DataRow) As Integer
        'キーは２つ（ボリューム通し番号、レコード識別情報）
        Dim i As Integer
        Dim sql As String
        Dim dr As OleDbDataReader
        Dim SQLFromIR As String     '仮変数
        Dim cnt_rst As Integer

        Dim hokenStr As String
        'ボリューム通し番号１のレコード識別情報'[IR]を条件に急速検索
        SQLFromIR = "SELECT * FROM " & queryname & " WHERE (レコード識別情報 = 'RO') ORDER BY カウンタ;"
        Dim dbr As OleDbRecdn2kh = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Try
            ' Only the first RO row by カウンタ is used. No RO row returns 0 with the columns unset.
            dr = dbr.OpenQuery(SQLFromIR)
            If dr.HasRows() = True Then
                '20051128(L35,L36)
                dr.Read()
                sql = dr("レコード内容")
            Else
                If dr.HasRows() = False Then
                    dbr.Dispose()
                    GoTo RecordROReturn
                Else
                    RecordFromRO = 1
                    dbr.Dispose()
                    GoTo RecordROReturn
                End If
            End If
            '当該レコードは一レセに一枚しか現れないので、ループ処理は必要ナシ
            'マイナス１はレコード長の調整に必要
            '1999.9.19に修正

            dr = Nothing

            Du_rst("主保険保険者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 2)
            hokenStr = Strings.Left(ch_ErrorCheckUtil.ch_YCsplit(sql, 2), 2)
            If hokenStr = "  " Then
                Du_rst("主保険法別番号") = "01"
            Else
                Du_rst("主保険法別番号") = hokenStr
            End If
            Du_rst("主保険被保険者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 3) & ch_ErrorCheckUtil.ch_YCsplit(sql, 4)

            '1999.6.16に追加
            Du_rst("老人保険負担者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 10)
            ' Unlike the main insurer number, this 法別番号 has no "01" default for blank prefixes.
            Du_rst("老人保険法別番号") = Strings.Left(ch_ErrorCheckUtil.ch_YCsplit(sql, 10), 2)
            Du_rst("老人保険受給者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 11)

            Du_rst("主保険診療実日数fromRO") = ch_ErrorCheckUtil.ch_YCsplit(sql, 5)
            Du_rst("主保険分請求点fromRO") = ch_ErrorCheckUtil.ch_YCsplit(sql, 6)
            Du_rst("一部負担金fromRO_12") = ch_ErrorCheckUtil.ch_YCsplit(sql, 12)
            Du_rst("一部負担金fromRO_13") = ch_ErrorCheckUtil.ch_YCsplit(sql, 13)
            Du_rst("一部負担金fromRO_14") = ch_ErrorCheckUtil.ch_YCsplit(sql, 14)

            Du_rst("主保険分食事療養日数fromRO") = ch_ErrorCheckUtil.ch_YCsplit(sql, 8)
            Du_rst("主保険分食事療養請求円fromRO") = ch_ErrorCheckUtil.ch_YCsplit(sql, 9)
        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try
RecordROReturn:
    End Function

    ''' <summary>
    ''' Copies 公費 columns from the receipt's KO lines: the first line in カウンタ order fills 公費1 and
    ''' the second fills 公費2. A third or later line is ignored. With no KO line it returns 0 and
    ''' writes nothing.
    ''' </summary>
    Public Function RecordFromKO(ByVal queryname As String, _
                                  ByVal Du_rst As DataRow) As Integer
        '20051128(L38〜)の方法を参考に古いデータを全面的に取り込む
        'データが無い場合、非現実的だが全てナシで初期化。（ステータス１）
        'データが高々２行なことを前提
        Dim i As Integer
        Dim sql As String
        Dim sql1 As String = ""
        Dim dt_ir As DataTable
        Dim SQLFromIR As String     '仮変数
        Dim cnt_rst As Integer
        Dim dbr As OleDbRecdn2kh
        'ボリューム通し番号１のレコード識別情報'[IR]を条件に急速検索
        SQLFromIR = "SELECT * FROM " & queryname & " WHERE (レコード識別情報 = 'KO') ORDER BY カウンタ;"
        Dim Rec_Count As Integer
        dbr = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Try
            dt_ir = dbr.OpenDataTable(SQLFromIR, queryname)

            ' With 0 rows nothing is written. With 1 row sql1 stays empty, so the 公費2 columns are
            ' skipped.
            Rec_Count = dt_ir.Rows.Count
            If Rec_Count = 0 Then
                GoTo ReturnKO
            Else
                sql = dt_ir.Rows(0).Item("レコード内容")
                If Rec_Count > 1 Then
                    sql1 = dt_ir.Rows(1).Item("レコード内容")
                End If
            End If

            dt_ir = Nothing
            'サブルーチン
            Du_rst("公費1保険者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 2)
            ' The 法別番号 is the first two characters of field 2, stored as-is.
            Du_rst("公費1法別番号") = Strings.Left(ch_ErrorCheckUtil.ch_YCsplit(sql, 2), 2)
            Du_rst("公費1被保険者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql, 3)
            Du_rst("公費1診療実日数") = ch_ErrorCheckUtil.ch_YCsplit(sql, 5)
            Du_rst("公費1分請求点") = ch_ErrorCheckUtil.ch_YCsplit(sql, 6)

            Du_rst("公費1分一部負担金KO_7") = ch_ErrorCheckUtil.ch_YCsplit(sql, 7)
            Du_rst("公費1分一部負担金KO_8") = ch_ErrorCheckUtil.ch_YCsplit(sql, 8)
            Du_rst("公費1分一部負担金KO_9") = ch_ErrorCheckUtil.ch_YCsplit(sql, 9)

            '20060310。１行１名を前提とする
            Du_rst("公費1分食事療養日数") = ch_ErrorCheckUtil.ch_YCsplit(sql, 11)
            Du_rst("公費1分食事療養請求円") = ch_ErrorCheckUtil.ch_YCsplit(sql, 12)

            ' The 公費2 columns are written only when a second KO line exists.
            If sql1 <> "" Then
                Du_rst("公費2保険者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 2)
                Du_rst("公費2法別番号") = Strings.Left(ch_ErrorCheckUtil.ch_YCsplit(sql1, 2), 2)
                Du_rst("公費2被保険者番号") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 3)
                Du_rst("公費2診療実日数") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 5)
                Du_rst("公費2分請求点") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 6)
                Du_rst("公費2分一部負担金KO_7") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 7)
                Du_rst("公費2分一部負担金KO_8") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 8)
                Du_rst("公費2分一部負担金KO_9") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 9)
                Du_rst("公費2分食事療養日数") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 11)
                Du_rst("公費2分食事療養請求円") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 12)
            End If
        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try
ReturnKO:
    End Function

    ''' <summary>
    ''' Picks out the receipt's SI lines whose 電算化コード is one of the five listed codes. Up to three
    ''' of them, in カウンタ order, fill slots 1 to 3 with fields 6, 7 and 3. Extra matches are ignored,
    ''' and no match writes nothing.
    ''' </summary>
    Public Function RecordHyojunFutanFromSI(ByVal queryname As String, _
                              ByVal Du_rst As DataRow) As Integer
        '20060112だけ_SI_1(L41)の方法を参考に古いデータを全面的に取り込む
        'データが無い場合、非現実的だが全てナシで初期化。（ステータス１）
        'データが高々２行なことを前提
        Dim i As Integer
        Dim sql As String
        Dim sql1 As String = ""
        Dim sql2 As String = ""
        Dim dt_ir As DataTable
        Dim SQLFromIR As String     '仮変数
        Dim cnt_rst As Integer
        Dim dbr As OleDbRecdn2kh

        'ボリューム通し番号１のレコード識別情報'[IR]を条件に急速検索
        SQLFromIR = "SELECT * FROM " & queryname & " WHERE (レコード識別情報 = 'SI' AND (電算化コード = '197000810' OR 電算化コード = '197000910' OR 電算化コード = '197001010' OR 電算化コード = '197001110' OR 電算化コード = '197001210' )) ORDER BY カウンタ;"
        ' Matching relies on 電算化コード having been stored from field 4 by ImpCYO.
        Dim Rec_Count As Integer
        dbr = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Try
            dt_ir = dbr.OpenDataTable(SQLFromIR, queryname)

            Rec_Count = dt_ir.Rows.Count

            If Rec_Count = 0 Then
                GoTo ReturnSI
            Else
                ' The second and third slots are filled only when the query returned that many
                ' rows, since sql1 and sql2 start empty.
                sql = dt_ir.Rows(0).Item("レコード内容")
                If Rec_Count > 1 Then
                    sql1 = dt_ir.Rows(1).Item("レコード内容")
                    If Rec_Count > 2 Then
                        sql2 = dt_ir.Rows(2).Item("レコード内容")
                    End If
                End If
            End If

            dt_ir = Nothing

            'ナカナカわかない。10個の混在は、不自然だから、再考

            'この時点では、0は認定を受けていない
            dbr.Dispose()

            ' Each slot takes the amount from field 6, the days from field 7 and the 負担区分 from
            ' field 3.
            Du_rst("食事療養標準負担額1") = ch_ErrorCheckUtil.ch_YCsplit(sql, 6)
            Du_rst("食事療養標準負担額日数1") = ch_ErrorCheckUtil.ch_YCsplit(sql, 7)
            Du_rst("食事療養標準負担額負担区分1") = ch_ErrorCheckUtil.ch_YCsplit(sql, 3)

            If sql1 <> "" Then
                Du_rst("食事療養標準負担額2") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 6)
                Du_rst("食事療養標準負担額日数2") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 7)
                Du_rst("食事療養標準負担額負担区分2") = ch_ErrorCheckUtil.ch_YCsplit(sql1, 3)
            End If
            If sql2 <> "" Then
                Du_rst("食事療養標準負担額3") = ch_ErrorCheckUtil.ch_YCsplit(sql2, 6)
                Du_rst("食事療養標準負担額日数3") = ch_ErrorCheckUtil.ch_YCsplit(sql2, 7)
                Du_rst("食事療養標準負担額負担区分3") = ch_ErrorCheckUtil.ch_YCsplit(sql2, 3)
            End If
        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try
ReturnSI:
    End Function

    Public Function GetTeisyutusaki() As String
        Dim dr As OleDbDataReader
        Dim dbr As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
        Try
            dr = dbr.OpenRecordSet(Dump_tablename)
            ' Returns "0" when FDContents is empty. Otherwise it returns 提出先 from the first row
            ' the reader returns.
            GetTeisyutusaki = "0"
            If dr.HasRows Then
                dr.Read()
                GetTeisyutusaki = dr("提出先")
            End If
            dr = Nothing
        Finally
            If dbr IsNot Nothing Then
                dbr.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Derives 外在入フラグ from the 用紙種別 code and the 一部負担金 values. It returns 2 for an odd code. For an
    ''' even code it returns 1 when the last digit is 8 or 0 and at least one amount is non-empty,
    ''' and 0 otherwise.
    ''' </summary>
    Public Function GetGaiZaiNyu(ByVal shubetsu As String, ByVal futankin_ho As Object, ByVal futankin_ro As Object) As Integer
        'CreReportで使用したパラメータを、リポートテーブル作成時に特定するために外在入フラグを追加
        If Val(shubetsu) Mod 2 = 1 Then
            ' Example: "1111" is odd, so the result is 2.
            GetGaiZaiNyu = 2
        Else
            ' ToString turns DBNull into an empty string, so two unset columns count as empty.
            ' Example: "1118" with HO_12 "500" gives 1, and "1112" gives 0.
            If (Val(Right(shubetsu, 1)) = 8 Or Val(Right(shubetsu, 1)) = 0) _
                And Not (futankin_ho.ToString() = "" And futankin_ro.ToString() = "") Then
                GetGaiZaiNyu = 1
            Else
                GetGaiZaiNyu = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the 総請求点 text from the first non-empty value in the order RO, HO, 公費1. When all are
    ''' empty it returns "0".
    ''' </summary>
    Public Function MakeSeikyutenStr(ByVal ho_str As Object, ByVal ro_str As Object, ByVal ko1_str As Object, ByVal ko2_str As Object) As String
        ' DBNull values become empty strings first, so the comparisons below do not compare
        ' against DBNull.
        If IsDBNull(ho_str) Then ho_str = ""
        If IsDBNull(ro_str) Then ro_str = ""
        If IsDBNull(ko1_str) Then ko1_str = ""
        If IsDBNull(ko2_str) Then ko2_str = ""

        Dim ho_Ichibu_ko As Integer

        ' Example: RO "" and HO "1234" give 1234. RO "800" wins even when HO is also set.
        If Not (ro_str = "") Then
            ho_Ichibu_ko = Val(ro_str)
        ElseIf Not (ho_str = "") Then
            ho_Ichibu_ko = Val(ho_str)
        ElseIf Not (ko1_str = "") Then
            ho_Ichibu_ko = Val(ko1_str)
        End If

        ' Str adds a leading space for non-negative numbers, which Trim removes, so 1234 becomes
        ' "1234".
        MakeSeikyutenStr = Trim(Str(ho_Ichibu_ko))
    End Function


End Module
