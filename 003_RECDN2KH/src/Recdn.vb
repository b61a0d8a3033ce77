' Builds the electronic claim output files from the monthly calculation tables. It picks which
' header and detail DBF tables to use, imports them into the shared recdn2kh.mdb, writes UKE or
' DPC text files, optionally runs the error check and report, then drops the imported tables.
' OutputUKE_KanjaPaper and OutputDPCData drive each run and hand the writing to OutputUkeCore or
' OutputDPCDataCore, which use either a DAO recordset or an ADO DataTable according to G_UseDao.
' Much state lives in shared members of other modules (flag_Chudan for aborts, db_current for DAO,
' WriteDetailRecord.bymaste_obj), so each run resets or releases them at fixed points. The
' remaining methods are thin entry points for checkup XML export, returned-claim data, settings,
' database compaction and viewer forms.
Imports System.IO.File
Imports ADODB
Imports DAO
Imports RecednChecker.RecDnReport
Imports System.Text.RegularExpressions

''' <summary>
''' Serializable only in name: GetObjectData stores nothing and the deserializing constructor just
''' runs New. A deserialized instance therefore re-reads its ini flags and carries no output count
''' or status label.
''' </summary>
<Serializable()> _
Public Class Recdn
    Implements IDisposable
    Implements Runtime.Serialization.ISerializable

    ''' <summary>
    ''' Timer id for the whole run. Ids 1 to 5 time the individual phases inside
    ''' OutputUKE_KanjaPaper, and EndTimer(TIMER_ALL) runs just before OutputTimerLog writes the
    ''' log.
    ''' </summary>
    Const TIMER_ALL As Integer = 6
    ''' <summary>
    ''' Receipt count from the last run of OutputUKE_KanjaPaper, OutputDPCData or OutputKenshin on
    ''' this instance, exposed through Kensuu. It keeps the previous value when a run aborts before
    ''' the assignment.
    ''' </summary>
    Private kensuuLast As Integer

    ''' <summary>
    ''' Optional host label set through LabelStatus. Error-check progress and the final message go
    ''' here, and a throwaway Label stands in when it is Nothing.
    ''' </summary>
    Private label_status_ext As Label

    ''' <summary>
    ''' Shared report windows in three slots, indexes 0 to 2. OutputKenshin stores its report in
    ''' slot 0, and the UKE error-check CSV export reads slot 0 back as a ReportViewMakeFD.
    ''' </summary>
    Public Shared ReportForms(2) As Form

    ''' <summary>
    ''' 1 selects the DAO path (recordsets on db_current) and 0 the ADO DataTable path. The
    ''' constructor replaces this default with the UseDao key of drs.ini.
    ''' </summary>
    Dim G_UseDao As Integer = 1
    ''' <summary>
    ''' Native ini reader from cdrs_ini.dll. Every call in this class passes a fallback as Def, for
    ''' example 1 for UseDao and 0 for ReceOnlineHenrei.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer

    Public Sub New()
        ' Read on each construction, so a changed drs.ini only affects instances created
        ' afterwards.
        G_UseDao = DRSGetProfileInt("drs.ini", "getu", "UseDao", 1)

        'RE、PNAMEを全角にするか半角にするかを決める
        OperationOfSetting.G_RE_PnameHankaku = DRSGetProfileInt("drs.ini", "getu", "RE_PnameHankaku", 1)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It ignores info and context and delegates to New, so the state
    ''' comes from drs.ini again rather than from the stream.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Me.New()
    End Sub

    ''' <summary>
    ''' Convenience overloads. Each forwards to OutputUKE_KanjaPaper with targetList Nothing; a
    ''' missing isDPC defaults to False and a missing opt to 0 through the overload chain.
    ''' </summary>
    Public Function OutputUKE(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal kokuhoShaho As Integer, ByVal doErrCheck As Boolean, ByVal Folder_Path As String, ByVal Append As Boolean) As Integer
        Return OutputUKE_KanjaPaper(seikyuYear, seikyuMonth, kokuhoShaho, doErrCheck, Folder_Path, Nothing, Append, False)
    End Function

    Public Function OutputUKE(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal kokuhoShaho As Integer, ByVal doErrCheck As Boolean, ByVal Folder_Path As String, ByVal Append As Boolean, ByVal isDPC As Boolean) As Integer
        Return OutputUKE_KanjaPaper(seikyuYear, seikyuMonth, kokuhoShaho, doErrCheck, Folder_Path, Nothing, Append, isDPC)
    End Function

    ''' <summary>
    ''' opt carries the OutputUKEOption bits that the main run tests for message suppression, the
    ''' error check and CSV export of the report grid.
    ''' </summary>
    Public Function OutputUKE(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal kokuhoShaho As Integer, ByVal doErrCheck As Boolean, ByVal Folder_Path As String, ByVal Append As Boolean, ByVal isDPC As Boolean, ByVal opt As Integer) As Integer
        Return OutputUKE_KanjaPaper(seikyuYear, seikyuMonth, kokuhoShaho, doErrCheck, Folder_Path, Nothing, Append, isDPC, opt)
    End Function

    ''' <summary>
    ''' Overload for an explicit target list. isDPC defaults to False here, and opt defaults to 0
    ''' one step further down.
    ''' </summary>
    Public Function OutputUKE_KanjaPaper(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal kokuhoShaho As Integer, ByVal doErrCheck As Boolean, ByVal Folder_Path As String, ByVal targetList As RecdnOutTarget(), ByVal Append As Boolean) As Integer
        Return OutputUKE_KanjaPaper(seikyuYear, seikyuMonth, kokuhoShaho, doErrCheck, Folder_Path, targetList, Append, False)
    End Function
    Public Function OutputUKE_KanjaPaper(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal kokuhoShaho As Integer, ByVal doErrCheck As Boolean, ByVal Folder_Path As String, ByVal targetList As RecdnOutTarget(), ByVal Append As Boolean, ByVal isDPC As Boolean) As Integer
        Return OutputUKE_KanjaPaper(seikyuYear, seikyuMonth, kokuhoShaho, doErrCheck, Folder_Path, targetList, Append, isDPC, 0)
    End Function

    ''' <summary>
    ''' Main UKE output run, where the step order matters. It releases bymaste, changes directory,
    ''' resets flags, decides between undated and month-suffixed tables, and imports header, past
    ''' headers, detail and past details. It then writes files, optionally checks them, makes
    ''' copies, drops the imported tables and releases shared objects. seikyuYear/seikyuMonth is the
    ''' billing month; table names use the treatment month one earlier. An abort through flag_Chudan
    ''' jumps to end_of_function and skips the table drop and final release.
    ''' </summary>
    Public Function OutputUKE_KanjaPaper(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal kokuhoShaho As Integer, ByVal doErrCheck As Boolean, ByVal Folder_Path As String, ByVal targetList As RecdnOutTarget(), ByVal Append As Boolean, ByVal isDPC As Boolean, ByVal opt As Integer) As Integer
        Dim pos As Integer
        Dim dummy As Object
        Dim FSO As Object
        Dim Folder_Obj As a
        Dim BymonthDB, BymisDB As String
        Dim BymonthDBArr, BymisDBArr As String()
        Dim totalKensuu As Integer

        ' CsvWriter reads this shared value for the rest of the run, so it must be set before any
        ' writing. A later run in the same process overwrites it.
        CsvWriter.G_KokuhoShaho = kokuhoShaho
        '給付CSV作成でBymaste依存部分があるため、カレントディレクトリを変更する前にインスタンスを解放する
        If WriteDetailRecord.bymaste_obj IsNot Nothing Then
            Dim ret As Integer
            ret = WriteDetailRecord.bymaste_obj.closedb()
        End If
        ' Cleared even when it was already Nothing, so nothing later reuses an instance opened
        ' under the previous current directory.
        WriteDetailRecord.bymaste_obj = Nothing

        '作業を始める前にカレントディレクトリを変更しておく必要がある
        ChDir("\drs\win3")

        ' Bit test on opt, where any nonzero result counts as True. This method sets bNoMsg only
        ' to True and never back, so the suppression stays in effect for later runs in the
        ' process.
        If opt And OutputUKEOption.BIT_BIKKURI_NO_MSSAGE Then
            ImportFromDB.bNoMsg = True
        End If
        TimeCounter.StartTimer(TIMER_ALL, "OutPutUKE")

        ' Timer 1 is started and ended at once, so the compaction phase is logged with no work in
        ' it.
        TimeCounter.StartTimer(1, "CompactMdb") '<-----ここから，CompactMDBをスキップ
        TimeCounter.EndTimer(1) 'CompactMdbをスキップ

        TimeCounter.StartTimer(2, "ImportDBF")

        Dim seikyuMonthMinus1 As Integer
        Dim shinryoYear, shinryoMonth As Integer
        Dim ucErrors As System.Windows.Forms.Label
        Dim HdrDBName, msDBName, func_Name As String
        Dim strBatchNoList() As String

        Const PATH_HEADER As String = "drs.ini"
        Const GET_U As String = "getu"
        Const PATH_AP As String = "madoguchi"

        ' Both ini values are read per run into shared flags used later by the record writers.
        WriteDetailRecord.UseHenrei = DRSGetProfileInt(PATH_HEADER, GET_U, "ReceOnlineHenrei", 0)
        CsvWriter.G_MiddlePointAsGaiji = DRSGetProfileInt(PATH_HEADER, GET_U, "MiddlePointAsGaiji", 0)

        ' The treatment month is the billing month minus one, wrapping to December of the previous
        ' year. Billing month 1 gives month 12 with shinryoYear one less; billing month 5 gives
        ' month 4 of the same year.
        shinryoYear = seikyuYear
        seikyuMonthMinus1 = (seikyuMonth - 1)
        If seikyuMonthMinus1 = 0 Then
            seikyuMonthMinus1 = 12
            shinryoYear = shinryoYear - 1
        End If

        ' Resets the shared abort flag. Import and write steps set it to 1 to stop the run, and
        ' each stage below tests it.
        flag_Chudan = 0

        FSO = CreateObject("Scripting.FileSystemObject")

        Dim ret_len As Integer
        ' Drops one trailing backslash so later Folder_Path + "\" + name joins don't double it.
        ' For example, "C:\out\" becomes "C:\out", while a path without a trailing backslash is
        ' left unchanged.
        pos = InStrRev(Folder_Path, "\")
        ret_len = Len(Folder_Path)
        If pos = ret_len Then      '二重にならないための場当たり対応
            Folder_Path = Left(Folder_Path, ret_len - 1)
        End If
        ' The trimmed path is stored as the most recent save path in the settings store.
        OperationOfSetting.WriteStrSetting("RecentSavePath", Folder_Path)

        Folder_Obj = New a()
        Folder_Obj.label_status.ForeColor = Drawing.Color.FromArgb(0, 0, 0)
        Folder_Obj.label_status.Text = "データベースをインポートしています…"
        ' DoEvents lets the status text repaint before the long import blocks the UI thread.
        Application.DoEvents()

        ImportFromDB.ChangeDirToWin3()
        '更新カード処理でカレントディレクトリを変更するため、amView.exeをマネる

        Dim Integrate As Integer
        Dim strKhhdName As String
        Dim strKhmsName As String

        Dim pastKhhdDbf(), pastKhmsDbf() As String
        Dim hasPastKhhdDbf As Integer

        ' These first names follow the Integrate_ReceDN ini key, where 1 means undated khhd/khms.
        ' Integrate is forced back to 1 below and the names are recomputed after the conflict
        ' checks, so these values are only provisional.
        Integrate = DRSGetProfileInt(PATH_HEADER, GET_U, "Integrate_ReceDN", 1)
        strKhhdName = KhhdName(shinryoYear, seikyuMonthMinus1, Integrate, isDPC)
        strKhmsName = KhmsName(shinryoYear, seikyuMonthMinus1, Integrate, isDPC)

        'ErrLogテーブル作成
        Using adoRecDn2kh As ADODBRecDn2kh = New ADODBRecDn2kh("\drs\win3\recdn2kh.mdb")
            Using myAdoOleDb As OleDbRecdn2kh = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
                myAdoOleDb.MakeErrorLogTable2()
                myAdoOleDb.ExecuteCommand("delete * from ErLogTbl_makeFD2")
            End Using

            Dim shinryoYYMM As String
            Dim shinryoYYMMStr As String
            Dim shinryoYYMMStrHeisei As Object
            ' shinryoYYMM is the treatment month. shinryoYYMMStr and its Heisei form are built
            ' from the billing month, and those two are what the import and write steps receive.
            shinryoYYMM = MakeRecordSet.MakeGYYMMStr(shinryoYear, seikyuMonthMinus1)
            shinryoYYMMStr = MakeRecordSet.MakeGYYMMStr(seikyuYear, seikyuMonth)
            shinryoYYMMStrHeisei = MakeRecordSet.MakeGYYMMStrHeisei(seikyuYear, seikyuMonth)
            ' Starts from the integrated layout; the checks below may switch Integrate to 0 so the
            ' month-suffixed tables are used.
            Integrate = 1

            'khhdのインポート
            ImportFromDB.bForceIntegrate = True

            '20100811 BEGIN
            ImportFromDB.bKhhdMake = False
            ImportFromDB.bKhmsMake = False
            '20100811 END

            ImportFromDB.MakeKhhdKhmsPastDbfArray(shinryoYYMMStr, pastKhhdDbf, pastKhmsDbf)
            '過去khhd.dbfを取得,ないときは要素数1の配列がセットされる

            Dim pastKhhd As String = KhhdName(shinryoYear, seikyuMonthMinus1, 0, isDPC)
            If Not pastKhhdDbf Is Nothing And pastKhhdDbf.Length > 0 Then
                'khhd.dbf->khhd1002などケース。
                'khhd -> khhd0812 パターンについて。
                If (pastKhhdDbf(0) = pastKhhd) And ImportFromDB.ExistKhhdDbf() Then
                    '両方存在するとき
                    Dim ans As DialogResult = MessageBox.Show("khhd.dbfと" + pastKhhd + ".dbfが両方存在しています。" &
                    vbCrLf & "GetuGamenを使用するので、khhd????.dbfを削除する場合は「はい」を、" &
                    "GetuSB.exeを使用するので、khhd.dbfを削除する場合は「いいえ」を、" &
                    "いずれも削除しない場合は「キャンセル」を選択してください。", "質問", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Select Case ans
                        Case DialogResult.Yes
                            MessageBox.Show("以後、電算ファイル出力にはkhhd.dbfを使用します。未計算の患者をレセプト計算してください。")
                            Integrate = 1
                            ImportFromDB.DeleteAllRecord(pastKhhdDbf(0) + ".dbf")
                            ImportFromDB.DeleteAllRecord(pastKhmsDbf(0) + ".dbf")
                        Case DialogResult.No
                            MessageBox.Show("以後、電算ファイル出力にはkhhd????.dbfを使用します。未計算の患者をレセプト計算してください。")
                            Integrate = 0
                            ImportFromDB.DeleteAllRecord("khhd.dbf")
                            ImportFromDB.DeleteAllRecord("khms.dbf")
                        Case DialogResult.Cancel
                    End Select
                ElseIf ImportFromDB.ExistKhhdDbf() Then
                    'khhd.dbfだけが存在し、khhd????.dbfは存在しないはずの場合
                    ReDim pastKhhdDbf(0)
                    ReDim pastKhmsDbf(0)
                    Integrate = 1
                    If ImportFromDB.IsKhhdM16() Then
                    End If
                ElseIf Not ImportFromDB.ExistKhhdDbf() And pastKhhdDbf.Length > 0 And (pastKhhdDbf(0) = pastKhhd) Then
                    'khhdがなく、過去khhdが計算対象の場合
                    Integrate = 0
                End If
            End If
            ' Names are recomputed with the final Integrate value; isDPC adds the DPC prefix.
            strKhhdName = KhhdName(shinryoYear, seikyuMonthMinus1, Integrate, isDPC)
            strKhmsName = KhmsName(shinryoYear, seikyuMonthMinus1, Integrate, isDPC)

            'DBからレセプトデータを取得するためのtemp.DBFをを作成するため、
            'GetuS.exeから盗んできたコードを実行する(1)
            'DAOで取得する場合
            If G_UseDao = 1 Then
                Dim daoEngine As DBEngine
                Try
                    daoEngine = New DAO.DBEngineClass
                Catch ex As Exception
                    If Not ImportFromDB.bNoMsg Then MsgBox("DAOの初期化に失敗しました。DAO360.dllがレジストリ登録されているか確認してください。")
                    Throw ex
                End Try

                Try
                    'db_currentが初期化されてないところを押されないように
                    db_current = daoEngine.OpenDatabase("\drs\win3\recdn2kh.mdb")
                Catch ex As Exception
                    If Not ImportFromDB.bNoMsg Then MsgBox("DAOを使用した\drs\win3\recdn2kh.mdbの読み込みに失敗しました。")
                    Throw ex
                End Try

                ' The header table of the treatment month is imported first.
                ImportFromDB.ImportDbf_DAO(strKhhdName, shinryoYYMMStr, shinryoYYMMStrHeisei)
            Else
                ImportFromDB.ImportDbf(strKhhdName, shinryoYYMMStr, shinryoYYMMStrHeisei)
            End If

            'flag_Chudanは印刷中断なのか？仮で作るテーブルの中断なのか？->印刷中断
            If flag_Chudan = 1 Then
                MakeErrorLog.Atoshimatsu()
                GoTo end_of_function
            End If
            ' Past header tables are imported only when Integrate is 1. A Nothing first element,
            ' left by an empty or reset array, skips the loop.
            If Integrate = 1 And Not pastKhhdDbf Is Nothing And pastKhhdDbf.Length > 0 Then
                If pastKhhdDbf(0) IsNot Nothing Then
                    For Each onePastKhhdDbf As String In pastKhhdDbf
                        If G_UseDao = 1 Then
                            ImportFromDB.ImportDbf_DAO(onePastKhhdDbf, shinryoYYMMStr, shinryoYYMMStrHeisei)
                        Else
                            ImportFromDB.ImportDbf(onePastKhhdDbf, shinryoYYMMStr, shinryoYYMMStrHeisei)
                        End If
                        'flag_Chudanは印刷中断なのか？仮で作るテーブルの中断なのか？->印刷中断
                        If flag_Chudan = 1 Then
                            MakeErrorLog.Atoshimatsu()
                            GoTo end_of_function
                        End If
                    Next onePastKhhdDbf
                End If
            End If

            ' The detail table is imported after all header tables, followed by its past tables
            ' under the same Integrate rule.
            If G_UseDao = 1 Then
                ImportFromDB.ImportDbf_DAO(strKhmsName, shinryoYYMMStr, shinryoYYMMStrHeisei)
            Else
                ImportFromDB.ImportDbf(strKhmsName, shinryoYYMMStr, shinryoYYMMStrHeisei)
            End If
            If flag_Chudan = 1 Then
                MakeErrorLog.Atoshimatsu()
                GoTo end_of_function
            End If

            If Integrate = 1 And Not pastKhmsDbf Is Nothing And pastKhmsDbf.Length > 0 Then
                If pastKhmsDbf(0) IsNot Nothing Then
                    For Each onePastKhmsDbf As String In pastKhmsDbf
                        If G_UseDao = 1 Then
                            ImportFromDB.ImportDbf_DAO(onePastKhmsDbf, shinryoYYMMStr, shinryoYYMMStrHeisei)
                        Else
                            ImportFromDB.ImportDbf(onePastKhmsDbf, shinryoYYMMStr, shinryoYYMMStrHeisei)
                        End If
                        'flag_Chudanは印刷中断なのか？仮で作るテーブルの中断なのか？->印刷中断
                        If flag_Chudan = 1 Then
                            MakeErrorLog.Atoshimatsu()
                            GoTo end_of_function
                        End If
                    Next onePastKhmsDbf
                End If
            End If

            '廃止病名差し替えにはフィールド「EXTRA」が必要
            If G_UseDao = 0 AndAlso (OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") > 0 And Not WriteDetailRecord.FindFieldInTable("EXTRA", strKhmsName)) Then
                If Not ImportFromDB.bNoMsg Then
                    MsgBox("電算請求データ中間テーブル （" & strKhmsName & ".dbf） に、フィールド「EXTRA」がないため、廃止病名差し替え機能は使用できません。" & vbCr & vbCr &
                           "以下のファイルを削除してから、月末計算をやり直してください。" & vbCr & "　・drs\DBF\" & strKhmsName & ".dbf" & vbCr & "　・drs\DBF\" & strKhmsName & ".ndx")
                End If
                MakeErrorLog.Atoshimatsu()
                GoTo end_of_function
            End If

            TimeCounter.EndTimer(2)
            TimeCounter.StartTimer(3, "MakeRecordSetFromHdrDBF")

            '総合版DBFから取ってくるとき，
            'どこほどを作ればよいか，番号を手に入れる．
            Const SOUGOU_BYOUIN As String = "SOUGOU_BYOUIN"

            Dim SougouByoin As Integer
            Dim target_record As String

            ' A nonzero SOUGOU_BYOUIN in the madoguchi section marks a general hospital. In that
            ' case getShinryoCodeFromKhms runs with both table names before writing, and IsSougou
            ' makes OutputUkeCore write in department order.
            SougouByoin = DRSGetProfileInt(PATH_HEADER, PATH_AP, SOUGOU_BYOUIN, 0) 'SOUGOU_BYOUIN = 1ならば，総合病院
            If SougouByoin <> 0 Then
                ret_len = GetShinryoCode.getShinryoCodeFromKhms(strKhhdName, strKhmsName)
            End If

            'ファイル出力
            ReDim strBatchNoList(0)
            strBatchNoList(0) = ""

            ' Codes 3, 9 and 10 produce one file per submission destination. Codes 3 and 9 use
            ' RREC names and 10 uses AREC names; all three are written with KokuhoShahoRousai 3.
            If kokuhoShaho = 3 Or kokuhoShaho = 9 Or kokuhoShaho = 10 Then '老人
                Dim TekishutsuSaki As String(), f As String
                'ファイル出力
                Dim rese As Boolean = False
                Dim aIdx As Integer

                If kokuhoShaho = 3 Or kokuhoShaho = 9 Then
                    ' Matching files from earlier runs are deleted first, ignoring any that can't
                    ' be removed. This keeps files from a run with more destinations from
                    ' lingering beside the new set.
                    TekishutsuSaki = System.IO.Directory.GetFiles(Folder_Path, "RREC*.UKE")
                Else
                    TekishutsuSaki = System.IO.Directory.GetFiles(Folder_Path, "AREC*.UKE")
                End If
                For Each f In TekishutsuSaki
                    Try
                        System.IO.File.Delete(f)
                    Catch ex As Exception
                    End Try
                Next
                '老人のとき
                Dim tekishusuSakiList As List(Of String) = GetShinryoCode.GetTeishutusaki(strKhhdName)
                ' One file per destination returned for the header table, numbered from 1. The
                ' second destination goes to RREC0200.UKE (or AREC0200.UKE), and counts from all
                ' files are summed. An empty destination list writes no file.
                For aIdx = 1 To tekishusuSakiList.Count
                    If kokuhoShaho = 3 Or kokuhoShaho = 9 Then
                        totalKensuu += OutputUkeCore(strKhhdName, 3, shinryoYYMMStr, shinryoYYMMStrHeisei,
                                            strBatchNoList, targetList, (SougouByoin <> 0), Append, Folder_Path,
                                            "RREC" & String.Format("{0:D2}", aIdx) & "00.UKE", strKhmsName, tekishusuSakiList.Item(aIdx - 1))
                    Else
                        totalKensuu += OutputUkeCore(strKhhdName, 3, shinryoYYMMStr, shinryoYYMMStrHeisei,
                                            strBatchNoList, targetList, (SougouByoin <> 0), Append, Folder_Path,
                                            "AREC" & String.Format("{0:D2}", aIdx) & "00.UKE", strKhmsName, tekishusuSakiList.Item(aIdx - 1))
                    End If
                Next
            Else '老人以外
                ' Other codes write a single file whose name CsvWriter derives from kokuhoShaho,
                ' with an empty destination filter.
                totalKensuu += OutputUkeCore(strKhhdName, kokuhoShaho, shinryoYYMMStr, shinryoYYMMStrHeisei, strBatchNoList,
                                    targetList, (SougouByoin <> 0), Append, Folder_Path, CsvWriter.GetOutputFileName(kokuhoShaho), strKhmsName, "")
            End If
            'DAO版とADO版のどちらで処理したか？
            If G_UseDao = 1 Then
                'DAOの後始末
                db_current.Close()
            End If
            'Kensuuプロパティ用
            kensuuLast = totalKensuu
            ' An abort during writing stops the run before the error check and the copies.
            If flag_Chudan = 1 Then GoTo end_of_function

            TimeCounter.StartTimer(5, "ch_rececheck")
            ' The fallback label keeps ucErrors non-Nothing, so the status assignments below work
            ' without a host label.
            ucErrors = label_status_ext
            If label_status_ext Is Nothing Then
                'リターン値がNothingになることを防ぐ
                ucErrors = New Label
            End If
            ' The check reads the files just written: a wildcard for the per-destination RREC/AREC
            ' sets, or the single file name otherwise. Its results land in ch_ErrorLogTbl, which
            ' feeds the report grid.
            If doErrCheck Then
                ucErrors.Text = "CSVファイルのエラーチェックをしています…"
                Application.DoEvents()
                If kokuhoShaho = 3 Or kokuhoShaho = 9 Then
                    ch_ErrorCheckMain.ch_rececheck(Folder_Path + "\RREC*.UKE", ucErrors, opt)
                ElseIf kokuhoShaho = 10 Then
                    ch_ErrorCheckMain.ch_rececheck(Folder_Path + "\AREC*.UKE", ucErrors, opt)
                Else
                    ch_ErrorCheckMain.ch_rececheck(Folder_Path + "\" + CsvWriter.GetOutputFileName(kokuhoShaho), ucErrors, opt)
                End If
                ch_Report_Visible.ch_Report_Out_Grid("ch_ErrorLogTbl", CType(opt, OutputUKEOption)) 'db_curent to be closed
                ' The grid is also saved as ErrorReport_MakeFD.csv in the output folder for
                ' automated tests or when BIT_OUTPUT_DG_TO_CSV is set. The cast needs a
                ' ReportViewMakeFD already in ReportForms(0), and throws otherwise.
                If CommonAccessClass.FromAutoFCTest() Or ((opt And OutputUKEOption.BIT_OUTPUT_DG_TO_CSV) > 0) Then
                    CommonAccessClass.OutputCsvGridCore(CType(Recdn.ReportForms(0), ReportViewMakeFD).GetGrid(), Folder_Path + "\ErrorReport_MakeFD.csv")
                End If
            End If

            TimeCounter.EndTimer(5)
            Application.DoEvents()
            ' The path is shortened to 21 characters. The file name comes from GetOutputFileName
            ' even for the RREC/AREC cases.
            ucErrors.Text = "終了： " & totalKensuu & "件のレセプトをファイル「" & shortenPathString(Folder_Path, 21) & "\" & CsvWriter.GetOutputFileName(kokuhoShaho) & "」に出力しました。"

            '出力CSV用コピーファイルを作る
            FSO = CreateObject("Scripting.FileSystemObject")
            ' Each output file is copied under a name prefixed with "copy". The target is a bare
            ' name, so the copy goes to the current directory, not to Folder_Path, and overwrites
            ' an existing copy.
            If kokuhoShaho = 3 Or kokuhoShaho = 9 Then
                For Each f As String In System.IO.Directory.GetFiles(Folder_Path, "RREC*.UKE")
                    Dim fi As System.IO.FileInfo = New System.IO.FileInfo(f)
                    If fi.Exists Then
                        fi.CopyTo("copy" & fi.Name, True)
                    End If
                Next
            ElseIf kokuhoShaho = 10 Then
                For Each f As String In System.IO.Directory.GetFiles(Folder_Path, "AREC*.UKE")
                    Dim fi As System.IO.FileInfo = New System.IO.FileInfo(f)
                    If fi.Exists Then
                        fi.CopyTo("copy" & fi.Name, True)
                    End If
                Next
            Else
                System.IO.File.Copy(Folder_Path + "\" + CsvWriter.GetOutputFileName(kokuhoShaho), "copy" + CsvWriter.GetOutputFileName(kokuhoShaho), True)
            End If

            TimeCounter.EndTimer(TIMER_ALL)
            TimeCounter.OutputTimerLog()
        End Using

        ' Runs after the Using blocks have closed both wrappers. It removes the imported tables
        ' and empties the work tables through its own connection.
        DeleteTables(strKhhdName, strKhmsName)

        Application.DoEvents()

        '給付用コードをアンロード
        '日レセHomeの中から呼べるようにする
        If WriteDetailRecord.bymaste_obj IsNot Nothing Then
            Dim ret As Integer
            ret = WriteDetailRecord.bymaste_obj.closedb()
        End If
        WriteDetailRecord.bymaste_obj = Nothing

        PantbWrapper.ReleaseGlobalPantb()
' Abort target. Nothing after the jump point runs apart from leaving the method.
end_of_function:
    End Function

    ''' <summary>
    ''' DPC variant of the run. Setup, table choice and import order match the UKE path, but it uses
    ''' ddhd/ddms tables, always suppresses messages, and writes one file named by
    ''' MakeDPCDataFileName with no error check or copy. It returns the written count; on abort the
    ''' jump passes the Return, so the result is 0.
    ''' </summary>
    Public Function OutputDPCData(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal DFileOrEFFile As Integer, ByVal Folder_Path As String) As Integer
        Dim pos As Integer
        Dim dummy As Object
        Dim FSO As Object
        Dim Folder_Obj As a
        Dim BymonthDB, BymisDB As String
        Dim BymonthDBArr, BymisDBArr As String()
        Dim totalKensuu As Integer
        Dim DPCDFileName As String

        '給付CSV作成でBymaste依存部分があるため、カレントディレクトリを変更する前にインスタンスを解放する
        If WriteDetailRecord.bymaste_obj IsNot Nothing Then
            Dim ret As Integer
            ret = WriteDetailRecord.bymaste_obj.closedb()
        End If
        ' Messages are always suppressed for DPC output, and this method leaves the flag True
        ' afterwards.
        ImportFromDB.bNoMsg = True
        WriteDetailRecord.bymaste_obj = Nothing

        '作業を始める前にカレントディレクトリを変更しておく必要がある
        ChDir("\drs\win3")

        Dim seikyuMonthMinus1 As Integer
        Dim shinryoYear, shinryoMonth As Integer
        Dim ucErrors As System.Windows.Forms.Label
        Dim HdrDBName, msDBName, func_Name As String
        Dim strBatchNoList As String

        Const PATH_HEADER As String = "drs.ini"
        Const GET_U As String = "getu"
        Const PATH_AP As String = "madoguchi"

        WriteDetailRecord.UseHenrei = DRSGetProfileInt(PATH_HEADER, GET_U, "ReceOnlineHenrei", 0)

        shinryoYear = seikyuYear
        seikyuMonthMinus1 = (seikyuMonth - 1)
        If seikyuMonthMinus1 = 0 Then
            seikyuMonthMinus1 = 12
            shinryoYear = shinryoYear - 1
        End If

        flag_Chudan = 0

        FSO = CreateObject("Scripting.FileSystemObject")

        Dim ret_len As Integer
        pos = InStrRev(Folder_Path, "\")
        ret_len = Len(Folder_Path)
        If pos = ret_len Then      '二重にならないための場当たり対応
            Folder_Path = Left(Folder_Path, ret_len - 1)
        End If
        OperationOfSetting.WriteStrSetting("RecentSavePath", Folder_Path)
        Folder_Obj = New a()
        Folder_Obj.label_status.ForeColor = Drawing.Color.FromArgb(0, 0, 0)

        Folder_Obj.label_status.Text = "データベースをインポートしています…"
        Application.DoEvents()

        ImportFromDB.ChangeDirToWin3()
        '更新カード処理でカレントディレクトリを変更するため、
        'amView.exeをマネる

        DPCDFileName = MakeDPCDataFileName(shinryoYear, seikyuMonthMinus1, DFileOrEFFile)

        Dim Integrate As Integer
        Dim strDdhdName As String
        Dim strDdmsName As String

        Dim pastKhhdDbf(), pastKhmsDbf() As String
        Dim hasPastKhhdDbf As Integer

        Integrate = DRSGetProfileInt(PATH_HEADER, GET_U, "Integrate_ReceDN", 1)
        ' DFileOrEFFile does not change the table names; only Integrate adds the month suffix.
        strDdhdName = DdhdName(shinryoYear, seikyuMonthMinus1, Integrate, DFileOrEFFile)
        strDdmsName = DdmsName(shinryoYear, seikyuMonthMinus1, Integrate, DFileOrEFFile)

        'ErrLogテーブル作成
        Using adoRecDn2kh As ADODBRecDn2kh = New ADODBRecDn2kh("\drs\win3\recdn2kh.mdb")
            Using myAdoOleDb As OleDbRecdn2kh = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
                myAdoOleDb.MakeErrorLogTable2()
                myAdoOleDb.ExecuteCommand("delete * from ErLogTbl_makeFD2")
            End Using

            Dim shinryoYYMM As String
            Dim shinryoYYMMStr As String
            Dim shinryoYYMMStrHeisei As Object
            shinryoYYMM = MakeRecordSet.MakeGYYMMStr(shinryoYear, seikyuMonthMinus1)
            shinryoYYMMStr = MakeRecordSet.MakeGYYMMStr(seikyuYear, seikyuMonth)
            shinryoYYMMStrHeisei = MakeRecordSet.MakeGYYMMStrHeisei(seikyuYear, seikyuMonth)
            Integrate = 1

            'khddのインポート
            ImportFromDB.bForceIntegrate = True

            '20100811 BEGIN
            ImportFromDB.bKhhdMake = False
            ImportFromDB.bKhmsMake = False
            '20100811 END

            ImportFromDB.MakeKhhdKhmsPastDbfArray(shinryoYYMMStr, pastKhhdDbf, pastKhmsDbf)
            '過去dbfを取得,ないときは要素数1の配列がセットされる

            Dim pastKhhd As String = KhhdName(shinryoYear, seikyuMonthMinus1, 0, False)
            If Not pastKhhdDbf Is Nothing And pastKhhdDbf.Length > 0 Then
                If (pastKhhdDbf(0) = pastKhhd) And ImportFromDB.ExistKhhdDbf() Then
                    '両方存在するとき
                    Dim ans As DialogResult = MessageBox.Show("khhd.dbfと" + pastKhhd + ".dbfが両方存在しています。" &
                    vbCrLf & "GetuGamenを使用するので、khhd????.dbfを削除する場合は「はい」を、" &
                    "GetuSB.exeを使用するので、khhd.dbfを削除する場合は「いいえ」を、" &
                    "いずれも削除しない場合は「キャンセル」を選択してください。", "質問", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Select Case ans
                        Case DialogResult.Yes
                            MessageBox.Show("以後、電算ファイル出力にはkhhd.dbfを使用します。未計算の患者をレセプト計算してください。")
                            Integrate = 1
                            ImportFromDB.DeleteAllRecord(pastKhhdDbf(0) + ".dbf")
                            ImportFromDB.DeleteAllRecord(pastKhmsDbf(0) + ".dbf")
                        Case DialogResult.No
                            MessageBox.Show("以後、電算ファイル出力にはkhhd????.dbfを使用します。未計算の患者をレセプト計算してください。")
                            Integrate = 0
                            ImportFromDB.DeleteAllRecord("khhd.dbf")
                            ImportFromDB.DeleteAllRecord("khms.dbf")
                        Case DialogResult.Cancel
                    End Select
                ElseIf ImportFromDB.ExistKhhdDbf() Then
                    'khhd.dbfだけが存在し、khhd????.dbfは存在しないはずの場合
                    ReDim pastKhhdDbf(0)
                    ReDim pastKhmsDbf(0)
                    Integrate = 1
                    If ImportFromDB.IsKhhdM16() Then
                    End If
                ElseIf Not ImportFromDB.ExistKhhdDbf() And pastKhhdDbf.Length > 0 And (pastKhhdDbf(0) = pastKhhd) Then
                    'khhdがなく、過去khhdが計算対象の場合
                    Integrate = 0
                End If
            End If

            strDdhdName = DdhdName(shinryoYear, seikyuMonthMinus1, Integrate, DFileOrEFFile)
            strDdmsName = DdmsName(shinryoYear, seikyuMonthMinus1, Integrate, DFileOrEFFile)

            'DBからレセプトデータを取得するためのtemp.DBFをを作成するため、
            'GetuS.exeから盗んできたコードを実行する(1)
            'DAOで取得する場合
            If G_UseDao = 1 Then
                Dim daoEngine As DBEngine
                Try
                    daoEngine = New DAO.DBEngineClass
                Catch ex As Exception
                    If Not ImportFromDB.bNoMsg Then MsgBox("DAOの初期化に失敗しました。DAO360.dllがレジストリ登録されているか確認してください。")
                    Throw ex
                End Try

                Try
                    'db_currentが初期化されてないところを押されないように
                    db_current = daoEngine.OpenDatabase("\drs\win3\recdn2kh.mdb")
                Catch ex As Exception
                    If Not ImportFromDB.bNoMsg Then MsgBox("DAOを使用した\drs\win3\recdn2kh.mdbの読み込みに失敗しました。")
                    Throw ex
                End Try

                ImportFromDB.ImportDbf_DAO(strDdhdName, shinryoYYMMStr, shinryoYYMMStrHeisei)
            Else
                ImportFromDB.ImportDbf(strDdhdName, shinryoYYMMStr, shinryoYYMMStrHeisei)
            End If

            'flag_Chudanは印刷中断なのか？仮で作るテーブルの中断なのか？->印刷中断
            If flag_Chudan = 1 Then
                MakeErrorLog.Atoshimatsu()
                GoTo end_of_function
            End If
            If Integrate = 1 And Not pastKhhdDbf Is Nothing And pastKhhdDbf.Length > 0 Then
                If pastKhhdDbf(0) IsNot Nothing Then
                    For Each onePastKhhdDbf As String In pastKhhdDbf
                        If G_UseDao = 1 Then
                            ImportFromDB.ImportDbf_DAO(onePastKhhdDbf, shinryoYYMMStr, shinryoYYMMStrHeisei)
                        Else
                            ImportFromDB.ImportDbf(onePastKhhdDbf, shinryoYYMMStr, shinryoYYMMStrHeisei)
                        End If
                        'flag_Chudanは印刷中断なのか？仮で作るテーブルの中断なのか？->印刷中断
                        If flag_Chudan = 1 Then
                            MakeErrorLog.Atoshimatsu()
                            GoTo end_of_function
                        End If
                    Next onePastKhhdDbf
                End If
            End If

            If G_UseDao = 1 Then
                ImportFromDB.ImportDbf_DAO(strDdmsName, shinryoYYMMStr, shinryoYYMMStrHeisei)
            Else
                ImportFromDB.ImportDbf(strDdmsName, shinryoYYMMStr, shinryoYYMMStrHeisei)
            End If
            If flag_Chudan = 1 Then
                MakeErrorLog.Atoshimatsu()
                GoTo end_of_function
            End If

            If Integrate = 1 And Not pastKhmsDbf Is Nothing And pastKhmsDbf.Length > 0 Then
                If pastKhmsDbf(0) IsNot Nothing Then
                    For Each onePastKhmsDbf As String In pastKhmsDbf
                        If G_UseDao = 1 Then
                            ImportFromDB.ImportDbf_DAO(onePastKhmsDbf, shinryoYYMMStr, shinryoYYMMStrHeisei)
                        Else
                            ImportFromDB.ImportDbf(onePastKhmsDbf, shinryoYYMMStr, shinryoYYMMStrHeisei)
                        End If
                        'flag_Chudanは印刷中断なのか？仮で作るテーブルの中断なのか？->印刷中断
                        If flag_Chudan = 1 Then
                            MakeErrorLog.Atoshimatsu()
                            GoTo end_of_function
                        End If
                    Next onePastKhmsDbf
                End If
            End If

            'DPCデータの出力
            totalKensuu += OutputDPCDataCore(strDdhdName, DFileOrEFFile, shinryoYYMMStr, Folder_Path, DPCDFileName, strDdmsName)

            'DAO版とADO版のどちらで処理したか？
            If G_UseDao = 1 Then
                'DAOの後始末
                db_current.Close()
            End If
            'Kensuuプロパティ用
            kensuuLast = totalKensuu
        End Using

        ' Drops the ddhd/ddms tables; as on the UKE path, an abort skips this.
        DeleteTables(strDdhdName, strDdmsName)

        Application.DoEvents()

        '給付用コードをアンロード
        '日レセHomeの中から呼べるようにする
        If WriteDetailRecord.bymaste_obj IsNot Nothing Then
            Dim ret As Integer
            ret = WriteDetailRecord.bymaste_obj.closedb()
        End If
        WriteDetailRecord.bymaste_obj = Nothing
        PantbWrapper.ReleaseGlobalPantb()

        ' Return comes before the label, so only a completed run returns the count.
        Return totalKensuu
end_of_function:
    End Function

    ''' <summary>
    ''' DFileOrEFFile 4 gives KFILESEISEIYOU_ plus the four-digit year and two-digit month with a
    ''' .csv extension. Value 1 gives an id of Dn, 2 gives EFn and any other value gives EFg. The id
    ''' is followed by home_str9 as two digits, the digits of home_str5, then a two-digit year and
    ''' month. For example, Dn, "3", "1234567", year 2016 and month 4 give Dn_031234567_1604.txt.
    ''' </summary>
    Public Function MakeDPCDataFileName(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal DFileOrEFFile As Integer) As String
        If DFileOrEFFile = 4 Then
            Return String.Format("KFILESEISEIYOU_{0:D4}{1:D2}.csv", seikyuYear, seikyuMonth)
        End If
        Dim dpcHospName As String
        Dim homeStr5 As String
        Dim homeStr9 As String
        dpcHospName = FILETABLE関係.ReadHomeDat("home_str5")
        homeStr9 = FILETABLE関係.ReadHomeDat("home_str9")
        Dim hospCode As String
        Dim hospCodeVal As Integer
        ' Every non-digit character is removed, so only the numeric part of home_str5 goes into
        ' the name.
        hospCode = Regex.Replace(dpcHospName, "[^0-9]", "")
        ' Val reads the leading number only, so trailing text in home_str9 is ignored.
        hospCodeVal = CInt(Val(homeStr9))
        Dim strDPCFileId As String
        If (DFileOrEFFile = 1) Then
            strDPCFileId = "Dn"
        ElseIf (DFileOrEFFile = 2) Then
            strDPCFileId = "EFn"
        Else
            strDPCFileId = "EFg"
        End If
        Dim fileNameFormat As String = "{0}_{1:D2}{2:7}_{3:D2}{4:D2}.txt"
        Dim ret As String
        ret = String.Format(fileNameFormat, strDPCFileId, hospCodeVal, hospCode, seikyuYear - 2000, seikyuMonth)
        Return ret
    End Function

    ''' <summary>
    ''' Count from the most recent run of this instance; 0 before any run.
    ''' </summary>
    Public ReadOnly Property Kensuu() As Integer
        Get
            Return kensuuLast
        End Get
    End Property

    ''' <summary>
    ''' The same label also goes to ImportFromDB, so import progress and this class's messages both
    ''' appear on it.
    ''' </summary>
    Public WriteOnly Property LabelStatus() As System.Windows.Forms.Label
        Set(ByVal value As Label)
            label_status_ext = value
            '20121015ADD BEGIN
            ImportFromDB.label_status_extImp = value
            '20121015ADD END
        End Set
    End Property

    ''' <summary>
    ''' Empties the four fixed work tables, then empties and drops the header and detail tables
    ''' where they exist. The names are concatenated into the DROP statement, so they must be bare
    ''' table names such as khhd or ddms1504.
    ''' </summary>
    Private Sub DeleteTables(ByVal HdrDBName As String, ByVal MsDBName As String)
        Using myConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            myConnection.Open()

            MakeRecordSet.DelTblAllRecEx("ErLogTbl_makeFD2")
            MakeRecordSet.DelTblAllRecEx("ch_ErrorLogTbl")
            MakeRecordSet.DelTblAllRecEx("BATCHNUM")
            MakeRecordSet.DelTblAllRecEx("ch_AllRece")

            Dim sql As String
            Dim oleDbCommand As OleDb.OleDbCommand
            If ImportFromDB.IsTableExist(HdrDBName) Then
                MakeRecordSet.DelTblAllRecEx(HdrDBName)
                sql = "drop table " & HdrDBName
                oleDbCommand = myConnection.CreateCommand()
                oleDbCommand.CommandText = sql
                oleDbCommand.ExecuteNonQuery()
            End If
            If ImportFromDB.IsTableExist(MsDBName) Then
                MakeRecordSet.DelTblAllRecEx(MsDBName)
                sql = "drop table " & MsDBName
                oleDbCommand = myConnection.CreateCommand()
                oleDbCommand.CommandText = sql
                oleDbCommand.ExecuteNonQuery()
            End If
            If oleDbCommand IsNot Nothing Then
                oleDbCommand.Dispose()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns str when it fits. A length of 3 or less gives that many dots. Otherwise it keeps the
    ''' start and end around "...": for length 21, (21-3)\2 = 9 leading characters, the dots, and
    ''' 21-3-9 = 9 trailing characters, 21 in all.
    ''' </summary>
    Function shortenPathString(ByVal str As String, ByVal length As Integer) As String
        Dim s As String
        If length >= Len(str) Then
            s = str
        ElseIf length <= 3 Then
            s = Left("...", length)
        Else
            s = Left(str, (length - 3) \ 2) & "..." & Right(str, length - 3 - (length - 3) \ 2)
            s = Left(s, length)
        End If
        shortenPathString = s
    End Function

    ''' <summary>
    ''' isDPC adds a DPC prefix. Integrate 1 gives khhd or DPCkhhd; any other value appends the year
    ''' minus 2000 and the month, so 2015 and 3 give khhd1503.
    ''' </summary>
    Private Function KhhdName(ByVal shinryoYear As Integer, ByVal shinryoMonth As Integer, ByVal integrate As Integer, ByVal isDPC As Boolean) As String
        Dim strKhhdName As String = ""
        If isDPC Then
            strKhhdName = "DPC"
        End If
        If integrate = 1 Then
            strKhhdName += "khhd"
        Else
            strKhhdName += "khhd" & String.Format("{0:D2}{1:D2}", shinryoYear - 2000, shinryoMonth)
        End If
        Return strKhhdName
    End Function

    ''' <summary>
    ''' Same rule as KhhdName with khms: isDPC False, integrate 0, year 2015 and month 3 give
    ''' khms1503.
    ''' </summary>
    Private Function KhmsName(ByVal shinryoYear As Integer, ByVal shinryoMonth As Integer, ByVal integrate As Integer, ByVal isDPC As Boolean) As String
        Dim strMsName As String = ""
        If isDPC Then
            strMsName = "DPC"
        End If
        If integrate = 1 Then
            strMsName += "khms"
        Else
            strMsName += "khms" & String.Format("{0:D2}{1:D2}", shinryoYear - 2000, shinryoMonth)
        End If
        Return strMsName
    End Function

    ''' <summary>
    ''' No DPC prefix here, and DFileOrEFFile is not used. Any integrate other than 1 appends the
    ''' two-digit year and month, e.g. ddhd1504.
    ''' </summary>
    Private Function DdhdName(ByVal shinryoYear As Integer, ByVal shinryoMonth As Integer, ByVal integrate As Integer, DFileOrEFFile As Integer) As String
        Dim strDdhdName As String = "ddhd"
        If integrate <> 1 Then
            strDdhdName += String.Format("{0:D2}{1:D2}", shinryoYear - 2000, shinryoMonth)
        End If
        Return strDdhdName
    End Function

    ''' <summary>
    ''' Same rule as DdhdName with a ddms base.
    ''' </summary>
    Private Function DdmsName(ByVal shinryoYear As Integer, ByVal shinryoMonth As Integer, ByVal integrate As Integer, DFileOrEFFile As Integer) As String
        Dim strDdmsName As String = "ddms"
        If integrate <> 1 Then
            strDdmsName += String.Format("{0:D2}{1:D2}", shinryoYear - 2000, shinryoMonth)
        End If
        Return strDdmsName
    End Function


    ''' <summary>
    ''' Thin pass-throughs to OperationOfSetting. They share the key space where the output runs
    ''' store RecentSavePath.
    ''' </summary>
    Public Function ReadSettingFromMDB(ByVal key As String, ByVal DefVal As String) As String
        Return OperationOfSetting.ReadStrSetting(key, DefVal)
    End Function

    Public Function WriteSettingToMDB(ByVal key As String, ByVal value As String) As Integer
        Return OperationOfSetting.WriteStrSetting(key, value)
    End Function

    ''' <summary>
    ''' Returns the shared array itself, so callers see and can replace the live slots.
    ''' </summary>
    Public Function GetReportForms() As Form()
        Return ReportForms
    End Function

    ''' <summary>
    ''' Exports checkup data as XML and ZIP archives. It clears the error table, imports the kenshin
    ''' and kenmas tables, and asks for the submission date and send count. XML files are written to
    ''' the root of Folder_Path's drive, then zipped per insurer on drives the user names. An import
    ''' failure skips to the optional report; an abort or cancel skips everything after it.
    ''' </summary>
    Public Function OutputKenshin(ByVal seikyuYear As Integer, ByVal seikyuMonth As Integer, ByVal doErrCheck As Boolean, ByVal dateShitei As Boolean, ByVal Folder_Path As String) As Integer
        Dim shinryoYear, shinryoMonth As Integer
        Dim seikyuMonthMinus1 As Integer
        Dim ret As Integer
        Dim ret_drive_name As String
        Dim strKenShinDbName, strKenMasDbName As String
        Dim strKenshinDbNameArr() As String
        Dim strKenShinDbNames() As String
        Dim MID_27, MID_1003 As Integer
        Dim shinryoYYMM As String
        Dim shinryoYYMMStr As String
        Dim shinryoYYMMStrHeisei As Object


        Dim ListOfPath As Collection
        Dim Path_loop As Integer

        Dim xmlKensuu As Integer
        Dim ucErrors As System.Windows.Forms.Label
        Dim Form2 As KenshinReportView
        Dim drive_name As String

        ' Empties the checkup error table before each run, so the report shows only this run's
        ' errors.
        Using myConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            myConnection.Open()
            Dim MyCommand As OleDb.OleDbCommand
            Const sql As String = "DELETE * FROM kenshin_ErrorLogTbl"
            MyCommand = myConnection.CreateCommand()
            MyCommand.CommandText = sql
            MyCommand.ExecuteNonQuery()
            MyCommand.Dispose()
        End Using

        ImportFromDB.ChangeDirToWin3()
        shinryoYear = seikyuYear
        seikyuMonthMinus1 = (seikyuMonth - 1)
        If seikyuMonthMinus1 = 0 Then
            seikyuMonthMinus1 = 12
            shinryoYear = shinryoYear - 1
        End If

        Const HEADER = "drs.ini"
        Const GET_U = "getu"
        Const MADOGUCHI_AP = "madoguchi"
        Const SOUGOU_BYOUIN = "SOUGOU_BYOUIN"

        Const INTEGRATE = "Integrate_ReceDN"

        Dim errorFlag As Boolean

        ret = DRSGetProfileInt(HEADER, GET_U, INTEGRATE, 1)

        ' 1 uses the undated kenshin table; otherwise the treatment month is appended as two-digit
        ' year and month. Only element 0 is filled, although each array has two slots.
        If ret = 1 Then
            ReDim strKenshinDbNameArr(1)
            ReDim strKenShinDbNames(1)

            strKenShinDbNames(0) = "kenshin"

            MID_1003 = 1

        Else
            ReDim strKenshinDbNameArr(1)
            ReDim strKenShinDbNames(1)

            strKenShinDbNames(0) = "kenshin" & String.Format("{0:D2}{1:D2}", shinryoYear - 2000, seikyuMonthMinus1)
            MID_1003 = 1
        End If

        shinryoYYMMStr = MakeRecordSet.MakeGYYMMStr(seikyuYear, seikyuMonth)
        ' Import for the billing month given as a number. ret is an Integer, so comparing it with
        ' False tests for 0.
        ret = kenshin_ImportDbfForMonths2(strKenShinDbNames, MID_1003, CInt(Val(shinryoYYMMStr)))
        strKenShinDbName = strKenShinDbNames(0)

        If flag_Chudan = 1 Then
            GoTo end_of_function
        Else
            ' An import failure skips the XML and ZIP steps but still shows the report when
            ' doErrCheck is set.
            If ret = False Then
                kenshin_MsgBox("中間ファイルを開けません。MsDBname = " + strKenShinDbName & ", ret = " & ret)
                GoTo show_report
            End If
        End If

        ret = kenshin_ImportKenmasDbf()
        If flag_Chudan = 1 Then
            GoTo end_of_function
        Else
            If ret = False Then
                kenshin_MsgBox("kenmas.dbfを開けません。ret = " & ret)
                GoTo show_report
            End If
        End If

        'ファイルパス（Folder_Path）の最初の文字を取得
        ret_drive_name = Folder_Path.Substring(0, 1)

        Application.DoEvents() '画面更新する
        Call kenshin_xml.InitXMLDoc() 'XMLドキュメントオブジェクトの初期化

        'データ作成日付を計算
        Dim tmp_time As String
        ' Manual mode prefills today's date. An empty reply, which InputBox also returns on
        ' Cancel, aborts the run below.
        If (dateShitei) Then
            '手動入力
            tmp_time = InputBox("データ提出年月日を指定して下さい" & Chr(13) & "(例：　20080401）", "データ提出年月日の指定", System.DateTime.Today.ToString("yyyyMMdd"))
        Else
            '自動計算
            tmp_time = System.DateTime.Today.ToString("yyyyMMdd")
        End If
        If (tmp_time = "") Then
            MsgBox("処理を中止します。")
            flag_Chudan = 1
            GoTo end_of_function
        End If

        'ファイル出力
        Dim sendCountStr As String
        ' The send count is 1-based in the prompt and 0-based for CreateXMLFiles, so "1" becomes
        ' 0. Text with no leading number reads as 0 through Val and becomes -1.
        sendCountStr = InputBox("本日何回目の送信かを指定して下さい" & Chr(13) & "(例：　1）", "送信回数の指定", "1")
        If (sendCountStr = "") Then
            MsgBox("処理を中止します。")
            flag_Chudan = 1
            GoTo end_of_function
        End If

        Dim sendCount As Integer
        sendCount = CInt(Val(sendCountStr) - 1)
        xmlKensuu = kenshin2.CreateXMLFiles(strKenShinDbName, ret_drive_name + ":\", tmp_time, sendCount, shinryoYYMMStr, RECDN2KH.Master.HS_OR_SK.KENSHIN)

        ' -1 is the error result. Any other value is the checkup count, which is stored for
        ' Kensuu.
        If xmlKensuu = -1 Then
            MsgBox("特定健診XMLファイルを作成中にエラーが発生したので処理を中断します")
            flag_Chudan = 1
            GoTo end_of_function
        End If
        kensuuLast = xmlKensuu

        Application.DoEvents()

        Dim strFormName As String

        strFormName = "KenshinSelectZip"
        ' The selection form fills hokenshaListSelectedItems; Nothing afterwards means the user
        ' cancelled.
        CommonAccessClass.OpenForm(strFormName, "", "", 0, "")
        If (hokenshaListSelectedItems Is Nothing) Then
            'キャンセルされた
            GoTo end_of_function
        End If

        ListOfPath = kenshin_zip.MakeKenshinPathArray()

        ' One ZIP per path, each on a drive the user names per insurer. The Collection and
        ' hokenshaListSelectedItems are both indexed from 1 here. An empty drive reply sets
        ' flag_Chudan, which ends the loop before the archive is made.
        For Path_loop = 1 To ListOfPath.Count()
            ret_drive_name = GetDriveName2(hokenshaListSelectedItems(Path_loop))
            If (flag_Chudan = 1) Then
                GoTo end_of_function
            End If
            Dim tmp As Integer
            tmp = MakeKenshinZipArchive(ret_drive_name + ":\", ListOfPath(Path_loop))
            ' A result of -1 opens a message form for that path, and the loop carries on with the
            ' next one.
            If (tmp = -1) Then
                strFormName = "KenshinMessage"
                CommonAccessClass.OpenForm(strFormName, "", "", 0, ListOfPath(Path_loop))
            End If
        Next
        Application.DoEvents()

' Also reached from the import failures above. The report window is stored in slot 0 of the shared
' ReportForms.
show_report:
        If doErrCheck Then
            Dim KenshinRep As KenshinReportView
            KenshinRep = New KenshinReportView()
            KenshinRep.Show()
            ReportForms(0) = KenshinRep
        End If
        Application.DoEvents()
end_of_function:
    End Function

    ''' <summary>
    ''' Asks for a drive letter. Empty input or Cancel sets flag_Chudan and returns Nothing, which
    ''' the caller checks before using the result. The letter is used as typed.
    ''' </summary>
    Private Function GetDriveName2(ByVal hobanstr As String) As String
        Dim drive_name As String
        drive_name = InputBox("保険者(" & hobanstr & ")のデータ出力先ドライブをアルファベット指定して下さい" + Chr(13) + "(例：　C）", "ドライブの指定", "C")

        If (drive_name = "") Then
            MsgBox("処理を中止します。")
            flag_Chudan = 1
        Else
            GetDriveName2 = drive_name
        End If
    End Function

    ''' <summary>
    ''' The month is handed to the form before it opens modally; the form is disposed once closed.
    ''' </summary>
    Public Function ShowHenreiFile(ByVal seMonth As System.Int32)
        Dim n As New HenreiForm
        n.SetSEMonth(seMonth)
        n.ShowDialog()
        n.Dispose()
    End Function

    ''' <summary>
    ''' Compacts recdn2kh.mdb through JRO into a temp file and copies it back over the original.
    ''' GetTempFileName creates an empty file, which is deleted first because CompactDatabase needs
    ''' a destination that doesn't exist yet. The shared OleDb connection is closed first so the
    ''' database isn't open. Any exception returns Nothing, and the temp file is removed in every
    ''' case.
    ''' </summary>
    Public Function CompactMdb()
        Dim je As New JRO.JetEngine

        Dim Header As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
        Dim src As String = "\drs\win3\recdn2kh.mdb"
        Dim tmp As String = ""

        Try
            tmp = System.IO.Path.GetTempFileName
            System.IO.File.Delete(tmp)
            OleDbRecdn2kh.CloseDB()
            je.CompactDatabase(Header + "Data Source=" + src, Header + "Data Source=" + tmp)
            System.IO.File.Copy(tmp, src, True)
        Catch ex As Exception

            Return Nothing
        Finally
            If System.IO.File.Exists(tmp) Then
                System.IO.File.Delete(tmp)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the RECEIPTC.UKE copy through MakeFukuhon and always returns 0, whatever those
    ''' routines report.
    ''' </summary>
    Public Function OutputFukuhon(ByVal Folder_Path As String) As Integer
        Dim strFukuhonFileName As String
        strFukuhonFileName = "RECEIPTC.UKE"

        Dim FSO_FDout As Object
        Dim ret As Integer

        Const PATH_HEADER As String = "drs.ini"
        Const PATH_AP As String = "nb1"
        Const UseReceOldUI As String = "UseReceOldUI"
        Dim ret2 As Integer

        ret2 = DRSGetProfileInt(PATH_HEADER, PATH_AP, UseReceOldUI, 0)
        FSO_FDout = CreateObject("Scripting.FileSystemObject")
        ' A nonzero UseReceOldUI uses the older routine with only the drive letter. Otherwise the
        ' copy is made only on a removable drive, FileSystemObject DriveType 1, and any other
        ' drive type just shows a message.
        If ret2 Then
            'ファイル出力
            ret = MakeFukuhon.MakefukuhonFD(Left(Folder_Path, 1), strFukuhonFileName)
        Else
            If FSO_FDout.GetDrive(FSO_FDout.GetDriveName(Folder_Path)).DriveType = 1 Then
                ret = MakeFukuhon.MakefukuhonFD2(Folder_Path, strFukuhonFileName)
            Else
                MsgBox("FDまたはMOドライブでないため、副本作成は行いません。")
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Merges both returned-claim DBF pairs into one table with fixed English field columns, then
    ''' renames them to display headers.
    ''' </summary>
    Public Function ReadHenreiDbf() As System.Data.DataTable
        Dim dt As System.Data.DataTable = New System.Data.DataTable("Henrei")
        dt.Columns.Add("FLAG")
        dt.Columns.Add("PNAME")
        dt.Columns.Add("PIDNUM")
        dt.Columns.Add("HRMONTH")
        dt.Columns.Add("SIMONTH")
        dt.Columns.Add("HOKENSHA")
        dt.Columns.Add("HREASON")

        'DBFファイルから借りてくる
        Henrei.ReadHenreiDbfCore("hrhd.dbf", "hrhd.ndx", "hrms.dbf", "hrms.ndx", dt)
        Henrei.ReadHenreiDbfCore("hrshd.dbf", "hrshd.ndx", "hrsms.dbf", "hrsms.ndx", dt)

        ' Renamed only after both reads, so the readers still see the original field-named
        ' columns.
        dt.Columns("FLAG").ColumnName = "再請求"
        dt.Columns("PNAME").ColumnName = "患者氏名"
        dt.Columns("PIDNUM").ColumnName = "患者番号"
        dt.Columns("HRMONTH").ColumnName = "返戻月"
        dt.Columns("SIMONTH").ColumnName = "診療月"
        dt.Columns("HOKENSHA").ColumnName = "保険者番号"
        dt.Columns("HREASON").ColumnName = "返戻理由"
        Return dt
    End Function

    Public Function ImportHENFile(ByVal fileName As String) As Integer
        Return Henrei.ImportCSV(fileName)
    End Function

    ''' <summary>
    ''' Deletes the selected rows from both DBF pairs, then from the table shown to the user.
    ''' </summary>
    Public Function DeleteHenreiData(ByVal dt As System.Data.DataTable, deleteLines As Integer()) As Integer
        Henrei.DeleteHenreiTableCore("hrhd.dbf", "hrhd.ndx", "hrms.dbf", "hrms.ndx", dt, deleteLines)
        Henrei.DeleteHenreiTableCore("hrshd.dbf", "hrshd.ndx", "hrsms.dbf", "hrsms.ndx", dt, deleteLines)
        ' Rows are removed from the last listed index back, so earlier indexes stay valid. This
        ' assumes deleteLines is ascending and has no duplicates.
        For i As Integer = deleteLines.Length - 1 To 0 Step -1
            dt.Rows.RemoveAt(deleteLines(i))
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Stores the month in the shared Henrei state that the returned-claim code reads.
    ''' </summary>
    Public Sub SetSEMonth(ByVal seMonth As Integer)
        Henrei.G_HenreiSEMonth = seMonth
    End Sub

    ''' <summary>
    ''' Runs the same checker as the UKE run on one named file without opt bits, then shows the
    ''' ch_ErrorLogTbl grid.
    ''' </summary>
    Public Function ErrorCheck(ByVal FolderPath As String, ByVal FileName As String) As Integer

        Dim ucErrors As System.Windows.Forms.Label
        ucErrors = label_status_ext
        If label_status_ext Is Nothing Then
            'リターン値がNothingになることを防ぐ
            ucErrors = New Label
        End If
        ucErrors.Text = "CSVファイルのエラーチェックをしています…"
        Application.DoEvents()
        ch_ErrorCheckMain.ch_rececheck(FolderPath + "\" + FileName, ucErrors)
        ch_Report_Visible.ch_Report_Out_Grid("ch_ErrorLogTbl")
    End Function

    ''' <summary>
    ''' Opens the dump form modeless, after switching it to mode True through SetComMode.
    ''' </summary>
    Public Function ShowFDdump() As Integer
        Dim n As New FDdump
        n.SetComMode(True)
        n.Show()
    End Function

    ''' <summary>
    ''' Opens the standalone error-check form modeless.
    ''' </summary>
    Public Function ShowErrCheck() As Integer
        Dim n As New ch_FDout
        n.Show()
    End Function

    ''' <summary>
    ''' Repeats the release done at the end of a completed output run. An output that stopped early
    ''' through flag_Chudan still gets bymaste and the global pantb released when the instance is
    ''' disposed.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        '給付用コードをアンロード
        '日レセHomeの中から呼べるようにする
        If WriteDetailRecord.bymaste_obj IsNot Nothing Then
            Dim ret As Integer
            ret = WriteDetailRecord.bymaste_obj.closedb()
        End If
        WriteDetailRecord.bymaste_obj = Nothing

        PantbWrapper.ReleaseGlobalPantb()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Writes nothing, so together with the deserializing constructor, serialization carries no
    ''' state.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        '特に処理しない
    End Sub


#Region "隠蔽"
    ''' <summary>
    ''' Builds the receipt set for one output file and writes it to file number 1. It returns the
    ''' count from WriteSougou or WriteMS, which the callers add to totalKensuu. An abort during the
    ''' build runs Atoshimatsu and returns 0 without opening a file.
    ''' </summary>
    Private Function OutputUkeCore(ByVal HdrDBName As String, ByVal KokuhoShahoRousai As Integer, ByVal semonth As String, ByVal semonthHeisei As String, ByVal strBatchNoList() As String, ByVal targetList As RecdnOutTarget(), ByVal IsSougou As Boolean, Append As Boolean, ByVal FolderPath As String, ByVal FileName As String, ByVal MsDBName As String, ByVal kantokusho As String) As Integer
        Dim datTable As System.Data.DataTable
        Dim ret2 As Integer
        Dim rset As DAO.Recordset

        ' Shared month for CsvWriter, set before any record is built.
        CsvWriter.G_semonth = semonth

        If G_UseDao = 1 Then
            ' Only one of rset or datTable gets filled, depending on G_UseDao, and every later
            ' step branches the same way.
            MakeRecordSet.MakeRecordSetFromHdrDBF_DAO(rset, HdrDBName, KokuhoShahoRousai, semonth, semonthHeisei, strBatchNoList, targetList, kantokusho)
        Else
            MakeRecordSet.MakeRecordSetFromHdrDBF(datTable, HdrDBName, KokuhoShahoRousai, semonth, semonthHeisei, strBatchNoList, targetList, kantokusho)
        End If

        If flag_Chudan = 1 Then
            MakeErrorLog.Atoshimatsu()
        Else
            TimeCounter.EndTimer(3)
            ' General-hospital output needs rows in shinryocode order. DAO's Sort only applies to
            ' a recordset opened from the sorted one, hence OpenRecordset. The ADO path copies
            ' rows in sorted order into a clone with the same columns.
            If IsSougou Then
                If G_UseDao = 1 Then
                    '総合版の場合ソートしてから使用する
                    rset.Sort = "shinryocode ASC"
                    rset = rset.OpenRecordset()
                Else
                    Dim dtSorted As System.Data.DataTable
                    dtSorted = datTable.Clone()
                    Dim dataRows() As System.Data.DataRow = datTable.Select(Nothing, "shinryocode ASC")
                    For Each dr As System.Data.DataRow In dataRows
                        dtSorted.ImportRow(dr)
                    Next
                    datTable = dtSorted
                End If
            End If
            TimeCounter.StartTimer(4, "WriteCSV")
            Application.DoEvents()
            Dim MODE_FlleOpen As OpenMode
            ' The writers share file number 1, and closing it first clears any handle left open
            ' earlier. Append keeps existing content; otherwise the file is replaced.
            FileClose(1)
            MODE_FlleOpen = OpenMode.Output
            If Append = True Then
                MODE_FlleOpen = OpenMode.Append
            End If
            Dim openedFileName As String
            openedFileName = FolderPath + "\" + FileName
            Try
                FileOpen(1, FolderPath + "\" + FileName, MODE_FlleOpen)
            Catch ex As Exception
                MessageBox.Show(FolderPath + "\には電算ファイルを出力できません（書き込み権限がありません）。" + _
                                FolderPath + "\以外のフォルダを出力先として指定してください。", "エラー")
                Return ret2
            End Try
            Dim strNodesh As String
            Dim ret3 As Integer
            Const HEADER = "drs.ini"
            Const GET_U = "getu"

            Dim rec_group_flag As Integer

            ' A nonzero CalculateGoUsingEachRecord chooses per-record GO totals, but only on the
            ' ADO path.
            rec_group_flag = DRSGetProfileInt(HEADER, GET_U, "CalculateGoUsingEachRecord", 0)

            ' Record layout: a general hospital outside code 3 writes everything through
            ' WriteSougou. Otherwise it writes the IR/YK header and MS detail records, then GO
            ' totals for codes other than 3 or RS records with the destination for code 3.
            If IsSougou AndAlso KokuhoShahoRousai <> 3 Then
                If G_UseDao = 1 Then
                    ret2 = WriteDetailRecord.WriteSougou_DAO(rset, MsDBName)
                Else
                    ret2 = WriteDetailRecord.WriteSougou(datTable, MsDBName)
                End If
            Else
                If G_UseDao = 1 Then '20090904
                    WriteDetailRecord.WriteIR_YK_DAO(rset, MsDBName, KokuhoShahoRousai)
                    ret2 = WriteDetailRecord.WriteMS_DAO(rset, MsDBName)
                Else '20090904
                    WriteHeaderAndEndRecord.WriteIR_YK(datTable, MsDBName, KokuhoShahoRousai)
                    ret2 = WriteDetailRecord.WriteMS(datTable, MsDBName)
                End If

                If KokuhoShahoRousai <> 3 Then
                    ' G_UseDao <> 1 yields True, which is -1 in VB, so this bitwise And is nonzero
                    ' only when rec_group_flag is nonzero and the ADO path is active.
                    If rec_group_flag And G_UseDao <> 1 Then
                        WriteHeaderAndEndRecord.WriteGOUsingEachRecord(datTable)
                    Else
                        If G_UseDao = 1 Then
                            WriteDetailRecord.WriteGO_DAO(rset)
                        Else
                            WriteHeaderAndEndRecord.WriteGO(datTable)
                        End If
                    End If
                Else
                    If G_UseDao = 1 Then
                        WriteHeaderAndEndRecord.WriteRS(kantokusho, rset, MsDBName)
                    Else
                        WriteHeaderAndEndRecord.WriteRS(kantokusho, datTable, MsDBName)
                    End If
                End If
            End If

            ' The DAO recordset is closed before the file; db_current stays open for the caller to
            ' close.
            If G_UseDao = 1 Then
                rset.Close()
            End If

            FileClose(1)
            TimeCounter.EndTimer(4)
        End If
        Return ret2
    End Function

    ''' <summary>
    ''' DPC counterpart of OutputUkeCore. It builds the DPC set, writes it to file number 1, and
    ''' returns the number of rows or records fetched rather than a count from the writer.
    ''' </summary>
    Private Function OutputDPCDataCore(ByVal HdrDBName As String, ByVal DFileOrEFFile As Integer, ByVal semonth As String, ByVal FolderPath As String, ByVal FileName As String, ByVal MsDBName As String) As Integer
        Dim datTable As System.Data.DataTable
        Dim ret2 As Integer
        Dim rset As DAO.Recordset

        If G_UseDao = 1 Then
            MakeRecordSet.MakeRecordSetFromDPCDataDBF_DAO(rset, HdrDBName, DFileOrEFFile, semonth)
        Else
            MakeRecordSet.MakeRecordSetFromDPCDataDBF(datTable, HdrDBName, DFileOrEFFile, semonth)
        End If

        If flag_Chudan = 1 Then
            MakeErrorLog.Atoshimatsu()
        Else
            Application.DoEvents()
            Dim MODE_FlleOpen As OpenMode
            FileClose(1)
            ' Always Output mode, so the DPC file is replaced on each run.
            MODE_FlleOpen = OpenMode.Output
            Dim openedFileName As String
            openedFileName = FolderPath + "\" + FileName
            Try
                FileOpen(1, FolderPath + "\" + FileName, MODE_FlleOpen)
            Catch ex As Exception
                MessageBox.Show(FolderPath + "\には電算ファイルを出力できません（書き込み権限がありません）。" + _
                                FolderPath + "\以外のフォルダを出力先として指定してください。", "エラー")
                Return ret2
            End Try
            Dim strNodesh As String
            Dim ret3 As Integer
            ' The record kind depends on DFileOrEFFile: 1 writes D records, 4 writes K records,
            ' and any other value writes EF records.
            If G_UseDao = 1 Then
                If DFileOrEFFile = 1 Then
                    WriteDetailRecord.WriteMS_DAO(rset, MsDBName, "D")
                ElseIf DFileOrEFFile = 4 Then
                    WriteDetailRecord.WriteMS_DAO(rset, MsDBName, "K")
                Else
                    WriteDetailRecord.WriteMS_DAO(rset, MsDBName, "EF")
                End If
                ret2 = rset.RecordCount
            Else
                If DFileOrEFFile = 1 Then
                    WriteDetailRecord.WriteMS(datTable, MsDBName, "D")
                ElseIf DFileOrEFFile = 4 Then
                    WriteDetailRecord.WriteMS(datTable, MsDBName, "K")
                Else
                    WriteDetailRecord.WriteMS(datTable, MsDBName, "EF")
                End If
                ret2 = datTable.Rows.Count
            End If
            FileClose(1)
        End If
        Return ret2
    End Function
#End Region


End Class
