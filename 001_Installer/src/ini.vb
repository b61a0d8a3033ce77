Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Text

'------------------------------------------------------------------------------------------
' iniファイルの読み書き（cdrs_ini.dll：Shift_JIS、セクション・キーは大文字小文字を区別しない）
'------------------------------------------------------------------------------------------
Module ini
    ''' <summary>
    ''' With no CharSet given, the string arguments of both functions are marshalled as ANSI
    ''' strings.
    ''' </summary>
    <DllImport("cdrs_ini.dll")> _
    Private Function DRS_GetProfileString(ByVal lpFileName As String, ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer) As Integer
    End Function

    <DllImport("cdrs_ini.dll")> _
    Private Function DRS_WriteProfileString(ByVal lpFileName As String, ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String) As Integer
    End Function

    'キーの値（ファイル・キーがない場合は ""）
    Public Function ReadIni(ByVal strSection As String, ByVal strKey As String, ByVal strFile As String) As String
        ' The DLL is given this buffer and its capacity, 1024, as nSize; the count it returns is
        ' not used, and the text is read from the buffer.
        Dim sb As New StringBuilder(1024)
        DRS_GetProfileString(strFile, strSection, strKey, "", sb, sb.Capacity)
        Return sb.ToString()
    End Function

    'キーの値を書く
    Public Sub WriteIni(ByVal strSection As String, ByVal strKey As String, ByVal strValue As String, ByVal strFile As String)
        ' The DLL's return value is discarded, so WriteIni gives its caller no result either way.
        DRS_WriteProfileString(strFile, strSection, strKey, strValue)
    End Sub
End Module
