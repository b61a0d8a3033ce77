' Maintenance steps for the installer's master update, run against the Oracle schema and the local
' folders. RecoveryKusuridbf rebuilds KUSURI_DBF: it copies the table to KUSURI_DBF_TAIHI,
' recreates it with NUMBER columns, copies the rows back, rebuilds the key and indexes, and then
' requires a validity record. DropBackupTables later removes tables whose names match backup
' patterns, and the '%_TAIHI' pattern includes that copy. executeSQL runs a before or after folder
' of .sql files once per installer version, guarded by a marker file in the server folder. The
' downloader routine copies a folder, fills placeholders in its XML file and places a start-menu
' shortcut. Every method except isExistsTable catches exceptions and logs them through Log.Write,
' and each database step opens its own connection from clsUpdateServer.CreateOraOleDbConnection.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Partial Module mdlMain

    ''' <summary>
    ''' Returns True when the column type is already adjusted, or when the rebuild finishes and the
    ''' validity record exists. Returns False when any SQL fails or the validity record is absent. A
    ''' failure part-way leaves KUSURI_DBF_TAIHI in place with the copied rows, because each DDL
    ''' statement commits on its own in Oracle.
    ''' </summary>
    Private Function RecoveryKusuridbf() As Boolean

        Dim blnRet As Boolean = False

        Log.Write("--- ↓KUSURI_DBFのカラム型調整 ---")
        Try

            ' This flag is set only when KU_TEN0F4 is still BINARY_FLOAT. It is used as the marker
            ' for the whole table, so a table whose KU_TEN0F4 is already NUMBER is skipped even if
            ' other columns differ.
            Dim blnExecAlterBinary_FloatToNumber As Boolean = False
            ' The same builder is reused for every statement in this method, and each reuse starts
            ' by setting Length to 0.
            Dim sb As New StringBuilder()
            '------------------------------------
            '調整済みかチェック
            '------------------------------------
            Using cn As OleDb.OleDbConnection = clsUpdateServer.CreateOraOleDbConnection
                sb.Length = 0
                sb.Append("select ")
                sb.Append("  DATA_TYPE ")
                sb.Append("from ")
                sb.Append("  USER_TAB_COLUMNS ")
                sb.Append("where ")
                sb.Append("      TABLE_NAME = 'KUSURI_DBF' ")
                sb.Append("  and COLUMN_NAME = 'KU_TEN0F4' ")
                Using cmd As New OleDb.OleDbCommand(sb.ToString(), cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        ' If no row comes back, for example because the table or column does not
                        ' exist, the flag stays False and the rebuild is skipped as already
                        ' adjusted.
                        If dr.Read Then
                            If dr("DATA_TYPE").ToString.ToUpper = "BINARY_FLOAT" Then
                                blnExecAlterBinary_FloatToNumber = True
                            End If
                        End If
                    End Using
                End Using
            End Using
            If blnExecAlterBinary_FloatToNumber = False Then
                Log.Write("調整済みのためスキップ")
                blnRet = True
                Exit Try
            End If

            '---------------------------------------------
            '退避テーブル作成からKUSURI_DBFの再作成まで
            '---------------------------------------------
            Using cn As OleDb.OleDbConnection = clsUpdateServer.CreateOraOleDbConnection

                ' A leftover copy from an earlier run is dropped first, because CREATE TABLE ...
                ' AS SELECT fails when the target table already exists.
                If isExistsTable(cn, "kusuri_dbf_taihi") Then
                    Using cmd As New OleDb.OleDbCommand("drop table kusuri_dbf_taihi", cn)
                        Log.Write("[SQL] " + cmd.CommandText)
                        cmd.ExecuteNonQuery()
                    End Using
                End If

                ' The copy must succeed before the drop below; otherwise the rows would be lost.
                ' An exception here jumps to Catch before KUSURI_DBF is touched.
                Using cmd As New OleDb.OleDbCommand("create table kusuri_dbf_taihi as select * from kusuri_dbf", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                Using cmd As New OleDb.OleDbCommand("drop table kusuri_dbf", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                '----------------------
                'KUSURI_DBFの再作成
                '----------------------
                sb.Length = 0
                ' The column order here must match the copy exactly, because the later INSERT ...
                ' SELECT * maps columns by position. The former float columns (KU_TEN0F4,
                ' KU_VOL0F4, KU_CC0F4, KU_GENKA0F4, KU_JNVOL0F4, KU_JTVOL0F4) are declared as
                ' plain NUMBER.
                sb.Append("CREATE TABLE KUSURI_DBF ( ")
                sb.Append("  RECNO                NUMBER(10, 0) NOT NULL, ")
                sb.Append("  DELFLG               CHAR(1), ")
                sb.Append("  KU_ID0B1             CHAR(2), ")
                sb.Append("  KU_NCODE0I2          NUMBER(5, 0), ")
                sb.Append("  KU_NAME0C50          CHAR(50), ")
                sb.Append("  KU_YOMI0Y3           CHAR(6), ")
                sb.Append("  KU_KCODE0C12         CHAR(12), ")
                sb.Append("  KU_TANNI0B2          CHAR(4), ")
                sb.Append("  KU_TEN0F4            NUMBER, ")
                sb.Append("  KU_DAYS0B1           CHAR(2), ")
                sb.Append("  KU_VOL0F4            NUMBER, ")
                sb.Append("  KU_CC0F4             NUMBER, ")
                sb.Append("  KU_TIMES0B2          CHAR(4), ")
                sb.Append("  KU_GENKA0F4          NUMBER, ")
                sb.Append("  KU_LOGIC0I4          NUMBER(11, 0), ")
                sb.Append("  KU_FLAG0B2           CHAR(4), ")
                sb.Append("  KU_FLAG20B4          CHAR(8), ")
                sb.Append("  KU_LOGIC20I4         NUMBER(11, 0), ")
                sb.Append("  KU_MAKER0I2          NUMBER(5, 0), ")
                sb.Append("  KU_DCODE0C6          CHAR(6), ")
                sb.Append("  KU_KIGEN0I4          NUMBER(11, 0), ")
                sb.Append("  KU_SEQ0B1            CHAR(2), ")
                sb.Append("  KU_CDAYS0I2          NUMBER(5, 0), ")
                sb.Append("  KU_JNVOL0F4          NUMBER, ")
                sb.Append("  KU_JTVOL0F4          NUMBER, ")
                sb.Append("  KU_KMAS0C9           CHAR(9), ")
                sb.Append("  KU_GCODE0C30         CHAR(30), ")
                sb.Append("  KU_MKUBUN0C15        CHAR(15), ")
                sb.Append("  KU_DENCD0C9          CHAR(9), ")
                sb.Append("  ADDTIME0B5           CHAR(10), ")
                sb.Append("  DBHNDL0I2            NUMBER(5, 0), ")
                sb.Append("  UPDTIME0B5           CHAR(10), ")
                sb.Append("  KU_ZORO0B1           CHAR(2))")
                Using cmd As New OleDb.OleDbCommand(sb.ToString(), cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                ' The newly created table has no rows yet, so this delete removes nothing; the
                ' insert that follows fills the table from the copy.
                Using cmd As New OleDb.OleDbCommand("delete from kusuri_dbf", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                ' Oracle converts the BINARY_FLOAT values in the copy to NUMBER as the rows are
                ' inserted.
                Using cmd As New OleDb.OleDbCommand("insert into kusuri_dbf Select * from kusuri_dbf_taihi", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                ' The key and indexes are created after the copy, not before it. A duplicate
                ' RECNO, or a duplicate in any indexed column set, makes that statement fail and
                ' the function return False with the data already restored.
                Using cmd As New OleDb.OleDbCommand("ALTER TABLE KUSURI_DBF ADD CONSTRAINT KUSURI_DBF_RECNO PRIMARY KEY (RECNO)", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                ' Every unique index ends in RECNO, and RECNO is already the primary key, so these
                ' indexes cannot reject rows that passed the key check.
                Using cmd As New OleDb.OleDbCommand("CREATE UNIQUE INDEX KUTABA_NDX On KUSURI_DBF(KU_LOGIC20I4, RECNO)", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                Using cmd As New OleDb.OleDbCommand("CREATE UNIQUE INDEX KU_DCODE_NDX On KUSURI_DBF(KU_DCODE0C6, KU_NCODE0I2, RECNO)", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                Using cmd As New OleDb.OleDbCommand("CREATE UNIQUE INDEX KU_IDCOD_NDX On KUSURI_DBF(KU_ID0B1, KU_NCODE0I2, KU_SEQ0B1, RECNO)", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                Using cmd As New OleDb.OleDbCommand("CREATE UNIQUE INDEX KU_IDYOM_NDX On KUSURI_DBF(KU_ID0B1, KU_YOMI0Y3, KU_NCODE0I2, RECNO)", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                Using cmd As New OleDb.OleDbCommand("CREATE UNIQUE INDEX KU_KCODE_NDX On KUSURI_DBF(KU_KCODE0C12, KU_NCODE0I2, RECNO)", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                Using cmd As New OleDb.OleDbCommand("CREATE UNIQUE INDEX KU_MKUBU_NDX On KUSURI_DBF(KU_MKUBUN0C15, KU_NCODE0I2, RECNO)", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

                Using cmd As New OleDb.OleDbCommand("CREATE UNIQUE INDEX KU_YOMI_NDX On KUSURI_DBF(KU_YOMI0Y3, KU_NCODE0I2, RECNO)", cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using

            End Using

            ' A fresh connection is used to check the rebuilt table for the validity-period
            ' record.
            Using cn As OleDb.OleDbConnection = clsUpdateServer.CreateOraOleDbConnection

                '----------------------
                '有効期間レコードの存在チェック
                '----------------------
                sb.Length = 0
                sb.Append("select * ")
                sb.Append("from ")
                sb.Append("  KUSURI_DBF ")
                sb.Append("where ")
                sb.Append("      KU_ID0B1 = '00' ")
                sb.Append("  and KU_NCODE0I2 = 0 ")
                Using cmd As New OleDb.OleDbCommand(sb.ToString(), cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        ' The record with KU_ID0B1 '00' and KU_NCODE0I2 0 must exist after the
                        ' rebuild. Without it the master update is stopped and False is returned.
                        ' The message box waits for the user (not in an automatic run).
                        If dr.HasRows = False Then
                            If gblnAutoExecute = False Then MessageBox.Show("KUSURI_DBFに有効期間レコードが存在しません。マスタ更新を中止します。")
                            ' blnRet is still False at this point. The Finally block still writes
                            ' the closing log line before the function returns.
                            Return blnRet
                        End If
                    End Using
                End Using
            End Using

            blnRet = True

        Catch ex As Exception
            ' Only the message is logged. The caller learns of the failure only through the False
            ' return value.
            Log.Write(ex.Message)

        Finally
            Log.Write("--- ↑KUSURI_DBFのカラム型調整 ---")
        End Try
        Return blnRet

    End Function

#Region "テーブルの存在チェック"
    ''' <summary>
    ''' Returns whether a table named strTableName appears in the provider's table schema. The
    ''' restriction array fills the catalog, schema, table-name and table-type slots, so only
    ''' objects of type TABLE are listed.
    ''' </summary>
    Private Function isExistsTable(cn As OleDb.OleDbConnection, strTableName As String) As Boolean

        ' The table list is fetched without a name restriction and then filtered locally with
        ' DataTable.Select. That comparison ignores case by default, so the lowercase name passed
        ' by RecoveryKusuridbf matches Oracle's uppercase name.
        Dim dt As DataTable = cn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        Dim drArray As DataRow() = dt.Select("TABLE_NAME='" + strTableName + "'")

        If drArray.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region


#Region "BRAINSファイル更新ダウンローダの事前準備(20181015)"
    ''' <summary>
    ''' Runs the preparation only when the source folder exists under gstrAppPath and the target
    ''' folder under gstrDrsDir does not. After the first successful copy the target exists, so
    ''' later calls leave at the early Exit Sub, and the XML file and the shortcut are not processed
    ''' again.
    ''' </summary>
    Private Sub prepareBrainsUpdateDownloader()
        ' With the noupdagent automatic-run flag set, the routine returns before anything is
        ' logged inside its Try block.
        If gblnAutoExecuteUpdAgentNo = True Then Log.Write("/noupdagent : BRAINSファイル更新ダウンローダの事前準備なし") : Exit Sub

        Try
            Dim brainsUpdDirAtAppDir = gstrAppPath & "\BRAINSファイル更新ダウンローダ"
            Dim brainsUpdDirAtDrs = gstrDrsDir & "\BRAINSファイル更新\BRAINSファイル更新ダウンローダ"

            If Directory.Exists(brainsUpdDirAtAppDir) Then
                ' Exit Sub here is inside the outer Try, so the Finally block still writes the
                ' closing log line even though no opening line was written.
                If Directory.Exists(brainsUpdDirAtDrs) Then Exit Sub
                Log.Write("")
                Log.Write("-----   ↓ BRAINSファイル更新ダウンローダ  事前準備    -----")
                Try
                    Log.Write("フォルダコピー : " & brainsUpdDirAtAppDir & " → " & brainsUpdDirAtDrs)
                    ' Copy errors are swallowed, and the registry, XML and shortcut steps still
                    ' run whether or not the folder copy worked.
                    My.Computer.FileSystem.CopyDirectory(brainsUpdDirAtAppDir, brainsUpdDirAtDrs, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                Catch ex As Exception
                End Try

                'アップデートサーバーパス取得
                Dim strProduct As String = "BRAINSファイル更新"
                ' The 64-bit registry path is tried first, then the Wow6432Node path that a 32-bit
                ' install writes under HKLM. When neither key exists, the server copy and the XML
                ' step are skipped, but the shortcut step still runs.
                Dim regkey = Registry.LocalMachine.OpenSubKey("Software\jaltebex\" + strProduct)
                If regkey Is Nothing Then
                    'WOW6432Node
                    regkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                            "Software\Wow6432Node\jaltebex\" & strProduct, False)
                End If

                If Not regkey Is Nothing Then
                    ' FileDir is read as the server's file folder, and the downloader folder is
                    ' expected directly beneath it.
                    Dim serverfiledir As String = regkey.GetValue("FileDir")
                    Dim serverDownloaderDir = serverfiledir & "\BRAINSファイル更新ダウンローダ"

                    'BRAINSファイル更新ダウンローダがある場合にはコピー
                    If Directory.Exists(serverDownloaderDir) Then
                        ' The source files are searched recursively, but each file is copied by
                        ' its file name alone into the server folder. Files from subfolders
                        ' therefore land flat there, and an existing file with the same name is
                        ' never overwritten.
                        For Each strAppDirBrainsUpdateFile In Directory.GetFiles(brainsUpdDirAtAppDir, "*", SearchOption.AllDirectories)
                            Dim strBrainsUpdateFile = serverDownloaderDir & "\" & Path.GetFileName(strAppDirBrainsUpdateFile)
                            If File.Exists(strBrainsUpdateFile) = False Then
                                Log.Write("コピー : " & strAppDirBrainsUpdateFile & " → " & strBrainsUpdateFile)
                                Try
                                    File.Copy(strAppDirBrainsUpdateFile, strBrainsUpdateFile, True)
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                    End If

                    '---------------------------------------------------------------------
                    'DRSの\BRAINSファイル更新\BRAINSファイル更新ダウンローダ\*.xmlに
                    '各項目をセット
                    '---------------------------------------------------------------------
                    Dim xmlFile = brainsUpdDirAtDrs & "\BRAINSファイル更新ダウンローダ.xml"
                    ' The XML file is the copy just placed under gstrDrsDir. Its placeholders are
                    ' replaced in memory and the file is written back as UTF-8.
                    If File.Exists(xmlFile) Then
                        Dim readbuff As String = ""
                        Using srObj As New StreamReader(xmlFile, Encoding.GetEncoding("utf-8"))
                            readbuff = srObj.ReadToEnd
                        End Using
                        If String.IsNullOrEmpty(readbuff) = False Then
                            'hospname
                            Dim strHospName As String = getHomedat(1)
                            'hosptel
                            Dim strHospTel As String = getHomedat(4).Replace("-", "")
                            'encoding
                            '.Net2.0ではうまくエンコードできないため未対応

                            readbuff = readbuff.Replace("{serverfiledir}", serverfiledir) _
                                               .Replace("{hospname}", strHospName) _
                                               .Replace("{hosptel}", strHospTel)
                            ' The log records the values written into the file. Each placeholder
                            ' is replaced everywhere it occurs in the file text.
                            Log.Write(xmlFile & ": {serverfiledir} → " & serverfiledir)
                            Log.Write(xmlFile & ": {hospname} → " & strHospName)
                            Log.Write(xmlFile & ": {hosptel} → " & strHospTel)
                        End If

                        'XMLファイル保存
                        Using swObj As New StreamWriter(xmlFile, False, Encoding.GetEncoding("utf-8"))
                            ' The file is rewritten even when the read text was empty, in which
                            ' case it is saved empty.
                            swObj.Write(readbuff)
                        End Using
                    End If
                End If

                Log.Write("  ----- ↓ ショートカットをメニューに追加  -----")
                Try
                    Dim brainsFolderName As String = "BRAINS20"
                    ' This is the all-users start-menu path for Windows 7 and later. For any other
                    ' value from getOSver, the older "Documents and Settings" path on the system
                    ' drive's root is used instead.
                    Dim allUsersFolderName As String = "C:\ProgramData\Microsoft\Windows\Start Menu\Programs"
                    Dim startMenuBrainsFolderName As String = ""

                    Dim os = getOSver()
                    Log.Write("os = " + os)

                    If os <> "7" Then

                        Dim di As New IO.DirectoryInfo(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System))
                        allUsersFolderName = di.Root.FullName + "Documents and Settings\All Users\スタート メニュー\プログラム"
                    End If
                    Log.Write("AllUserFolderName = " + allUsersFolderName)

                    If Directory.Exists(allUsersFolderName) Then
                        ' Takes the first entry whose name starts with brainsFolderName and that
                        ' is a directory. The order of the entries is whatever the file system
                        ' returns, and files with that prefix are passed over.
                        For Each findStartMenu In Directory.GetFileSystemEntries(allUsersFolderName, brainsFolderName & "*")
                            If Directory.Exists(findStartMenu) Then
                                startMenuBrainsFolderName = findStartMenu
                                Exit For
                            End If
                        Next

                        Log.Write("BrainsFolderName = " & startMenuBrainsFolderName)
                    End If

                    ' When no matching start-menu folder is found, the shortcut step does nothing.
                    If startMenuBrainsFolderName <> "" Then
                        Dim strBrainsUpdDirLnkToDrs = brainsUpdDirAtDrs & "\BRAINSファイル更新ダウンローダ.lnk"
                        If File.Exists(startMenuBrainsFolderName & "\" & Path.GetFileName(strBrainsUpdDirLnkToDrs)) Then
                            Log.Write("ファイルあり : " & startMenuBrainsFolderName & "\" & Path.GetFileName(strBrainsUpdDirLnkToDrs))
                        Else
                            'DRSがC:ドライブにない環境(既にBRAINS、DOSDRS環境でc:以外のドライブに入っている環境etcへの対応)
                            If MidB(gstrDrsDir.ToLower, 1, 2) <> "c:" Then
                                Dim ws As New IWshRuntimeLibrary.WshShellClass
                                Dim myShortcut As IWshRuntimeLibrary.WshShortcut
                                myShortcut = ws.CreateShortcut(strBrainsUpdDirLnkToDrs)
                                Dim srcTargetPath = myShortcut.TargetPath
                                ' The whole target path is lowercased, not only its drive part.
                                myShortcut.TargetPath = Replace(LCase(myShortcut.TargetPath), "c:", MidB(gstrDrsDir.ToLower, 1, 2))    'オブジェクト (リンク先)のファイルパス設定
                                myShortcut.WorkingDirectory = Replace(LCase(myShortcut.WorkingDirectory), "c:", MidB(gstrDrsDir.ToLower, 1, 2))    '作業フォルダパス設定
                                myShortcut.Save()
                                Log.Write("リンク先変更 : " & srcTargetPath & " → " & myShortcut.TargetPath)
                            End If

                            Try
                                ' The copy runs only when the start-menu shortcut is absent, so
                                ' the overwrite flag affects nothing in this path. A failure is
                                ' logged with the source and destination paths.
                                File.Copy(strBrainsUpdDirLnkToDrs, startMenuBrainsFolderName & "\" & Path.GetFileName(strBrainsUpdDirLnkToDrs), True)
                                Log.Write("コピー : " & strBrainsUpdDirLnkToDrs & " → " & startMenuBrainsFolderName & "\" & Path.GetFileName(strBrainsUpdDirLnkToDrs))
                            Catch ex As Exception
                                Log.Write("コピー失敗 : " & ex.Message & " " & strBrainsUpdDirLnkToDrs & " → " & startMenuBrainsFolderName & "\" & Path.GetFileName(strBrainsUpdDirLnkToDrs))
                            End Try

                        End If

                    End If

                Catch ex As Exception
                    Log.Write(ex.Message)
                Finally
                    Log.Write("  ----- ↑ ショートカットをメニューに追加  -----")
                End Try

            End If
        Catch ex As Exception
            Log.Write(ex.Message)
        Finally
            Log.Write("  ----- ↑ BRAINSファイル更新ダウンローダ  -----")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' DRSの状態をスナップショット(STAFF)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub execDrsSnap()
        ' Runs the snapshot batch file from gstrDrsDir\win3 when it exists; if it is missing, only
        ' a log line is written.
        Dim strExecFile = gstrDrsDir & "\win3\mbr_DRSスナップショット＆プロセス一覧.bat"
        Try
            If File.Exists(strExecFile) Then
                Dim proc As Process = Process.Start(strExecFile)
                '3分くらいだから解法かかってもいいでしょう
                proc.WaitForExit(180000)
                Log.Write("実行 : " & strExecFile & NowDateTime)
            Else
                Log.Write("実行 : ファイルなしのため未実行 - " & strExecFile & NowDateTime)
            End If
        Catch ex As Exception
            Log.Write(ex.Message)
        End Try
    End Sub

#Region "過去の退避テーブル削除(20151130)"
    ''' <summary>
    ''' Returns True when no table matches, or when the listing loop finishes; a drop that fails
    ''' does not change the result. False is returned only when the query or the connection throws.
    ''' </summary>
    Private Function DropBackupTables() As Boolean
        Dim blnRet As Boolean = False

        Log.Write("--- ↓過去の退避テーブル削除 ---")
        Try
            Dim sb As New StringBuilder
            Using cn As OleDb.OleDbConnection = clsUpdateServer.CreateOraOleDbConnection()
                sb.Length = 0
                sb.Append("select ")
                sb.Append("    TABLE_NAME ")
                sb.Append("from ")
                sb.Append("    USER_TABLES ")
                sb.Append("where ")
                ' In LIKE, "_" matches any one character and "%" any run of characters. So '%_BK%'
                ' matches any name containing BK after at least one character, such as XBKY, and
                ' '%_TAIHI' matches the KUSURI_DBF_TAIHI copy made by RecoveryKusuridbf.
                sb.Append("      (TABLE_NAME like 'BACK%' ")
                sb.Append("    or TABLE_NAME like 'BACKUP%' ")
                sb.Append("    or TABLE_NAME like '%_BAK%' ")
                sb.Append("    or TABLE_NAME Like '%_BACK%' ")
                sb.Append("    or TABLE_NAME like '%_BK%' ")
                sb.Append("    or TABLE_NAME like '%_TMP%' ")
                sb.Append("    or TABLE_NAME like '%_TAIHI') ")
                'A_TMP一般診断リストは英語ではなく漢字なのでOK
                '2021.2.5 EVT_REGISTRY_BACKLOGはBACKLOGなのでOK
                'XML_POOL_BK仮のテーブル
                sb.Append("   and (TABLE_NAME not in('A_TMP一般診断リスト', 'A_TMP病名マスタ', 'EVT_REGISTRY_BACKLOG', 'XML_POOL_BK')) ")
                ' Tables are dropped in name order, because the listing is sorted by TABLE_NAME.
                sb.Append("order by ")
                sb.Append("    TABLE_NAME ")
                Using cmd As New OleDb.OleDbCommand(sb.ToString(), cn)
                    Log.Write("[SQL] " + cmd.CommandText)
                    Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        ' Exit Try leaves the Using blocks, which closes the reader and the
                        ' connection, and the Finally block still logs the closing line.
                        If dr.HasRows = False Then
                            Log.Write("該当テーブルなしのため終了")
                            blnRet = True
                            Exit Try
                        End If
                        Do While dr.Read
                            '漢字が含まれていたら除外（上のwhereで除外しているが漢字は英字とは関係なく残るため）
                            'R7.2にしてから削除SQLがエラーとなったため以下で追加
                            If Regex.IsMatch(dr("TABLE_NAME").ToString, "[\p{IsCJKUnifiedIdeographs}\p{IsCJKCompatibilityIdeographs}\p{IsCJKUnifiedIdeographsExtensionA}]|[\uD840-\uD869][\uDC00-\uDFFF]|\uD869[\uDC00-\uDEDF]") Then
                                Log.Write("[漢字が含まれているので対象外] " & dr("TABLE_NAME").ToString)
                            Else
                                ' The name is wrapped in double quotes with any inner quotes
                                ' doubled, so the drop uses the exact stored name, including its
                                ' case. A failed drop is logged and the loop moves on to the next
                                ' table.
                                Using cmd2 As New OleDb.OleDbCommand("drop table """ + dr("TABLE_NAME").ToString.Replace("""", """""") + """", cn)
                                    Log.Write("[SQL] " + cmd2.CommandText)
                                    Try
                                        cmd2.ExecuteNonQuery()
                                    Catch ex As Exception
                                        Log.Write("[ERR] " + ex.Message)
                                    End Try
                                End Using
                            End If
                        Loop
                        blnRet = True
                    End Using
                End Using
            End Using

        Catch ex As Exception
            Log.Write(ex.Message)

        Finally
            Log.Write("--- ↑過去の退避テーブル削除 ---")
        End Try

        Return blnRet
    End Function
#End Region


#Region "ini_sql_ins.txtの実行"
    ''' <summary>
    ''' ini_sql_ins.txtの実行(20170121)
    ''' </summary>
    ''' <param name="intBeforeAfter">マスタ更新の前/後</param>
    ''' <returns></returns>
    Private Function executeSQL(intBeforeAfter As Object) As Boolean
        Dim blnRet As Boolean = False

        Dim strName = "1-マスタ更新前に実行"
        If intBeforeAfter = 2 Then strName = "2-マスタ更新後に実行"

        Log.Write(String.Format("--- ↓SQL実行{0} ---", strName))
        Try
            'M16の場合はスキップ
            Dim intUseODBC As Integer = ToNumber(ReadIni("dbman", "UseODBC", gstrDrsDir & "\win3\drs.ini"))
            ' When the UseODBC entry in drs.ini reads as 0, no SQL is run.
            If intUseODBC = 0 Then
                Log.Write("M16なのでスキップ")
                blnRet = True
                Exit Try
            End If

            ' The folder name is strName, so the before and after phases each read their own
            ' subfolder under gstrAppPath.
            Dim strDir = gstrAppPath & String.Format("\オラクルユーザで実行したいSQL\{0}", strName)
            If Directory.Exists(strDir) = False Then
                Log.Write(String.Format("フォルダ{0}なしなのでスキップ", strDir))
                blnRet = True
                Exit Try
            End If

            '実行すべきSQLファイル探し
            Dim files() As String = Directory.GetFiles(strDir, "*.sql", SearchOption.AllDirectories)
            If files.Length = 0 Then
                Log.Write("SQLファイルなしなのでスキップ")
                blnRet = True
                Exit Try
            End If

            '実行したか判断するフラグファイル
            Dim strServer As String = Trim(GetFiletblCommonName())
            ' The marker name holds the phase number and INSTALLER_VERSION, so a new installer
            ' version runs each phase again. For example, phase 2 gives EXEC_SQL_2_ followed by
            ' the version and .log.
            Dim strMarkerFile = String.Format("EXEC_SQL_{0}_", intBeforeAfter) & ReadInstallerXml("INSTALLER_VERSION") & ".log"
            ' Both checks are evaluated, because Or does not short-circuit. An empty or missing
            ' server folder skips the run and reports True.
            If strServer = "" Or Directory.Exists(strServer) = False Then
                Log.Write(String.Format("サーバ{0}が見つからないのでスキップ", strServer))
                blnRet = True
                Exit Try
            End If
            strMarkerFile = strServer & "\" & strMarkerFile

            '事前に1度実行済みならスキップ
            If File.Exists(strMarkerFile) Then
                Log.Write("実行済みなのでスキップ")
                blnRet = True
                Exit Try
            End If

            'ログファイルを実行開始時に作る(1度このProgramが動くと決定)
            Using sw As New StreamWriter(strMarkerFile, False, Encoding.GetEncoding("shift_jis"))
                sw.WriteLine(Dns.GetHostName())
                sw.Close()
            End Using
            Log.Write("作成 : " & strMarkerFile & NowDateTime)

            Using cn As OleDb.OleDbConnection = clsUpdateServer.CreateOraOleDbConnection
                Try
                    For Each file In files
                        Dim sqls() As String
                        Using sr As New StreamReader(file, Encoding.GetEncoding("shift_jis"))
                            ' The file text is split at every "/", and each non-blank piece is
                            ' sent as one statement. A "/" inside a statement, for example in a
                            ' division, also splits it.
                            sqls = sr.ReadToEnd().Split("/")
                        End Using

                        For Each sql As String In sqls
                            If String.IsNullOrEmpty(sql.Trim()) = False Then    '空行はスキップ
                                Using cmd As New OleDb.OleDbCommand(sql, cn)
                                    Log.Write("[SQL] " + cmd.CommandText)
                                    Try
                                        ' An error in one statement is logged, and the remaining
                                        ' statements and files still run.
                                        cmd.ExecuteNonQuery()
                                    Catch ex As Exception
                                        Log.Write("[ERR] " + ex.Message)
                                    End Try
                                End Using
                            End If
                        Next
                    Next
                Catch ex As Exception
                    ' Other exceptions are rethrown after the Finally block closes the connection,
                    ' and the outer Catch logs them.
                    Throw
                Finally
                    cn.Close()
                    cn.Dispose()
                End Try
            End Using

        Catch ex As Exception
            Log.Write(ex.Message)

        Finally
            Log.Write(String.Format("--- ↑SQL実行{0} ---", strName))
        End Try

        Return blnRet
    End Function
#End Region


End Module
