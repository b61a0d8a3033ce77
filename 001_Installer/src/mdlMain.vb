' Runs an update of a DRS installation as one fixed sequence driven by switches read from
' Installer.xml. MainCheck first runs the guard checks: settings file, DRS folder, CD drive,
' installer version, running processes, previous update, OS, spread component and a registry
' version lookup. It then runs the backup, the copy, ini, menu and SQL steps, and finally reports
' results and records what was installed. The steps share module-level globals rather than
' parameters: CheckDrsDrive fills gstrDrsDir and ExecBackup fills gstrBackupDir, and later steps
' build paths from them, so the checks must run before the work steps. Each step method here
' catches its own exceptions and reports them through comfn.MessageBoxShow, so an exception in one
' step never reaches MainCheck's Catch. Most steps read their switch with
' ToNumber(xml.ReadInstallerXml(key)) and log a KEY = value line with a timestamp, which leaves a
' trace of which steps ran.
Option Strict Off
Option Explicit On
Imports System.IO

Partial Module mdlMain
    '------------------------------------------------------------------------------------------
    ' Excelバージョン
    '------------------------------------------------------------------------------------------
    Private gstrExcelVer As String = ""
    '------------------------------------------------------------------------------------------
    ' メイン処理
    '------------------------------------------------------------------------------------------
    Public Function MainCheck(Optional ByVal auto As Boolean = False) As Boolean
        ' Stays False unless execution reaches the end of the Try block; it becomes the function's
        ' return value at the very end.
        Dim bRtn As Boolean
        Try

            ' Both buttons are disabled while the update runs. They are re-enabled on both the
            ' normal path and the Catch path, so another run cannot be started from the form
            ' midway.
            frmMain.btnStart.Enabled = False
            frmMain.btnEnd.Enabled = False
            ' The log is opened here and closed only near the end of the normal path, and every
            ' step below writes into it.
            Log.Create("")

            Log.Write(">>起動オプション")

            ' Echoes each command-line switch that is set, using the option's own spelling, so the
            ' log shows how the run was started.
            If gblnAutoExecute = True Then Log.Write("/auto")
            If gblnAutoExecuteUpdAgent = True Then Log.Write("/updagent")
            If gblnAutoExecuteUpdAgentNo = True Then Log.Write("/noupdagent")
            If gblnAutoExecuteDBUpdate = True Then Log.Write("/dbupdate")
            If gblnAutoExecuteDBUpdateOption = True Then Log.Write("/dbupdateOption")
            If gblnRecovery = True Then Log.Write("/recovery")
            If gstrDrsDir <> "" Then Log.Write("/drsdir=" & gstrDrsDir)
            If gServerDrsDir <> "" Then Log.Write("/serverdrsdir=" & gServerDrsDir)

            Log.Write("")
            ' The auto parameter is separate from gblnAutoExecute. In this method it only adds
            ' this log line and suppresses every result dialog near the end.
            If auto = True Then
                Log.Write("【自動実行】で開始されました。")
            End If
            Log.Write("")

            ' Installer.xml存在チェック
            CheckInstallerXml()
            ' DRS格納ドライブチェック
            CheckDrsDrive()
            ' CDドライブ存在チェック
            CheckCdDrive()
            ' インストーラーバージョンチェック
            CheckInstallerVersion()
            ' ＤＢＭａｎプロセスチェック
            CheckDBMan()
            ' 前回更新済みチェック
            CheckLastInstaller()
            ' プロセスチェック
            CheckProcess()

            ' ＯＳバージョンチェック
            CheckOs()
            ' スプレッドチェック
            CheckSpread()
            ' Excelバージョンチェック
            CheckOffice()

            'バックアップ処理実行
            ExecBackup()

            ' Temporary files are cleared both here, before the copy steps, and again after the
            ' server copy near the end.
            deleteTempFiles()
            ExexDeleteDrsFiles()

            deleteOldBackupDir()

            '同期用にバックアップする
            If gstrBackupDir <> "" Then
                ' When a backup folder was chosen, four win3 settings files are copied to the same
                ' relative place inside it before the ODBC step below rewrites Drs.ini. This way
                ' the backup holds their earlier contents even when EXEC_BACKUP = 1 created only
                ' an empty folder.
                io.FileCopy(gstrDrsDir & "\win3\File.tbl", gstrBackupDir & "\win3\File.tbl", "", True)
                io.FileCopy(gstrDrsDir & "\win3\Drs.ini", gstrBackupDir & "\win3\Drs.ini", "", True)
                io.FileCopy(gstrDrsDir & "\win3\position.ini", gstrBackupDir & "\win3\position.ini", "", True)
                io.FileCopy(gstrDrsDir & "\win3\OnlineSK.ini", gstrBackupDir & "\win3\OnlineSK.ini", "", True)
            End If

            'ODBC使用の場合は大文字に変換
            If CInt(ToNumber(ini.ReadIni("dbman", "UseODBC", gstrDrsDir & "\win3\drs.ini"))) = 1 Then
                Dim strUcID As String = ini.ReadIni("dbman", "OdbcUID", gstrDrsDir & "\win3\DRS.ini")
                ini.WriteIni("dbman", "OdbcUID", UCase(strUcID), gstrDrsDir & "\win3\DRS.ini")
                Log.Write("置換： OdbcUID = " & UCase(strUcID))
                Dim strUcPw As String = ini.ReadIni("dbman", "OdbcPass", gstrDrsDir & "\win3\DRS.ini")
                ini.WriteIni("dbman", "OdbcPass", UCase(strUcPw), gstrDrsDir & "\win3\DRS.ini")
                ' The user ID is logged in clear, but the password line is masked.
                Log.Write("置換： OdbcPass = ********")
            End If
            'Office インストール位置変更レジストリ
            officeRegeditLocation()
            'UACの設定を変更
            UAC()

            'METSのプロセスを強制終了
            Try
                ' Checks for the named process, ends it, waits three seconds and checks again. The
                ' kill is logged only if the second check no longer finds the process. Any
                ' exception here is logged, and the update carries on with the copy steps.
                If mdlCom.clsSystemDiagnostics.GetProcessesByName("METSやまとBRAINSバイタル連携.exe", Nothing) = True Then
                    mdlCom.clsSystemDiagnostics.ProcessEnd("METSやまとBRAINSバイタル連携.exe")
                    Threading.Thread.Sleep(3000)
                    If mdlCom.clsSystemDiagnostics.GetProcessesByName("METSやまとBRAINSバイタル連携.exe", Nothing) = False Then
                        Log.Write("KILL_PROCESS = METSやまとBRAINSバイタル連携.exe " & NowDateTime())
                    End If
                End If
            Catch ex As Exception
                Log.Write("KILL_PROCESS = " & ex.Message)
            End Try

            'フォルダコピー処理実行
            ExecCopy()
            'file.tbl追記処理実行
            ExecFiletbl()
            'サーバ自動DRSフォルダチェック
            CheckServer()

            ExecAlgopxy()

            '共通フォルダコピー処理実行
            ExecCopyCommon()
            'バッチ処理実行
            ExecBat()
            'M16uti処理実行
            ExecM16uti()
            ' iniファイル作成実行
            ExecIni()
            ' OnlineSKファイル 実行
            ExecOnlineSKIni()
            ' メニュー作成実行
            ExexUpdateMenu()
            '逆検チェッカー対応
            ExexUpdateRecednCheckerxml()
            'eｹｲﾖｰレセプト専用ライセンスコピー
            ExexCopyeKeiyoLicense()

            'SQL作成実行 テーブル　追加・更新
            executeSQL(1)
            'SQL作成実行 テーブル　追加（４レース）
            ExecRunmaspatch()
            'SQL作成実行 マスタ(非Win3)、KEIYO_CALENDER、KT_KOMI、KEIRI_A_HOKEN_JYOHO、区分票追加・更新
            executeSQL(2)
            'Drs_mbr追加
            setDrs_mbr()

            'サーバーへドキュメントコピー
            copyServerDrs()

            deleteTempFiles()

            deleteNoneedFiles()

            Call prepareBrainsUpdateDownloader()

            ' Keeps the form above other windows from here on; nothing in this method resets
            ' TopMost.
            frmMain.TopMost = True
            Dim bError As Boolean = False
            ' The hospital-code check applies only when EXEC_COPY_COMMON is 1 or more, for example
            ' "2". An empty gstrHospCode then sets bError, which also suppresses the success and
            ' failed-copy reporting below.
            If CInt(ToNumber(xml.ReadInstallerXml("EXEC_COPY_COMMON"))) >= 1 Then
                '更新用コードファイルが存在しない場合、ファイルコピーが実行できていないため

                If gstrHospCode = "" Then
                    bError = True

                    Call Log.Write("-----     エラーが発生した処理     -----")
                    Call Log.Write("医療機関番号を取得できませんでした。")

                    If auto = False Then
                        MessageBox.Show("更新は完了しましたが、一部のファイルが更新されていない可能性があります。" & vbCrLf & _
                                        "お手数ですが、jaltebexまでご連絡下さい。", _
                                        My.Application.Info.Title, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Information)
                    End If
                End If
            End If

            If Not bError Then
                Log.Write("")

                ' A Nothing gFailCopyFiles is taken to mean no failed copies. The success dialog
                ' additionally needs io.checkCopyHOKENINI to return True; otherwise no dialog is
                ' shown on this branch.
                If gFailCopyFiles Is Nothing Then
                    If io.checkCopyHOKENINI = True Then
                        If auto = False Then
                            MessageBox.Show("更新は完了しました。", _
                                            My.Application.Info.Title, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Information)
                        End If
                    End If
                Else
                    Call Log.Write("----------------------------------------------")
                    Call Log.Write("コピーに失敗したファイル")

                    ' Blank entries in the failure list are skipped, so only real file names reach
                    ' the log.
                    For Each strFile As String In gFailCopyFiles
                        If strFile <> "" Then
                            Call Log.Write(strFile)
                        End If
                    Next

                    Call Log.Write("----------------------------------------------")
                    If auto = False Then
                        MessageBox.Show("更新は完了しましたが、" & vbCrLf & _
                                        "CDからファイルのコピーでエラーが発生しています。" & vbCrLf & _
                                        "installer.logを確認して下さい。", _
                                        My.Application.Info.Title, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Information)
                    End If
                End If
            End If

            ' gstrErr is checked independently of bError and the copy results, so a run can show
            ' this dialog in addition to one of the earlier ones.
            If gstrErr <> "" Then
                Log.Write("-----     エラーが発生した処理     -----")
                Log.Write(gstrErr)
                If auto = False Then MessageBox.Show(frmMain, "更新は完了しましたが、一部以下のエラーが発生しています。" & vbCrLf & _
                                "お手数ですが、jaltebexまでご連絡下さい。" & vbCrLf & vbCrLf & _
                                "-----     ↓エラーが発生した処理     -----" & vbCrLf & _
                                gstrErr & vbCrLf & _
                                "-----     ↑エラーが発生した処理     -----", _
                                My.Application.Info.Title, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
            End If
            ' The log is closed before the startup shortcut is launched and the form is reset, and
            ' nothing after this point in the method writes to it.
            Log.Close("", "")

            ' Builds the path of a fixed shortcut name inside the current user's Startup folder.
            ' The existence test below rebuilds the same path from the folder plus the file name,
            ' for example "<Startup>\name.lnk".
            Dim strShortCutPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
            Dim strExcutAgentShortCutPath As String = strShortCutPath & "\" & "BRAINSファイル更新ダウンローダ.lnk"
            If File.Exists(strShortCutPath & "\" & Path.GetFileName(strExcutAgentShortCutPath)) Then
                Try
                    ' Process.Start on a .lnk file relies on the shell to resolve the shortcut.
                    ' Any launch failure is swallowed, so it cannot turn a finished update into an
                    ' error.
                    System.Diagnostics.Process.Start(strExcutAgentShortCutPath)
                Catch ex As Exception
                End Try
            End If

            '変数初期化
            frmMain.btnStart.Enabled = True
            frmMain.btnEnd.Enabled = True
            frmMain.lblMsg.Text = ""
            ' io.OpenLogFile is called with 0 here, whereas every failure path in the checks below
            ' calls it with 1.
            io.OpenLogFile(0)
            io.OpenFile()


            ' The empty Then branch means the install record is written only when at least one of
            ' gCopyFiles, gNewCopyFiles or gCopyTables is set. The other lists go into the record
            ' as they are, even when Nothing.
            If gCopyFiles Is Nothing And _
                gNewCopyFiles Is Nothing And _
                gCopyTables Is Nothing Then
            Else
                Try
                    Dim st As New xml.install

                    ' Takes the year-month and comment from xml.readBrainsUpdateXml and combines
                    ' them with the lists gathered during this run. Any failure while building or
                    ' writing the record is ignored.
                    Dim t As xml.BrainsUpdateXml = xml.readBrainsUpdateXml("")

                    st.ym = t.YM
                    st.comment = t.Comment
                    st.copyFiles = gCopyFiles
                    st.copyNewFiles = gNewCopyFiles
                    st.createDirectory = gCreateDirectory
                    st.copyDBUpdateFiles = gCopyDBUpdateFiles
                    st.copyTables = gCopyTables
                    st.copyDBUpdateTables = gCopyDBUpdateTables

                    xml.writeInstallXml(st)
                Catch ex As Exception
                End Try
            End If

            ' Reaching this line means no exception escaped; runs with gstrErr set or with failed
            ' copies still return True.
            bRtn = True
        Catch ex As Exception
            ' On an exception that reaches here, the buttons are re-enabled but the log is not
            ' closed and no install record is written, so the function returns False.
            frmMain.btnStart.Enabled = True
            frmMain.btnEnd.Enabled = True
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
        MainCheck = bRtn
    End Function
    '------------------------------------------------------------------------------------------
    ' Installer.xml存在チェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckInstallerXml()
        Try
            ShowMsg("設定ファイルを取得中...")

            '1-1. Installer.xml がなかったらエラー終了
            If io.Exists(gstrInstallerXmlPath, 0) = False Then
                ' A missing file is reported and then handed to io.OpenLogFile(1), the same call
                ' every check here uses when it fails.
                Call comfn.MessageBoxShow("Installer.xmlが存在しません。", gstrAppTitle, _
                                          MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                          "EXIST_INSTALLER_XML = NG ", 0, True)
                io.OpenLogFile(1)
            End If
            Log.Write("EXIST_INSTALLER_XML = OK " & NowDateTime())

            ShowMsg("")
        Catch ex As Exception
            ' As in every step method in this module, the exception is shown with the method name
            ' as caption and handled here, so MainCheck carries on with the next step.
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckInstallerXml()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    ' DRS格納ドライブチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckDrsDrive()
        Try
            '前チェックでフォルダの存在しない場合は再入力させる
            If gstrDrsDir <> "" AndAlso System.IO.Directory.Exists(gstrDrsDir) Then
                ' A DRS folder that is already set and exists, such as one given with /drsdir, is
                ' kept as is, and the search is skipped even when EXIST_DRS_DRIVE is 0.
                Log.Write("EXIST_DRS_DRIVE = " & gstrDrsDir & " " & NowDateTime())
                Exit Sub
            Else
                '1-2. DRS格納ドライブ取得（Installer.xmlがセットになっているDrs のDrive 取得する）
                If ToNumber(xml.ReadInstallerXml("EXIST_DRS_DRIVE")) = 1 Then
                    ' The search runs only when EXIST_DRS_DRIVE is exactly 1. Otherwise gstrDrsDir
                    ' keeps whatever value it had, and later steps such as CheckInstallerVersion
                    ' and ExecBackup still build paths from it.
                    ShowMsg("DRSインストールパスを取得中...")
                    ' The search tries no marker file first, then WIN3\SB.DLL, and finally asks
                    ' the user. The typed path is trimmed and used as entered if the folder exists.
                    gstrDrsDir = io.CheckDrsDrive("")
                    If gstrDrsDir = "" Then
                        gstrDrsDir = io.CheckDrsDrive("WIN3\SB.DLL")

                        If gstrDrsDir = "" Then
                            '見つからない場合、DRSディレクトリの入力を求める
                            gstrDrsDir = Trim(InputBox("DRSフォルダが見つかりません。" & vbCrLf & _
                                                        "DRSフォルダを指定して下さい。（例. C:\DRS）", "", "", -1, -1))
                            ' Cancel makes InputBox return an empty string, so it fails the same
                            ' way as a blank entry or a folder that does not exist.
                            If gstrDrsDir = "" OrElse Not System.IO.Directory.Exists(gstrDrsDir) Then
                                Call comfn.MessageBoxShow("DRSフォルダが存在しません。", gstrAppTitle, _
                                                          MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                                          "EXIST_DRS_DRIVE = NG ", 0, True)
                                io.OpenLogFile(1)
                            Else
                                Log.Write("EXIST_DRS_DRIVE = " & gstrDrsDir & "(手入力) " & NowDateTime())
                            End If
                        Else
                            Log.Write("EXIST_DRS_DRIVE = " & gstrDrsDir & " " & NowDateTime())
                        End If
                    End If
                Else
                    Log.Write("EXIST_DRS_DRIVE = SKIP " & NowDateTime())
                End If
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckDrsDrive()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    'CD格納ドライブチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckCdDrive()
        Try
            '1-3. CD格納ドライブ　取得（CcodeSet.Dllがセットになっているドライブを取得する）
            If ToNumber(xml.ReadInstallerXml("EXIST_CD_DRIVE")) = 1 Then
                ShowMsg("ＣＤドライブを取得中...")
                ' An empty result from io.CheckCdDrive is the failure case. gstrCdDrive is
                ' assigned either way, and the log line records the value even when it is empty.
                gstrCdDrive = io.CheckCdDrive()
                If gstrCdDrive = "" Then
                    Call comfn.MessageBoxShow("ＣＤドライブが存在しません。", gstrAppTitle, _
                                              MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                              "EXIST_CD_DRIVE = NG ", 0, True)
                    io.OpenLogFile(1)
                End If
                Log.Write("EXIST_CD_DRIVE = " & gstrCdDrive & " " & NowDateTime())
            Else
                Log.Write("EXIST_CD_DRIVE = SKIP " & NowDateTime())
            End If

            ShowMsg("")

        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckCdDrive()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    ' インストーラーバージョンチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckInstallerVersion()
        Try
            ' The marker name is built from INSTALLER_VERSION; for example, version "12" with
            ' gstrDrsDir "C:\DRS" gives "C:\DRS\Installer12.log". InstallerVersion is an Object,
            ' so under Option Strict Off the + joins it late-bound. Unlike most checks, this one
            ' has no on/off switch.
            Dim InstallerVersion As Object = xml.ReadInstallerXml("INSTALLER_VERSION")
            '1-4. Drs内に「Installerver.log」があったら、すでに更新されているのでエラー終了
            If io.Exists(gstrDrsDir + "\Installer" + InstallerVersion + ".log", 0) = True Then
                ' Finding the marker means this version was already applied to the PC, so the run
                ' is reported as complete and sent down the failure path.
                Call comfn.MessageBoxShow("このＰＣは更新が完了しています。", gstrAppTitle, _
                                          MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                          "", 0, True)
                io.OpenLogFile(1)
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckInstallerVersion()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    ' ＤＢＭａｎプロセスチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckDBMan()
        Try
            If ToNumber(xml.ReadInstallerXml("EXIST_DBMAN_PROCESS")) = 1 Then
                ShowMsg("DBManプロセスチェック中...")
                ' Only a switch value of exactly 1 enables this check. A running instance of the
                ' named process makes the user close it and rerun setup.
                If mdlCom.clsSystemDiagnostics.GetProcessesByName("DBMAN32.EXE", Nothing) = True Then
                    Call comfn.MessageBoxShow("DBManが起動しています。DBManを終了後、再度セットアップを実行して下さい。", gstrAppTitle, _
                                              MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                              "EXIST_DBMAN_PROCESS = NG ", 0, True)
                    io.OpenLogFile(1)
                End If
                Log.Write("EXIST_DBMAN_PROCESS = OK " & NowDateTime())
            Else
                Log.Write("EXIST_DBMAN_PROCESS = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckDBMan()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    ' 前回更新済みチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckLastInstaller()
        Try
            ' Unlike the other checks, any non-zero CHECK_LAST_INSTALLER value enables this one;
            ' for example, 2 or -1 also run it.
            If ToNumber(xml.ReadInstallerXml("CHECK_LAST_INSTALLER")) <> 0 Then
                ShowMsg("前回更新済みチェック中...")

                'インストーラーログフォルダの中から最新のインストーラーログファイル名を返す
                'ない場合、空白
                Dim strLastInstallerLogFile As String = io.CheckLastInstallerLogFile(gstrDrsDir)
                ' An empty name means no installer log from an earlier update was found under
                ' gstrDrsDir, which is read as the previous update not having been finished.
                If strLastInstallerLogFile = "" Then
                    Call comfn.MessageBoxShow("このＰＣは前回の更新が完了していません。" & vbCrLf & _
                                              "前回送付したCDを使用し、前回の更新作業が完了してから、今回の更新作業を行って下さい。", gstrAppTitle, _
                                              MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                              "CHECK_LAST_INSTALLER = NG ", 0, True)
                    io.OpenLogFile(1)
                End If
                Log.Write("CHECK_LAST_INSTALLER = " & strLastInstallerLogFile & " " & NowDateTime())
            Else
                Log.Write("CHECK_LAST_INSTALLER = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckLastInstaller()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    ' プロセスチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckProcess()
        Try
            If ToNumber(xml.ReadInstallerXml("CHECK_PROCESS")) = 1 Then
                Const SEPARATOR As String = "|"
                ' CHECK_PROCESS_FILES is a pipe-separated list. Each entry is trimmed and blanks
                ' are skipped, so "A.exe | B.exe|" checks only "A.exe" and "B.exe". Under Option
                ' Strict Off the string separator is converted to a Char for Split.
                Dim arProcess As String() = xml.ReadInstallerXml("CHECK_PROCESS_FILES").Split(SEPARATOR)
                Dim strProcess As String
                For Each strProcess In arProcess
                    strProcess = Trim(strProcess)
                    If strProcess <> "" Then
                        ShowMsg("プロセスをチェック中...  " & strProcess)
                        If mdlCom.clsSystemDiagnostics.GetProcessesByName(strProcess, Nothing) = True Then
                            Call comfn.MessageBoxShow(strProcess & "が起動しています。" & strProcess & "を終了後、再度セットアップを実行して下さい。", gstrAppTitle, _
                                                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                                      "CHECK_PROCESS = NG ", 0, True)
                            io.OpenLogFile(1)
                        End If
                        If strProcess <> "" Then Log.Write("CHECK_PROCESS = " & strProcess & " OK " & NowDateTime())
                    End If
                Next
            Else
                Log.Write("CHECK_PROCESS = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckProcess()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    ' OSバージョンチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckOs()
        Try
            ' CHECK_OS selects a mode rather than a plain switch: 1 inspects the OS version
            ' string, 2 runs the bundled .NET Framework 3.5 installer from gstrAppPath, and any
            ' other value skips the step.
            Dim intMode As Double = ToNumber(xml.ReadInstallerXml("CHECK_OS"))
            If intMode = 1 Then
                ShowMsg("ＯＳバージョンを取得中...")
                Dim strOsVersion As String = mdlCom.clsSystemEnvironment.GetOsVersion()
                ' The version string is matched by substring, and only the "ME" test ignores case.
                ' Any match tries AddRegistryKey, and a False result is logged as NG without
                ' stopping the update.
                If (InStr(strOsVersion, "2000") > 0) _
                    Or (InStr(strOsVersion, "98") > 0) _
                    Or (InStr(UCase(strOsVersion), "ME") > 0) Then
                    If mdlCom.clsSystemEnvironment.AddRegistryKey() = False Then
                        Log.Write("CHECK_OS = NG " & strOsVersion)
                    Else
                        Log.Write("CHECK_OS = " & strOsVersion & NowDateTime())
                    End If
                Else
                    Log.Write("CHECK_OS = " & strOsVersion & NowDateTime())
                End If
                'Windows 7インストール時の.net Fromework 3.5インストール
            ElseIf intMode = 2 Then
                ShowMsg("ＯＳバージョンを取得中...")
                If System.IO.File.Exists(gstrAppPath & "\" & "Framework 3.5 インストーラー.exe") = True Then
                    Dim p As System.Diagnostics.Process
                    ' Passes the /research argument and blocks until the installer exits before
                    ' its log file is looked for below.
                    p = System.Diagnostics.Process.Start(gstrAppPath & "\" & "Framework 3.5 インストーラー.exe", " /research")
                    Log.Write("CHECK_OS = " & gstrAppPath & "\" & "Framework 3.5 インストーラー.exe /research" & NowDateTime())
                    p.WaitForExit()
                    ' Only the first ready drive is examined, because both branches leave the
                    ' loop. For example, when C: is the first ready drive, only "C:\.NET Framework
                    ' 3.5 インストーラー.log" is tried, and a missing file there ends the search.
                    Dim dInfos As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()
                    For Each dInfo As System.IO.DriveInfo In dInfos
                        If dInfo.IsReady = True Then
                            Dim logPartPath As String = dInfo.Name & ".NET Framework 3.5 インストーラー.log"
                            If File.Exists(logPartPath) = True Then
                                ' The file is read as Shift_JIS and copied whole into the
                                ' installer log.
                                Using objReader As StreamReader = New StreamReader(logPartPath, System.Text.Encoding.GetEncoding("shift_jis"))
                                    Log.Write(objReader.ReadToEnd())
                                    objReader.Close()
                                    Exit For
                                End Using
                            Else
                                Exit For
                            End If
                        End If
                    Next
                End If
            Else
                Log.Write("CHECK_OS = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckOs()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    ' スプレッドチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckSpread()
        Try
            If ToNumber(xml.ReadInstallerXml("CHECK_SPREAD")) = 1 Then
                ShowMsg("スプレッドをチェック中...")
                ' An empty result from io.CheckSpreadFile is only logged as NG; unlike the earlier
                ' checks, it calls no failure path.
                Dim strSpreadVer As String = io.CheckSpreadFile()
                If strSpreadVer = "" Then
                    Log.Write("CHECK_SPREAD = NG " & NowDateTime())
                Else
                    Log.Write("CHECK_SPREAD = " & strSpreadVer & " " & NowDateTime())
                End If
            Else
                Log.Write("CHECK_SPREAD = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckSpread()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Excelバージョンチェック
    '------------------------------------------------------------------------------------------
    Private Sub CheckOffice()
        Try
            If ToNumber(xml.ReadInstallerXml("CHECK_OFFICE")) = 1 Then
                ShowMsg("Excelバージョンをチェック中...")
                '   Installer.xml($CHECK_OFFICE_FILE)からExcelのレジストリキー取得
                Dim key As String = xml.ReadInstallerXml("CHECK_OFFICE_FILE")
                ' The key path comes from CHECK_OFFICE_FILE and is opened read-only under
                ' HKEY_LOCAL_MACHINE. A missing key returns Nothing and is only logged as NG.
                Dim objKey As Microsoft.Win32.RegistryKey = _
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key, False)
                If objKey Is Nothing Then
                    Log.Write("CHECK_OFFICE = NG " & NowDateTime())
                Else
                    '数値となっているキーをバージョンとして取得
                    Dim arStrSubKeys As String() = objKey.GetSubKeyNames
                    Dim strSubKey As String = ""
                    For Each strKeyName As String In arStrSubKeys
                        ' Subkeys whose names IsNumeric accepts are taken as versions, and the
                        ' last one enumerated wins. For example, "12.0", "14.0", "Common" listed
                        ' in that order leaves "14.0" in gstrExcelVer. With no numeric subkey,
                        ' gstrExcelVer keeps its previous value and the log line ends in a bare
                        ' backslash.
                        If IsNumeric(strKeyName) Then
                            strSubKey = strKeyName
                            gstrExcelVer = strKeyName
                        End If
                    Next
                    Log.Write("CHECK_OFFICE = " & objKey.Name & "\" & strSubKey & " " & NowDateTime())
                    objKey.Close()
                End If
            Else
                Log.Write("CHECK_OFFICE = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.CheckOffice()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' バックアップ
    '------------------------------------------------------------------------------------------
    Private Sub ExecBackup()
        Try
            Dim blnExistDirectory As Boolean '年月日+採番がない場合、Falseが入る
            ' EXEC_BACKUP picks a mode. 0 skips the step, 1 creates an empty dated folder, and 2
            ' copies the whole DRS tree into it. Any other value of 1 or more chooses and logs a
            ' folder name without creating or copying anything.
            If ToNumber(xml.ReadInstallerXml("EXEC_BACKUP")) >= 1 Then
                '5-1. バックアップ先のドライブを取得する
                Dim strBackupDir As String = io.GetBackupDriveDrsDir()
                ' An empty backup drive result is sent down the failure path before any folder
                ' name is built.
                If strBackupDir = "" Then io.OpenLogFile(1) '取得できなければ異常終了

                'バックアップ先 ＋ DRSディレクトリ（「C:\DRS」ならば「\DRS」）　＋　年月日 + 採番(99まで)
                Dim strBackupPath As String = strBackupDir & Mid(gstrDrsDir, 4) & Format(Now, ("yyyyMMdd"))
                ' Mid from position 4 drops a three-character drive prefix, so gstrDrsDir "C:\DRS"
                ' contributes "DRS". The name becomes strBackupDir & "DRS" & the date in yyyyMMdd
                ' form, with no separator added here.
                If io.Exists(strBackupPath, 1) = True Then
                    Dim intCount As Integer
                    ' When "_01" through "_99" all exist, the update is stopped once intCount
                    ' reaches 100.
                    Do Until io.Exists(strBackupPath, 1) = False
                        ' Suffixes are tried from "_01" upward until a name is free. For example,
                        ' if the dated name and "_01" both exist, intCount 1 finds "_01" taken and
                        ' intCount 2 settles on "_02".
                        intCount += 1
                        '99までの採番（IOのエラーチェックOK）なら問題なし。それ以上採番してもいいのかもしれないが、99超えの場合、エラー終了
                        If intCount > 99 Then
                            Call comfn.MessageBoxShow("バックアップが完了していません。更新を中止します。", gstrAppTitle, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                        "EXEC_BACKUP = NG ", 0, True)
                            io.OpenLogFile(1)
                            Exit Sub
                        End If
                        ' The date is taken from Now again on every pass, so each candidate name
                        ' uses the date at the moment it is built.
                        strBackupPath = strBackupDir & Mid(gstrDrsDir, 4) & Format(Now, ("yyyyMMdd")) & "_" & Format(intCount, "00")
                    Loop
                End If

                'バックアップ先としてDrsフォルダを保持
                gstrBackupDir = strBackupPath

                'すでにバックアップディレクトリが存在する場合(例:前回のバックアップディレクトリを削除せずに面倒なので再度Installerを流す場合)、削除しておく
                If io.Exists(strBackupPath, 1) Then
                    io.DeleteDirectory(strBackupPath)
                Else
                    'Drs_Backupディレクトリを作成している
                    If ToNumber(xml.ReadInstallerXml("EXEC_BACKUP")) = 1 Then
                        ' In mode 1 the new folder receives the DRS folder's attributes; for
                        ' example, a hidden DRS folder gives a hidden backup folder. gstrBackupDir
                        ' holds this path for every mode of 1 or more, which enables the
                        ' settings-file copies in MainCheck.
                        Directory.CreateDirectory(strBackupPath)
                        File.SetAttributes(strBackupPath, File.GetAttributes(gstrDrsDir))
                    End If
                End If

                If ToNumber(xml.ReadInstallerXml("EXEC_BACKUP")) = 2 Then '用途#2: = 2
                    ShowMsg("" & gstrDrsDir & "を" & strBackupPath & "へバックアップ中...")
                    ' CopyDirectory with overwrite True copies the whole DRS tree, creating the
                    ' dated folder as needed and replacing any files with the same names.
                    My.Computer.FileSystem.CopyDirectory(gstrDrsDir, strBackupPath, True)
                    Log.Write("EXEC_BACKUP = " & strBackupPath & " " & NowDateTime())
                    blnExistDirectory = True
                Else
                    blnExistDirectory = True
                    Log.Write("EXEC_BACKUP = " & strBackupPath & " " & NowDateTime())
                End If
            Else
                ' When the step is skipped, gstrBackupDir is left untouched, so MainCheck copies
                ' the settings files only if it was already set.
                Log.Write("EXEC_BACKUP = SKIP " & NowDateTime())
                blnExistDirectory = True
            End If

            If blnExistDirectory = False Then
                Call comfn.MessageBoxShow("バックアップが完了していません。更新を中止します。", gstrAppTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                            "CHECK_LAST_INSTALLER = NG ", 0, True)
                io.OpenLogFile(1)
            End If
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, _
                                      "Main.ExecBackup()", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Exclamation, _
                                      "", 0, True)
        End Try
    End Sub
End Module
