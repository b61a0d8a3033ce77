Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text

'------------------------------------------------------------------------------------------
' installer.log：1回の更新の記録（Shift_JIS）
' The log is made before the DRS folder is known and the CD can't be written, so it lives in
' the temp folder. Close leaves a copy in the DRS folder as Installer<INSTALLER_VERSION>.log:
' the mark that this version's update has been done there (CheckInstallerVersion) and that
' the previous one was (CheckLastInstaller).
'------------------------------------------------------------------------------------------
Module Log
    Private mstrLogPath As String = Path.Combine(Path.GetTempPath(), "installer.log")

    'ログファイルのパス
    Public ReadOnly Property FilePath() As String
        Get
            Return mstrLogPath
        End Get
    End Property

    'ログ作成（""：一時フォルダの installer.log）
    Public Sub Create(ByVal strPath As String)
        mstrLogPath = If(strPath = "", Path.Combine(Path.GetTempPath(), "installer.log"), strPath)
        File.WriteAllText(mstrLogPath, "", Encoding.GetEncoding("shift_jis"))
        Write(">>" & My.Application.Info.Title & " " & My.Application.Info.Version.ToString() & " 開始 " & NowDateTime())
    End Sub

    'ログ出力（1行ずつ追記するので、異常終了しても残る）
    Public Sub Write(ByVal strText As String)
        File.AppendAllText(mstrLogPath, strText & vbCrLf, Encoding.GetEncoding("shift_jis"))
    End Sub

    'ログ終了：DRSフォルダに Installer<バージョン>.log として残す（""：gstrDrsDir、Installer.xml の INSTALLER_VERSION）
    Public Sub Close(ByVal strDrsDir As String, ByVal strVersion As String)
        If strDrsDir = "" Then strDrsDir = gstrDrsDir
        If strVersion = "" Then strVersion = xml.ReadInstallerXml("INSTALLER_VERSION")
        Write("<<終了 " & NowDateTime())
        If strDrsDir <> "" AndAlso Directory.Exists(strDrsDir) Then
            File.Copy(mstrLogPath, strDrsDir & "\Installer" & strVersion & ".log", True)
        End If
    End Sub
End Module
