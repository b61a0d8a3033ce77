Option Strict Off
Option Explicit On
Imports System.IO

'------------------------------------------------------------------------------------------
' ファイル操作（mdlGlobal.io）
'------------------------------------------------------------------------------------------
Public Class clsIO
    '"A\B\c.txt" → "A\B"（"\" と "/" のどちらでも）
    Private Shared Function ParentOf(ByVal strPath As String) As String
        Dim intPos As Integer = strPath.LastIndexOfAny(New Char() {"\"c, "/"c})
        If intPos <= 0 Then Return ""
        Return strPath.Substring(0, intPos)
    End Function

    ''' <summary>
    ''' Copies a file, making the destination folder when it is missing. False when the source
    ''' is absent. strLogKey: when not "", the copy is logged as "strLogKey = src → dst".
    ''' </summary>
    Public Function FileCopy(ByVal strSrc As String, ByVal strDst As String, ByVal strLogKey As String, ByVal blnOverwrite As Boolean) As Boolean
        strSrc = FindPath(strSrc)
        strDst = FindPath(strDst)
        If Not File.Exists(strSrc) Then Return False
        If ParentOf(strDst) <> "" Then Directory.CreateDirectory(ParentOf(strDst))
        File.Copy(strSrc, strDst, blnOverwrite)
        If strLogKey <> "" Then Log.Write(strLogKey & " = " & strSrc & " → " & strDst & " " & NowDateTime())
        Return True
    End Function

    '存在チェック（intKind 0：ファイル、1：フォルダ）
    Public Function Exists(ByVal strPath As String, ByVal intKind As Integer) As Boolean
        strPath = FindPath(strPath)
        If intKind = 1 Then Return Directory.Exists(strPath)
        Return File.Exists(strPath)
    End Function

    ''' <summary>
    ''' The path as it stands on the disk, its names matched whatever their case as on Windows
    ''' ("…\win3\Drs.ini" → "…/win3/drs.ini"); what is not there keeps the code's spelling.
    ''' </summary>
    Public Function FindPath(ByVal strPath As String) As String
        Dim strDir As String = ParentOf(strPath)
        If strDir = "" OrElse File.Exists(strPath) OrElse Directory.Exists(strPath) Then Return strPath
        Dim strName As String = strPath.Substring(strDir.Length + 1)
        strDir = FindPath(strDir)
        If Not Directory.Exists(strDir) Then Return strPath
        Dim strFound As String = Array.Find(Directory.GetFileSystemEntries(strDir), Function(s) String.Equals(Path.GetFileName(s), strName, StringComparison.OrdinalIgnoreCase))
        Return If(strFound, strDir & "\" & strName)
    End Function

    'フォルダを削除する（中身ごと）
    Public Sub DeleteDirectory(ByVal strPath As String)
        Directory.Delete(strPath, True)
    End Sub

    ''' <summary>
    ''' Shows installer.log in Notepad (not in an automatic run). intMode 1 is the abnormal end:
    ''' the program then ends with exit code 1, whatever step it is in.
    ''' </summary>
    Public Sub OpenLogFile(ByVal intMode As Integer)
        If intMode = 1 Then Log.Write("異常終了 " & NowDateTime())
        If gblnAutoExecute = False Then
            Try
                Process.Start("notepad.exe", """" & Log.FilePath & """")
            Catch ex As Exception
                ' no Notepad here: the log stays where it is
            End Try
        End If
        If intMode = 1 Then Environment.Exit(1)
    End Sub

    ''' <summary>
    ''' Opens the file that Installer.xml's OPEN_FILE names on the CD (e.g. the notes of this
    ''' update) at the end of a run; nothing when the key is empty or in an automatic run.
    ''' </summary>
    Public Sub OpenFile()
        Dim strFile As String = xml.ReadInstallerXml("OPEN_FILE")
        If strFile = "" OrElse gblnAutoExecute = True Then Exit Sub
        Try
            Process.Start(gstrAppPath & "\" & strFile)
        Catch ex As Exception
            Log.Write("OPEN_FILE = NG " & strFile & " " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' After the copy, the DRS's win3\HOKEN.INI (the insurers' settings) must be there. When it
    ''' is not, says so (and logs CHECK_HOKEN_INI = NG) and returns False.
    ''' </summary>
    Public Function checkCopyHOKENINI() As Boolean
        If Exists(gstrDrsDir & "\win3\HOKEN.INI", 0) Then Return True
        comfn.MessageBoxShow("HOKEN.INIがありません。" & vbCrLf & "お手数ですが、jaltebexまでご連絡下さい。", gstrAppTitle, _
                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation, "CHECK_HOKEN_INI = NG ", 0, True)
        Return False
    End Function

    ''' <summary>
    ''' The DRS folder at the root of a fixed drive (whatever its case), e.g. "C:\DRS" on Windows
    ''' and "/drs" under Mono, with the marker file strFile inside when it is given (e.g.
    ''' "WIN3\SB.DLL"). "" when none is found.
    ''' </summary>
    Public Function CheckDrsDrive(ByVal strFile As String) As String
        For Each drive As DriveInfo In DriveInfo.GetDrives()
            If drive.DriveType = DriveType.Fixed AndAlso drive.IsReady Then
                For Each strDir As String In Directory.GetDirectories(drive.RootDirectory.FullName)
                    If String.Equals(Path.GetFileName(strDir), "DRS", StringComparison.OrdinalIgnoreCase) Then
                        If strFile = "" OrElse Exists(strDir & "\" & strFile, 0) Then Return strDir
                    End If
                Next
            End If
        Next
        Return ""
    End Function

    'CDドライブ（CcodeSet.Dll があるドライブ、例. "Q:\"）。ない場合は ""
    Public Function CheckCdDrive() As String
        For Each drive As DriveInfo In DriveInfo.GetDrives()
            If drive.IsReady AndAlso File.Exists(Path.Combine(drive.RootDirectory.FullName, "CcodeSet.Dll")) Then
                Return drive.RootDirectory.FullName
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The newest installer log (Installer&lt;version&gt;.log, left by Log.Close) in the DRS
    ''' folder: its file name, or "" when no update has been done there.
    ''' </summary>
    Public Function CheckLastInstallerLogFile(ByVal strDrsDir As String) As String
        If Not Directory.Exists(strDrsDir) Then Return ""
        Dim strNewest As String = ""
        Dim dtNewest As DateTime = DateTime.MinValue
        For Each strFile As String In Directory.GetFiles(strDrsDir)
            Dim strName As String = Path.GetFileName(strFile)
            If strName.ToLower() Like "installer*.log" AndAlso File.GetLastWriteTime(strFile) > dtNewest Then
                strNewest = strName
                dtNewest = File.GetLastWriteTime(strFile)
            End If
        Next
        Return strNewest
    End Function

    'スプレッドのファイル（Installer.xml の CHECK_SPREAD_FILE）のバージョン。ない場合は ""
    Public Function CheckSpreadFile() As String
        Dim strFile As String = xml.ReadInstallerXml("CHECK_SPREAD_FILE")
        If strFile = "" OrElse Not File.Exists(strFile) Then Return ""
        Dim strVer As String = FileVersionInfo.GetVersionInfo(strFile).FileVersion
        Return If(strVer, "")
    End Function

    ''' <summary>
    ''' バックアップ先のドライブ：DRSフォルダの先頭3文字（"C:\DRS" なら "C:\"）. ExecBackup puts
    ''' Mid(gstrDrsDir, 4) and the date after it, so the backup is made beside the DRS folder on
    ''' its drive ("C:\DRS20250601"; "/drs20250601" under Mono). "" without a DRS folder.
    ''' </summary>
    Public Function GetBackupDriveDrsDir() As String
        If gstrDrsDir = "" OrElse Not Directory.Exists(gstrDrsDir) Then Return ""
        Return Left(gstrDrsDir, 3)
    End Function
End Class
