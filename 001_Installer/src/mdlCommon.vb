Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text

'------------------------------------------------------------------------------------------
' 共通関数
'------------------------------------------------------------------------------------------
Module mdlCommon
    'ログに付ける日時
    Public Function NowDateTime() As String
        Return Format(Now, "yyyy/MM/dd HH:mm:ss")
    End Function

    '数値に変換（数値でない場合は 0）
    Public Function ToNumber(ByVal value As Object) As Double
        If value Is Nothing OrElse IsDBNull(value) OrElse Not IsNumeric(value) Then Return 0
        Return CDbl(value)
    End Function

    '画面にメッセージを表示
    Public Sub ShowMsg(ByVal strMsg As String)
        frmMain.lblMsg.Text = strMsg
        frmMain.lblMsg.Refresh()
    End Sub

    'バイト単位（Shift_JIS）の Mid
    Public Function MidB(ByVal strText As String, ByVal intStart As Integer, ByVal intLength As Integer) As String
        Dim enc As Encoding = Encoding.GetEncoding("shift_jis")
        Dim bytes As Byte() = enc.GetBytes(strText)
        If intStart > bytes.Length Then Return ""
        Return enc.GetString(bytes, intStart - 1, Math.Min(intLength, bytes.Length - intStart + 1))
    End Function

    'OSのバージョン（Windows 7 は "7"、それ以外は "メジャー.マイナー"）
    Public Function getOSver() As String
        Dim os As OperatingSystem = Environment.OSVersion
        If os.Platform = PlatformID.Win32NT AndAlso os.Version.Major = 6 AndAlso os.Version.Minor = 1 Then Return "7"
        Return os.Version.Major & "." & os.Version.Minor
    End Function

    ''' <summary>
    ''' home.dat（file.tbl で場所を定義）の "home_str&lt;n&gt;" の値：1 = 医療機関名、4 = 電話番号。
    ''' Like 003's ReadHomeDat, only the lines from "drslicense_start" on count and the last
    ''' "key=value" line wins. "" when the file or the key is absent.
    ''' </summary>
    Public Function getHomedat(ByVal intNo As Integer) As String
        Dim strKey As String = "home_str" & intNo & "="
        Dim strValue As String = ""
        Dim strPath As String = io.FindPath(GetFiletblPath("home", ".dat"))
        If strPath = "" OrElse Not File.Exists(strPath) Then Return ""
        Dim blnStart As Boolean = False
        For Each strLine As String In File.ReadAllLines(strPath, Encoding.GetEncoding("shift_jis"))
            If strLine.Contains("drslicense_start") Then blnStart = True
            If blnStart AndAlso strLine.StartsWith(strKey) Then strValue = strLine.Substring(strKey.Length)
        Next
        Return strValue
    End Function

    ''' <summary>
    ''' The common (server) data folder that file.tbl defines: the folder of its *.dbf line, the
    ''' DBF tables that every PC of the site shares. "" when file.tbl or the line is absent.
    ''' </summary>
    Public Function GetFiletblCommonName() As String
        Dim strPath As String = GetFiletblPath("*", ".dbf")
        Dim intPos As Integer = strPath.LastIndexOf("\"c)
        If intPos < 0 Then Return ""
        Return strPath.Substring(0, intPos)
    End Function

    ''' <summary>
    ''' The path that DRS's win3\File.tbl gives a file, as 003's FILETABLE関係 finds it: the
    ''' first "#define path" line that holds "name.ext", else the first that holds "*.ext", with
    ''' its "*" replaced by the name; a path that starts with one "\" gets the DRS drive.
    ''' </summary>
    Private Function GetFiletblPath(ByVal strName As String, ByVal strExt As String) As String
        Dim strTbl As String = io.FindPath(gstrDrsDir & "\win3\File.tbl")
        If Not File.Exists(strTbl) Then Return ""
        Dim lines As String() = File.ReadAllLines(strTbl, Encoding.GetEncoding("shift_jis"))
        Dim strLine As String = Array.Find(lines, Function(s) InStr(1, s, strName & strExt, CompareMethod.Text) > 0)
        If strLine Is Nothing Then strLine = Array.Find(lines, Function(s) InStr(1, s, "*" & strExt, CompareMethod.Text) > 0)
        If strLine Is Nothing Then Return ""
        strLine = Trim(Replace(strLine, "#define", "", 1, 1, CompareMethod.Text))
        Dim intStar As Integer = strLine.IndexOf("*"c)
        If intStar >= 0 Then strLine = strLine.Substring(0, intStar) & strName & strLine.Substring(intStar + 1)
        If strLine.StartsWith("\") AndAlso Not strLine.StartsWith("\\") AndAlso Mid(gstrDrsDir, 2, 1) = ":" Then
            strLine = Left(gstrDrsDir, 2) & strLine
        End If
        Return strLine
    End Function
End Module
