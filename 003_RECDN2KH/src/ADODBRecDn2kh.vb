' Opens a Jet OLE DB connection to the given data source at construction and binds it to the
' public CurrentDb command; CloseDbConnection, which Dispose also calls, closes it.
Imports ADODB

Public Class ADODBRecDn2kh
    Implements IDisposable

    Public CurrentDb As ADODB._Command
    Private dbConnection As ADODB.Connection

    Sub New(ByVal DataSource As String)
        If Not CurrentDb Is Nothing Then Exit Sub
        CurrentDb = New ADODB.Command
        dbConnection = New ADODB.Connection
        dbConnection.Open("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                           "Data Source=" & DataSource, "", "", Options:=ADODB.CommandTypeEnum.adCmdUnspecified)
        CurrentDb.ActiveConnection = dbConnection
    End Sub

    Public Function CloseDbConnection() As Integer
        ' Because CurrentDb is cleared below, a second call, such as Dispose after an explicit
        ' close, returns here without closing again.
        If CurrentDb Is Nothing Then Exit Function
        dbConnection.Close()
        CurrentDb = Nothing

    End Function

    Public Sub Dispose() Implements System.IDisposable.Dispose
        CloseDbConnection()
    End Sub

End Class
