Option Strict Off
Option Explicit On

'------------------------------------------------------------------------------------------
' グローバル変数
'------------------------------------------------------------------------------------------
Module mdlGlobal
    '起動オプション
    Public gblnAutoExecute As Boolean               '/auto           自動実行
    ''' <summary>
    ''' These flags start False and are set only by their options in frmMain_Load, which matches
    ''' them in any case.
    ''' </summary>
    Public gblnAutoExecuteUpdAgent As Boolean       '/updagent
    Public gblnAutoExecuteUpdAgentNo As Boolean     '/noupdagent
    Public gblnAutoExecuteDBUpdate As Boolean       '/dbupdate
    Public gblnAutoExecuteDBUpdateOption As Boolean '/dbupdateOption
    Public gblnRecovery As Boolean                  '/recovery
    ''' <summary>
    ''' Stays "" unless /drsdir= gives it; Log.Close and GetBackupDriveDrsDir treat "" as no DRS
    ''' folder, and win3\drs.ini and File.tbl are looked up under it.
    ''' </summary>
    Public gstrDrsDir As String = ""                '/drsdir=        DRSフォルダ（例. C:\DRS）
    Public gServerDrsDir As String = ""             '/serverdrsdir=  サーバのDRSフォルダ

    ''' <summary>
    ''' Set in frmMain_Load from the program's own folder; Installer.xml, OPEN_FILE and the SQL
    ''' folders are resolved under it.
    ''' </summary>
    Public gstrAppPath As String = ""               'Installer.exe のフォルダ（CD）
    ''' <summary>
    ''' Taken from frmMain's caption in Load, before any message can use it.
    ''' </summary>
    Public gstrAppTitle As String = ""              'ダイアログのタイトル
    Public gstrInstallerXmlPath As String = ""      'Installer.xml のパス
    Public gstrCdDrive As String = ""               'CDドライブ（例. Q:\）
    Public gstrBackupDir As String = ""             'バックアップ先フォルダ
    Public gstrHospCode As String = ""              '医療機関番号（更新用コードファイル）
    Public gstrErr As String = ""                   'エラーが発生した処理

    'コピー結果（Nothing = なし）。インストール記録（xml.install）に書く
    Public gFailCopyFiles As List(Of String)
    Public gCopyFiles As List(Of String)
    Public gNewCopyFiles As List(Of String)
    Public gCreateDirectory As List(Of String)
    Public gCopyDBUpdateFiles As List(Of String)
    Public gCopyTables As List(Of String)
    Public gCopyDBUpdateTables As List(Of String)

    'ファイル操作
    Public io As New clsIO
End Module
