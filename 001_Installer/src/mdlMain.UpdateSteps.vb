Option Strict Off
Option Explicit On

'------------------------------------------------------------------------------------------
' MainCheck の更新処理（チェックの後）. Each step, like the checks before it, reads the
' Installer.xml key that is also its log key (1 = do it), does its work and logs "KEY = …",
' "KEY = NG …" or "KEY = SKIP". What the steps take from the CD (gstrAppPath):
'   DRS\                      ExecCopy: the files of the DRS folder, in the same tree
'   INI\File.tbl              ExecFiletbl: #define lines that the DRS's win3\File.tbl lacks
'   INI\*.ini                 ExecIni (OnlineSK.ini: ExecOnlineSKIni): keys that the DRS's ini lacks
'   INI\RecednChecker.xml     ExexUpdateRecednCheckerxml: master folders for the empty tags
'   algopxy\  DOC\            ExecAlgopxy, copyServerDrs: into the server's DRS folder
'   COMMON\<医療機関番号>\     ExecCopyCommon: this hospital's files for the common folder
'   EKEIYO\<医療機関番号>\     ExexCopyeKeiyoLicense: the eｹｲﾖｰ receipt-only license, into win3
'   Drs_mbr\                  setDrs_mbr: the mbr_ maintenance tools, into win3
'   BAT\*.bat  M16UTI\*.txt   ExecBat, ExecM16uti (m16uti32.exe /e script, M16 only)
'   MENU\*.lnk                ExexUpdateMenu: into the Start menu's BRAINS20* folder
'   MASTER\<TABLE>.csv        ExecRunmaspatch: the rows of the Oracle master tables (/dbupdate: DBUPDATE\)
'------------------------------------------------------------------------------------------
Partial Module mdlMain
    '一時ファイル削除（コピーの前と後）
    Private Sub deleteTempFiles()
        DeleteListedFiles("DELETE_TEMP_FILES", "Main.deleteTempFiles()")
    End Sub

    'CDが指定するDRSのファイルを削除（コピーの前）
    Private Sub ExexDeleteDrsFiles()
        DeleteListedFiles("EXEC_DELETE_DRS_FILES", "Main.ExexDeleteDrsFiles()")
    End Sub

    '不要になったファイルを削除（更新の後）
    Private Sub deleteNoneedFiles()
        DeleteListedFiles("DELETE_NONEED_FILES", "Main.deleteNoneedFiles()")
    End Sub

    '------------------------------------------------------------------------------------------
    ' 古いバックアップフォルダ削除. DELETE_OLD_BACKUP_DIR = the number of backups kept, this
    ' run's included: the other folders beside it named as ExecBackup names them (the DRS
    ' folder's name, yyyyMMdd, optional _NN) go, oldest first.
    '------------------------------------------------------------------------------------------
    Private Sub deleteOldBackupDir()
        Try
            Dim intKeep As Integer = CInt(ToNumber(xml.ReadInstallerXml("DELETE_OLD_BACKUP_DIR")))
            If intKeep >= 1 AndAlso gstrBackupDir <> "" AndAlso io.Exists(gstrBackupDir, 1) Then
                ShowMsg("古いバックアップを削除中...")
                Dim strName As String = Path.GetFileName(io.GetBackupDriveDrsDir() & Mid(gstrDrsDir, 4))
                Dim backups As New List(Of String)
                For Each strDir As String In Directory.GetDirectories(Path.GetDirectoryName(gstrBackupDir))
                    If System.Text.RegularExpressions.Regex.IsMatch(Path.GetFileName(strDir), "^" & System.Text.RegularExpressions.Regex.Escape(strName) & "\d{8}(_\d{2})?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                        backups.Add(strDir)
                    End If
                Next
                backups.Sort(StringComparer.OrdinalIgnoreCase)
                For i As Integer = 0 To backups.Count - intKeep - 1
                    io.DeleteDirectory(backups(i))
                    Log.Write("DELETE_OLD_BACKUP_DIR = " & backups(i) & " " & NowDateTime())
                Next
            Else
                Log.Write("DELETE_OLD_BACKUP_DIR = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.deleteOldBackupDir()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Office インストール位置変更レジストリ: the DRS folder becomes a trusted location of the Excel
    ' that CheckOffice found (gstrExcelVer), so the DRS's Excel files open with their macros.
    '------------------------------------------------------------------------------------------
    Private Sub officeRegeditLocation()
        Try
            If ToNumber(xml.ReadInstallerXml("OFFICE_REGEDIT_LOCATION")) = 1 Then
                If gstrExcelVer = "" Then
                    Log.Write("OFFICE_REGEDIT_LOCATION = NG Excelのバージョンなし " & NowDateTime())
                Else
                    Dim strKey As String = "Software\Microsoft\Office\" & gstrExcelVer & "\Excel\Security\Trusted Locations\DRS"
                    Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strKey)
                        key.SetValue("Path", gstrDrsDir & "\")
                        key.SetValue("AllowSubfolders", 1, Microsoft.Win32.RegistryValueKind.DWord)
                        Log.Write("OFFICE_REGEDIT_LOCATION = " & key.Name & " " & gstrDrsDir & "\ " & NowDateTime())
                    End Using
                End If
            Else
                Log.Write("OFFICE_REGEDIT_LOCATION = SKIP " & NowDateTime())
            End If
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.officeRegeditLocation()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    'UACの設定を変更：UAC = 1 で無効にする（EnableLUA = 0、再起動後に有効）
    Private Sub UAC()
        Try
            If ToNumber(xml.ReadInstallerXml("UAC")) = 1 Then
                Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System")
                    Dim objOld As Object = key.GetValue("EnableLUA", "")
                    key.SetValue("EnableLUA", 0, Microsoft.Win32.RegistryValueKind.DWord)
                    Log.Write("UAC = EnableLUA " & objOld.ToString() & " → 0 " & NowDateTime())
                End Using
            Else
                Log.Write("UAC = SKIP " & NowDateTime())
            End If
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.UAC()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' フォルダコピー: the CD's DRS folder over the DRS folder. Files that were there go to
    ' gCopyFiles, new ones to gNewCopyFiles, new folders to gCreateDirectory, failures to
    ' gFailCopyFiles (the result report and the install record).
    '------------------------------------------------------------------------------------------
    Private Sub ExecCopy()
        Try
            If ToNumber(xml.ReadInstallerXml("EXEC_COPY")) = 1 Then
                ShowMsg("ファイルをコピー中...")
                If io.Exists(gstrAppPath & "\DRS", 1) Then
                    Dim intCount As Integer = CopyTree("EXEC_COPY", gstrAppPath & "\DRS", gstrDrsDir, gCopyFiles, gNewCopyFiles)
                    Log.Write("EXEC_COPY = " & intCount & "件 " & NowDateTime())
                Else
                    Log.Write("EXEC_COPY = " & gstrAppPath & "\DRS なし " & NowDateTime())
                End If
            Else
                Log.Write("EXEC_COPY = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExecCopy()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' file.tbl追記: each "#define path\name" line of the CD's INI\File.tbl whose name (e.g.
    ' "*.dat") the DRS's File.tbl does not define yet is added. A name the site defines keeps the
    ' site's path.
    '------------------------------------------------------------------------------------------
    Private Sub ExecFiletbl()
        Try
            Dim strFrom As String = gstrAppPath & "\INI\File.tbl"
            If ToNumber(xml.ReadInstallerXml("EXEC_FILETBL")) = 1 AndAlso io.Exists(strFrom, 0) Then
                ShowMsg("file.tblを更新中...")
                Dim enc As Encoding = Encoding.GetEncoding("shift_jis")
                Dim strTo As String = io.FindPath(gstrDrsDir & "\win3\File.tbl")
                Dim lines As New List(Of String)
                If io.Exists(strTo, 0) Then lines.AddRange(File.ReadAllLines(strTo, enc))
                Dim intAdded As Integer = 0
                For Each strLine As String In File.ReadAllLines(strFrom, enc)
                    Dim strName As String = FiletblName(strLine)
                    If strName <> "" AndAlso Not lines.Exists(Function(s) String.Equals(FiletblName(s), strName, StringComparison.OrdinalIgnoreCase)) Then
                        lines.Add(strLine)
                        intAdded += 1
                        Log.Write("EXEC_FILETBL = " & strLine & " " & NowDateTime())
                    End If
                Next
                If intAdded > 0 Then File.WriteAllText(strTo, String.Join(vbCrLf, lines) & vbCrLf, enc)
                Log.Write("EXEC_FILETBL = " & intAdded & "件追記 " & NowDateTime())
            Else
                Log.Write("EXEC_FILETBL = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExecFiletbl()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '"#define C:\drs\win3\*.dat" → "*.dat"（#define 行でない場合は ""）
    Private Function FiletblName(ByVal strLine As String) As String
        strLine = Trim(strLine)
        If Not strLine.StartsWith("#define", StringComparison.OrdinalIgnoreCase) Then Return ""
        strLine = Trim(strLine.Substring(Len("#define")))
        Return strLine.Substring(strLine.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function

    '------------------------------------------------------------------------------------------
    ' サーバ自動DRSフォルダチェック: gServerDrsDir is /serverdrsdir= or else the DRS folder above
    ' the common folder of file.tbl (the server's data); "" on a PC without a server, whose
    ' common folder is in its own DRS folder.
    '------------------------------------------------------------------------------------------
    Private Sub CheckServer()
        Try
            If ToNumber(xml.ReadInstallerXml("CHECK_SERVER")) = 1 Then
                ShowMsg("サーバのDRSフォルダをチェック中...")
                If gServerDrsDir <> "" Then
                    If io.Exists(gServerDrsDir, 1) Then
                        Log.Write("CHECK_SERVER = " & gServerDrsDir & " " & NowDateTime())
                    Else
                        StepError("CHECK_SERVER", gServerDrsDir & "が存在しません。")
                        gServerDrsDir = ""
                    End If
                Else
                    Dim strDir As String = Trim(GetFiletblCommonName())
                    Do While strDir <> "" AndAlso Not String.Equals(Path.GetFileName(strDir), "DRS", StringComparison.OrdinalIgnoreCase)
                        strDir = Path.GetDirectoryName(strDir)
                    Loop
                    If strDir <> "" AndAlso io.Exists(strDir, 1) AndAlso _
                        Not String.Equals(strDir.TrimEnd("\"c, "/"c), gstrDrsDir.TrimEnd("\"c, "/"c), StringComparison.OrdinalIgnoreCase) Then
                        gServerDrsDir = strDir
                        Log.Write("CHECK_SERVER = " & gServerDrsDir & "（file.tbl） " & NowDateTime())
                    Else
                        Log.Write("CHECK_SERVER = サーバなし " & NowDateTime())
                    End If
                End If
            Else
                Log.Write("CHECK_SERVER = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.CheckServer()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    'algopxy：CDの algopxy フォルダをサーバのDRSフォルダへ
    Private Sub ExecAlgopxy()
        CopyStep("EXEC_ALGOPXY", gstrAppPath & "\algopxy", If(gServerDrsDir = "", "", gServerDrsDir & "\algopxy"), "Main.ExecAlgopxy()")
    End Sub

    '------------------------------------------------------------------------------------------
    ' 共通フォルダコピー: gstrHospCode is the 医療機関番号 of the update code file, home.dat
    ' (home_str5, its digits, as 003 takes it); the CD's COMMON\<医療機関番号> folder then goes
    ' into the common folder of file.tbl. Without the number nothing is copied and MainCheck
    ' reports it.
    '------------------------------------------------------------------------------------------
    Private Sub ExecCopyCommon()
        Try
            If ToNumber(xml.ReadInstallerXml("EXEC_COPY_COMMON")) >= 1 Then
                ShowMsg("共通フォルダをコピー中...")
                gstrHospCode = HospCodeOfHomedat()
                Dim strCommon As String = Trim(GetFiletblCommonName())
                If gstrHospCode = "" Then
                    Log.Write("EXEC_COPY_COMMON = NG 医療機関番号なし " & NowDateTime())
                ElseIf strCommon = "" OrElse Not io.Exists(strCommon, 1) Then
                    StepError("EXEC_COPY_COMMON", "共通フォルダ" & strCommon & "が存在しません。")
                ElseIf Not io.Exists(gstrAppPath & "\COMMON\" & gstrHospCode, 1) Then
                    Log.Write("EXEC_COPY_COMMON = " & gstrHospCode & " 対象ファイルなし " & NowDateTime())
                Else
                    Dim intCount As Integer = CopyTree("EXEC_COPY_COMMON", gstrAppPath & "\COMMON\" & gstrHospCode, strCommon, gCopyFiles, gNewCopyFiles)
                    Log.Write("EXEC_COPY_COMMON = " & gstrHospCode & " " & intCount & "件 " & NowDateTime())
                End If
            Else
                Log.Write("EXEC_COPY_COMMON = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExecCopyCommon()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' バッチ処理: the CD's BAT\*.bat, in name order, each in the DRS's win3 and waited for. Started
    ' by the update agent (/updagent), nobody watches the run: the DRS snapshot is taken first.
    '------------------------------------------------------------------------------------------
    Private Sub ExecBat()
        Try
            If gblnAutoExecuteUpdAgent = True Then execDrsSnap()
            If ToNumber(xml.ReadInstallerXml("EXEC_BAT")) = 1 AndAlso io.Exists(gstrAppPath & "\BAT", 1) Then
                ShowMsg("バッチを実行中...")
                Dim bats As String() = Directory.GetFiles(gstrAppPath & "\BAT", "*.bat")
                Array.Sort(bats, StringComparer.OrdinalIgnoreCase)
                For Each strBat As String In bats
                    Try
                        Using p As Process = Process.Start(New ProcessStartInfo(strBat) With {.WorkingDirectory = gstrDrsDir & "\win3"})
                            p.WaitForExit()
                            Log.Write("EXEC_BAT = " & strBat & " " & p.ExitCode & " " & NowDateTime())
                        End Using
                    Catch ex As Exception
                        StepError("EXEC_BAT", strBat & " " & ex.Message)
                    End Try
                Next
            Else
                Log.Write("EXEC_BAT = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExecBat()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' M16uti処理: on an M16 DRS (drs.ini UseODBC=0, its tables are dBASE files) the DRS's
    ' m16uti32.exe runs each script of the CD's M16UTI folder ("m16uti32.exe /e script", as
    ' GetuGamen runs it), in win3; an Oracle DRS has no use for it.
    '------------------------------------------------------------------------------------------
    Private Sub ExecM16uti()
        Try
            If ToNumber(xml.ReadInstallerXml("EXEC_M16UTI")) = 1 AndAlso io.Exists(gstrAppPath & "\M16UTI", 1) Then
                Dim strExe As String = io.FindPath(gstrDrsDir & "\win3\m16uti32.exe")
                If CInt(ToNumber(ReadIni("dbman", "UseODBC", gstrDrsDir & "\win3\drs.ini"))) <> 0 Then
                    Log.Write("EXEC_M16UTI = SKIP ODBC " & NowDateTime())
                ElseIf Not io.Exists(strExe, 0) Then
                    StepError("EXEC_M16UTI", strExe & "が存在しません。")
                Else
                    ShowMsg("M16utiを実行中...")
                    Dim scripts As String() = Directory.GetFiles(gstrAppPath & "\M16UTI", "*.txt")
                    Array.Sort(scripts, StringComparer.OrdinalIgnoreCase)
                    For Each strScript As String In scripts
                        Dim start As New ProcessStartInfo(strExe, "/e """ & strScript & """") With {.WorkingDirectory = gstrDrsDir & "\win3", .UseShellExecute = False}
                        Using p As Process = Process.Start(start)
                            p.WaitForExit()
                            Log.Write("EXEC_M16UTI = " & strScript & " " & p.ExitCode & " " & NowDateTime())
                        End Using
                    Next
                End If
            Else
                Log.Write("EXEC_M16UTI = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExecM16uti()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    'iniファイル作成：CDの INI\*.ini（OnlineSK.ini 以外）のキーのうち、DRSの win3 の同名の ini にないもの
    Private Sub ExecIni()
        Try
            If ToNumber(xml.ReadInstallerXml("EXEC_INI")) = 1 AndAlso io.Exists(gstrAppPath & "\INI", 1) Then
                ShowMsg("iniファイルを更新中...")
                For Each strIni As String In Directory.GetFiles(gstrAppPath & "\INI", "*.ini")
                    If Not String.Equals(Path.GetFileName(strIni), "OnlineSK.ini", StringComparison.OrdinalIgnoreCase) Then
                        MergeIni("EXEC_INI", strIni, gstrDrsDir & "\win3\" & Path.GetFileName(strIni))
                    End If
                Next
            Else
                Log.Write("EXEC_INI = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExecIni()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    'OnlineSK.ini：CDの INI\OnlineSK.ini のキーのうち、DRSの win3\OnlineSK.ini にないもの
    Private Sub ExecOnlineSKIni()
        Try
            If ToNumber(xml.ReadInstallerXml("EXEC_ONLINESK_INI")) = 1 AndAlso io.Exists(gstrAppPath & "\INI\OnlineSK.ini", 0) Then
                ShowMsg("OnlineSK.iniを更新中...")
                MergeIni("EXEC_ONLINESK_INI", gstrAppPath & "\INI\OnlineSK.ini", gstrDrsDir & "\win3\OnlineSK.ini")
            Else
                Log.Write("EXEC_ONLINESK_INI = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExecOnlineSKIni()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each key of the ini strFrom that strTo has no value for: the site's own values stay.
    ''' </summary>
    Private Sub MergeIni(ByVal strKey As String, ByVal strFrom As String, ByVal strTo As String)
        Dim strSection As String = ""
        For Each strLine As String In File.ReadAllLines(strFrom, Encoding.GetEncoding("shift_jis"))
            strLine = Trim(strLine)
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                strSection = Trim(strLine.Substring(1, strLine.Length - 2))
            ElseIf strSection <> "" AndAlso strLine.IndexOf("="c) > 0 AndAlso Not strLine.StartsWith(";") Then
                Dim strName As String = Trim(strLine.Substring(0, strLine.IndexOf("="c)))
                Dim strValue As String = Trim(strLine.Substring(strLine.IndexOf("="c) + 1))
                If ReadIni(strSection, strName, strTo) = "" Then
                    WriteIni(strSection, strName, strValue, strTo)
                    Log.Write(strKey & " = " & Path.GetFileName(strTo) & " [" & strSection & "] " & strName & "=" & strValue & " " & NowDateTime())
                End If
            End If
        Next
    End Sub

    '------------------------------------------------------------------------------------------
    ' メニュー作成: the CD's MENU\*.lnk into the all-users Start menu's BRAINS20* folder (the one
    ' that prepareBrainsUpdateDownloader adds its shortcut to). Without that folder: nothing.
    '------------------------------------------------------------------------------------------
    Private Sub ExexUpdateMenu()
        Try
            If ToNumber(xml.ReadInstallerXml("EXEC_UPDATE_MENU")) = 1 AndAlso io.Exists(gstrAppPath & "\MENU", 1) Then
                ShowMsg("メニューを作成中...")
                Dim strPrograms As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonPrograms)
                Dim menus As String() = If(strPrograms <> "" AndAlso io.Exists(strPrograms, 1), Directory.GetDirectories(strPrograms, "BRAINS20*"), New String() {})
                If menus.Length = 0 Then
                    Log.Write("EXEC_UPDATE_MENU = NG スタートメニューにBRAINS20*なし " & NowDateTime())
                Else
                    For Each strLnk As String In Directory.GetFiles(gstrAppPath & "\MENU", "*.lnk")
                        io.FileCopy(strLnk, Path.Combine(menus(0), Path.GetFileName(strLnk)), "EXEC_UPDATE_MENU", True)
                    Next
                End If
            Else
                Log.Write("EXEC_UPDATE_MENU = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExexUpdateMenu()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' 逆検チェッカー対応: win3\RecednChecker.xml (the nine master folders of the claim-file
    ' checker, one tag a line, code page 932) gets, for each empty tag, the CD's value from
    ' INI\RecednChecker.xml ({drsdir} = the DRS folder); a file that is absent is made from it.
    '------------------------------------------------------------------------------------------
    Private Sub ExexUpdateRecednCheckerxml()
        Try
            Dim strFrom As String = gstrAppPath & "\INI\RecednChecker.xml"
            If ToNumber(xml.ReadInstallerXml("EXEC_UPDATE_RECEDNCHECKERXML")) = 1 AndAlso io.Exists(strFrom, 0) Then
                ShowMsg("RecednChecker.xmlを更新中...")
                Dim enc As Encoding = Encoding.GetEncoding("shift_jis")
                Dim strTo As String = io.FindPath(gstrDrsDir & "\win3\RecednChecker.xml")
                Dim cdLines As String() = File.ReadAllLines(strFrom, enc)
                For i As Integer = 0 To cdLines.Length - 1
                    cdLines(i) = cdLines(i).Replace("{drsdir}", gstrDrsDir)
                Next
                Dim lines As String() = If(io.Exists(strTo, 0), File.ReadAllLines(strTo, enc), cdLines)
                For i As Integer = 0 To lines.Length - 1
                    Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(lines(i), "^\s*<(\w+)>\s*</\1>\s*$")
                    If m.Success Then
                        Dim strTag As String = m.Groups(1).Value
                        Dim strCd As String = Array.Find(cdLines, Function(s) s.Trim().StartsWith("<" & strTag & ">"))
                        If strCd IsNot Nothing AndAlso strCd.Trim() <> "<" & strTag & "></" & strTag & ">" Then
                            lines(i) = strCd
                            Log.Write("EXEC_UPDATE_RECEDNCHECKERXML = " & strCd.Trim() & " " & NowDateTime())
                        End If
                    End If
                Next
                File.WriteAllText(strTo, String.Join(vbCrLf, lines) & vbCrLf, enc)
            Else
                Log.Write("EXEC_UPDATE_RECEDNCHECKERXML = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExexUpdateRecednCheckerxml()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    'eｹｲﾖｰレセプト専用ライセンス：CDの EKEIYO\<医療機関番号> にこの医療機関のものがあれば win3 へ
    Private Sub ExexCopyeKeiyoLicense()
        If ToNumber(xml.ReadInstallerXml("EXEC_COPY_EKEIYO_LICENSE")) = 1 Then
            If gstrHospCode = "" Then gstrHospCode = HospCodeOfHomedat()
            If gstrHospCode = "" Then
                Log.Write("EXEC_COPY_EKEIYO_LICENSE = NG 医療機関番号なし " & NowDateTime())
                Exit Sub
            End If
        End If
        CopyStep("EXEC_COPY_EKEIYO_LICENSE", gstrAppPath & "\EKEIYO\" & gstrHospCode, gstrDrsDir & "\win3", "Main.ExexCopyeKeiyoLicense()")
    End Sub

    '------------------------------------------------------------------------------------------
    ' マスタ更新（マスタパッチ）, between the SQL before and after it, on the Oracle DRS only.
    ' /dbupdateOption drops the past backup tables first. KUSURI_DBF's column types are repaired
    ' before its rows are replaced (and with /recovery, even when this CD has no master patch);
    ' a failed repair stops the master update. Then each MASTER\<TABLE>.csv (Shift_JIS, a header
    ' line of column names) replaces the rows of TABLE, the old rows kept in TABLE_BAK
    ' (gCopyTables); with /dbupdate the CD's DBUPDATE folder is loaded the same way
    ' (gCopyDBUpdateFiles, gCopyDBUpdateTables).
    '------------------------------------------------------------------------------------------
    Private Sub ExecRunmaspatch()
        Try
            Dim blnPatch As Boolean = ToNumber(xml.ReadInstallerXml("EXEC_RUNMASPATCH")) = 1
            If Not (blnPatch Or gblnRecovery Or gblnAutoExecuteDBUpdate Or gblnAutoExecuteDBUpdateOption) Then
                Log.Write("EXEC_RUNMASPATCH = SKIP " & NowDateTime())
                Exit Sub
            End If
            If CInt(ToNumber(ReadIni("dbman", "UseODBC", gstrDrsDir & "\win3\drs.ini"))) = 0 Then
                Log.Write("EXEC_RUNMASPATCH = SKIP M16 " & NowDateTime())
                Exit Sub
            End If
            ShowMsg("マスタを更新中...")
            If gblnAutoExecuteDBUpdateOption = True AndAlso DropBackupTables() = False Then
                StepError("EXEC_RUNMASPATCH", "過去の退避テーブルを削除できませんでした。")
            End If
            If blnPatch Or gblnRecovery Then
                If RecoveryKusuridbf() = False Then
                    StepError("EXEC_RUNMASPATCH", "KUSURI_DBFのカラム型調整に失敗したため、マスタ更新を中止しました。")
                    Exit Sub
                End If
            End If
            If blnPatch Then LoadTables(gstrAppPath & "\MASTER", False)
            If gblnAutoExecuteDBUpdate = True Then LoadTables(gstrAppPath & "\DBUPDATE", True)
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, "Main.ExecRunmaspatch()", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '<TABLE>.csv の行で TABLE の行を置き換える（元の行は TABLE_BAK）
    Private Sub LoadTables(ByVal strDir As String, ByVal blnDBUpdate As Boolean)
        If Not io.Exists(strDir, 1) Then
            Log.Write("EXEC_RUNMASPATCH = " & strDir & " なし " & NowDateTime())
            Exit Sub
        End If
        Dim csvs As String() = Directory.GetFiles(strDir, "*.csv")
        Array.Sort(csvs, StringComparer.OrdinalIgnoreCase)
        Using cn As OleDb.OleDbConnection = clsUpdateServer.CreateOraOleDbConnection()
            For Each strCsv As String In csvs
                Dim strTable As String = UCase(Path.GetFileNameWithoutExtension(strCsv))
                Try
                    Using parser As New FileIO.TextFieldParser(strCsv, Encoding.GetEncoding("shift_jis"))
                        parser.SetDelimiters(",")
                        Dim cols As String() = parser.ReadFields()
                        If isExistsTable(cn, strTable & "_BAK") Then RunSql(cn, "drop table " & strTable & "_BAK")
                        RunSql(cn, "create table " & strTable & "_BAK as select * from " & strTable)
                        RunSql(cn, "delete from " & strTable)
                        Dim strInsert As String = "insert into " & strTable & " (" & String.Join(", ", cols) & ") values (" & _
                                                  String.Join(", ", Array.ConvertAll(cols, Function(c) "?")) & ")"
                        Log.Write("[SQL] " & strInsert)
                        Dim intRows As Integer = 0
                        Do While Not parser.EndOfData
                            Using cmd As New OleDb.OleDbCommand(strInsert, cn)
                                For Each strValue As String In parser.ReadFields()
                                    cmd.Parameters.AddWithValue("?", If(strValue = "", DBNull.Value, CObj(strValue)))
                                Next
                                cmd.ExecuteNonQuery()
                            End Using
                            intRows += 1
                        Loop
                        Log.Write("EXEC_RUNMASPATCH = " & strTable & " " & intRows & "件 " & NowDateTime())
                    End Using
                    If blnDBUpdate Then
                        AddTo(gCopyDBUpdateFiles, strCsv)
                        AddTo(gCopyDBUpdateTables, strTable)
                    Else
                        AddTo(gCopyTables, strTable)
                    End If
                Catch ex As Exception
                    StepError("EXEC_RUNMASPATCH", strTable & " " & ex.Message)
                End Try
            Next
        End Using
    End Sub

    Private Sub RunSql(ByVal cn As OleDb.OleDbConnection, ByVal strSql As String)
        Using cmd As New OleDb.OleDbCommand(strSql, cn)
            Log.Write("[SQL] " + cmd.CommandText)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    'Drs_mbr追加：CDの Drs_mbr（mbr_ で始まる保守用ツール）を win3 へ
    Private Sub setDrs_mbr()
        CopyStep("SET_DRS_MBR", gstrAppPath & "\Drs_mbr", gstrDrsDir & "\win3", "Main.setDrs_mbr()")
    End Sub

    'サーバーへドキュメントコピー：CDの DOC をサーバのDRSフォルダの DOC へ
    Private Sub copyServerDrs()
        CopyStep("COPY_SERVER_DRS", gstrAppPath & "\DOC", If(gServerDrsDir = "", "", gServerDrsDir & "\DOC"), "Main.copyServerDrs()")
    End Sub

    '------------------------------------------------------------------------------------------
    ' 共通の処理
    '------------------------------------------------------------------------------------------
    ''' <summary>
    ''' strKey = 1: copies the CD folder strFrom into strTo ("" = no target, e.g. no server) like
    ''' ExecCopy. Nothing when the CD has no such folder.
    ''' </summary>
    Private Sub CopyStep(ByVal strKey As String, ByVal strFrom As String, ByVal strTo As String, ByVal strCaller As String)
        Try
            If ToNumber(xml.ReadInstallerXml(strKey)) = 1 AndAlso io.Exists(strFrom, 1) Then
                If strTo = "" Then
                    Log.Write(strKey & " = SKIP サーバなし " & NowDateTime())
                Else
                    ShowMsg(strFrom & "をコピー中...")
                    Log.Write(strKey & " = " & CopyTree(strKey, strFrom, strTo, gCopyFiles, gNewCopyFiles) & "件 " & NowDateTime())
                End If
            Else
                Log.Write(strKey & " = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, strCaller, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every file under strFrom to the same place under strTo; returns how many. Files that
    ''' were there go to copied, new ones to newCopied, new folders to gCreateDirectory, and a
    ''' file that fails to gFailCopyFiles (the copy goes on).
    ''' </summary>
    Private Function CopyTree(ByVal strKey As String, ByVal strFrom As String, ByVal strTo As String, _
                              ByRef copied As List(Of String), ByRef newCopied As List(Of String)) As Integer
        Dim intCount As Integer = 0
        For Each strFile As String In Directory.GetFiles(strFrom, "*", SearchOption.AllDirectories)
            Dim strDst As String = Path.Combine(strTo, strFile.Substring(strFrom.Length + 1))
            Try
                If Not Directory.Exists(Path.GetDirectoryName(strDst)) Then AddTo(gCreateDirectory, Path.GetDirectoryName(strDst))
                Dim blnNew As Boolean = Not io.Exists(strDst, 0)
                io.FileCopy(strFile, strDst, strKey, True)
                If blnNew Then AddTo(newCopied, strDst) Else AddTo(copied, strDst)
                intCount += 1
            Catch ex As Exception
                AddTo(gFailCopyFiles, strDst & " " & ex.Message)
                Log.Write(strKey & " = NG " & strDst & " " & ex.Message)
            End Try
        Next
        Return intCount
    End Function

    ''' <summary>
    ''' strKey = 1: deletes the files that Installer.xml's strKey_LIST names ("|" between them),
    ''' each relative to the DRS folder, with * and ? in the file name (e.g. "win3\*.tmp").
    ''' </summary>
    Private Sub DeleteListedFiles(ByVal strKey As String, ByVal strCaller As String)
        Try
            If ToNumber(xml.ReadInstallerXml(strKey)) = 1 Then
                ShowMsg("ファイルを削除中...")
                For Each strPattern As String In xml.ReadInstallerXml(strKey & "_LIST").Split("|"c)
                    strPattern = Trim(strPattern)
                    If strPattern = "" Then Continue For
                    Dim intPos As Integer = strPattern.LastIndexOfAny(New Char() {"\"c, "/"c})
                    Dim strDir As String = gstrDrsDir & If(intPos < 0, "", "\" & strPattern.Substring(0, intPos))
                    If Not Directory.Exists(strDir) Then Continue For
                    For Each strFile As String In Directory.GetFiles(strDir, strPattern.Substring(intPos + 1))
                        Try
                            File.Delete(strFile)
                            Log.Write(strKey & " = " & strFile & " " & NowDateTime())
                        Catch ex As Exception
                            Log.Write(strKey & " = NG " & strFile & " " & ex.Message)
                        End Try
                    Next
                Next
            Else
                Log.Write(strKey & " = SKIP " & NowDateTime())
            End If
            ShowMsg("")
        Catch ex As Exception
            Call comfn.MessageBoxShow(ex.Message, strCaller, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "", 0, True)
        End Try
    End Sub

    '医療機関番号：更新用コードファイル home.dat の home_str5 の数字（003 が取るように）
    Private Function HospCodeOfHomedat() As String
        Return System.Text.RegularExpressions.Regex.Replace(getHomedat(5), "[^0-9]", "")
    End Function

    '結果の一覧（最初の1件で作る。Nothing = なし）に追加
    Private Sub AddTo(ByRef list As List(Of String), ByVal strItem As String)
        If list Is Nothing Then list = New List(Of String)
        list.Add(strItem)
    End Sub

    '失敗した処理：ログと、MainCheck が最後に知らせる gstrErr に
    Private Sub StepError(ByVal strKey As String, ByVal strText As String)
        Log.Write(strKey & " = NG " & strText & " " & NowDateTime())
        If gstrErr <> "" Then gstrErr &= vbCrLf
        gstrErr &= strKey & " : " & strText
    End Sub
End Module
