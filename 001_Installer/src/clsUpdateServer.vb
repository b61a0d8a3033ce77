Option Strict Off
Option Explicit On

'------------------------------------------------------------------------------------------
' 更新サーバ（DRSのデータベース）
'------------------------------------------------------------------------------------------
Public Class clsUpdateServer
    ''' <summary>
    ''' An open OLE DB connection to the DRS Oracle schema, from drs.ini [dbman]: OdbcDrv (the data
    ''' source), OdbcUID and OdbcPass. The caller closes it.
    ''' </summary>
    Public Shared Function CreateOraOleDbConnection() As OleDb.OleDbConnection
        Dim strIni As String = gstrDrsDir & "\win3\drs.ini"
        Dim strConnect As String = "Provider=OraOLEDB.Oracle" & _
                                   ";Data Source=" & ReadIni("dbman", "OdbcDrv", strIni) & _
                                   ";User ID=" & ReadIni("dbman", "OdbcUID", strIni) & _
                                   ";Password=" & ReadIni("dbman", "OdbcPass", strIni)
        Dim cn As New OleDb.OleDbConnection(strConnect)
        cn.Open()
        Return cn
    End Function
End Class
