' Reads and writes program settings kept in the Jet database at \drs\win3\recdn2kh.mdb, with each
' call opening its own connection. Integer settings live in the Setting table and can be
' overridden by the getu section of drs.ini. String settings live in strSettings2, which
' CreateStrSettingTable creates on first use and reports through its return code. WriteStrSetting
' updates an existing row or inserts one, whereas RecordSetting only updates rows that already
' exist.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Module OperationOfSetting
    ''' <summary>
    ''' Returns Def when the ini key is absent; ReadSetting passes -1 so it can tell a missing key
    ''' apart.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer
    Public G_RE_PnameHankaku As Integer = 1

    Public Sub RecordSetting(ByVal strName As String, ByVal lngValue As Integer)
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim dtrd As OleDbDataReader
        Dim strSql As String

        'SQL文生成
        strSql = "SELECT * FROM Setting WHERE NAME = ?;"
        ' The path has no drive letter, so it resolves against the root of the current drive.
        Using cnn As OleDbConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
            "\drs\win3\recdn2kh.mdb")
            cnn.Open()
            cmd = cnn.CreateCommand()
            cmd.CommandText = strSql
            ' OLE DB binds ? placeholders by position, not by name, so parameters must be added in
            ' placeholder order; a null name is sent as an empty string.
            cmd.Parameters.AddWithValue("@NAME", If(strName, ""))
            dtrd = cmd.ExecuteReader

            ' The update runs only when a row with this name exists; an unknown name writes
            ' nothing and no row is inserted. The reader is still open while the UPDATE runs on
            ' the same connection.
            If dtrd.HasRows = True Then
                Dim updCmd As OleDbCommand
                Dim updSql As String
                updSql = "UPDATE Setting SET keyvalue = ? WHERE NAME = ?"
                updCmd = cnn.CreateCommand()
                updCmd.CommandText = updSql
                ' keyvalue is added before NAME to match the order of the two placeholders.
                updCmd.Parameters.AddWithValue("@keyvalue", lngValue)
                updCmd.Parameters.AddWithValue("@NAME", If(strName, ""))
                updCmd.ExecuteNonQuery()
                updCmd.Dispose()
            End If

            dtrd.Close()
            cmd.Dispose()
        End Using
    End Sub

    Public Function ReadSetting(ByVal strName As String) As Integer
        Dim intRet1 As Integer
        Dim intRet2 As Integer
        Dim strSql As String
        Dim intRet As Integer

        strSql = "SELECT * FROM Setting WHERE NAME = ?;"
        Using cnn As OleDbConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
            "\drs\win3\recdn2kh.mdb")
            cnn.Open()
            Dim cmd As OleDbCommand = cnn.CreateCommand()
            cmd.CommandText = strSql
            cmd.Parameters.AddWithValue("@NAME", If(strName, ""))
            Dim dtrd As OleDbDataReader = cmd.ExecuteReader
            ' -1 means no row in the table; if several rows share the name, only the first one
            ' read is used.
            intRet1 = -1

            If dtrd.HasRows = True Then
                dtrd.Read()
                intRet1 = dtrd.Item("keyvalue")
            End If

            dtrd.Close()
            cmd.Dispose()
            cmd = cnn.CreateCommand()
        End Using

        ' Changes the working directory before the ini lookup, which receives only the bare file
        ' name drs.ini.
        Call ImportFromDB.ChangeDirToWin3()

        intRet2 = DRSGetProfileInt("drs.ini", "getu", strName, -1)

        ' The ini value wins whenever it is present: table 3 with the ini key missing gives 3,
        ' table 3 with ini 5 gives 5, and both missing gives 0. A stored -1 is treated the same as
        ' missing.
        If intRet1 = -1 And intRet2 = -1 Then
            intRet = 0
        ElseIf intRet2 = -1 Then
            intRet = intRet1
        Else
            intRet = intRet2
        End If

        ReadSetting = intRet

    End Function

    ''' <summary>
    ''' Table name for string settings; the SQL text below spells strSettings2 out directly instead
    ''' of using this constant.
    ''' </summary>
    Public Const TBL_STRSETTING As String = "strSettings2"
    Public Const KEY_OUTPUTPATH As String = "RecentSavePath"

    Public Function ReadStrSetting(ByVal key As String, _
                                   ByVal DefVal As String) As String
        Dim SQLStr As String
        Dim value As String
        Dim TableRet As Integer
        Dim dr As OleDbDataReader

        value = DefVal
        ' Reads only when the table already existed (0); a freshly created table (1) is empty, and
        ' an error (2) leaves nothing to read, so DefVal is returned in both cases.
        TableRet = CreateStrSettingTable()
        If TableRet = 0 Then
            SQLStr = "SELECT [KeyValue] FROM strSettings2"
            SQLStr = SQLStr & " WHERE [Name]=?;"

            Using cnn As OleDbConnection = New System.Data.OleDb.OleDbConnection( _
                    "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                    "\drs\win3\recdn2kh.mdb")
                cnn.Open()
                Dim cmd As OleDbCommand = cnn.CreateCommand()
                cmd.CommandText = SQLStr
                cmd.Parameters.AddWithValue("@Name", If(key, ""))
                dr = cmd.ExecuteReader

                If dr.Read = True Then
                    ' Leading and trailing spaces are removed, and the first matching row wins.
                    value = Trim(dr.Item("KeyValue"))
                End If

                dr.Close()
                cmd.Dispose()
            End Using

        End If
        ReadStrSetting = value
    End Function

    Public Function WriteStrSetting(ByVal key As String, ByVal value As String) As Integer
        Dim SQLStr As String
        Dim ret As Integer
        Dim TableRet As Integer
        Dim upNum As Integer

        ' -1 remains the result when the table could neither be found nor created.
        WriteStrSetting = -1
        TableRet = CreateStrSettingTable()
        If TableRet = 0 Or TableRet = 1 Then
            SQLStr = "UPDATE [strSettings2]"
            SQLStr = SQLStr & " SET [KeyValue]=?"
            SQLStr = SQLStr & " WHERE [Name] =?"

            Dim cnn As OleDbConnection = New System.Data.OleDb.OleDbConnection( _
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                "\drs\win3\recdn2kh.mdb")
            Try

                cnn.Open()
                Dim cmd As OleDbCommand = cnn.CreateCommand()
                cmd.CommandText = SQLStr
                cmd.Parameters.AddWithValue("@KeyValue", If(value, ""))
                cmd.Parameters.AddWithValue("@Name", If(key, ""))
                upNum = cmd.ExecuteNonQuery()
                ' Zero affected rows means the name is missing, so the whole table is loaded and a
                ' new row is appended through a command builder. The table definition limits Name
                ' to 50 and KeyValue to 200 characters.
                If upNum = 0 Then   ' レコードがないときは追加
                    Dim dad As OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter( _
                     "SELECT * FROM strSettings2", cnn)
                    Dim ds As DataSet = New DataSet()
                    dad.Fill(ds, TBL_STRSETTING)
                    Dim tbl As DataTable = ds.Tables(0)
                    Dim rowItm As DataRow = tbl.NewRow
                    rowItm("Name") = key
                    rowItm("KeyValue") = value
                    tbl.Rows.Add(rowItm)
                    Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(dad)
                    dad.Update(tbl)
                    WriteStrSetting = 0
                Else
                    WriteStrSetting = 0
                End If
                cmd.Dispose()
            Finally
                If Not cnn Is Nothing Then
                    cnn.Dispose()
                End If
            End Try
        End If
    End Function
    ''' <summary>
    ''' Return codes: 0 when the table already exists, 1 when it was just created with its two
    ''' columns, and 2 when an error occurred anywhere in the routine.
    ''' </summary>
    Private Function CreateStrSettingTable() As Integer
        Dim TableRet As Integer
        Dim SQLStr As String
        Dim cnn As OleDbConnection
        Dim cmd As OleDbCommand
        Dim ret As Integer
        ret = -1
        TableRet = -1
        On Error GoTo Cancel
        If ImportFromDB.IsTableExist(TBL_STRSETTING) = True Then
            CreateStrSettingTable = 0
        Else
            ' The table is created without columns, and two ALTER TABLE statements then add Name
            ' TEXT(50) and KeyValue TEXT(200) on the same connection.
            SQLStr = "CREATE TABLE strSettings2"
            cnn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                 "\drs\win3\recdn2kh.mdb")
            cnn.Open()
            cmd = cnn.CreateCommand()
            cmd.CommandText = SQLStr
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            Dim strNameField, strValueField As String
            strNameField = "ALTER TABLE strSettings2 ADD Name TEXT(50)"
            strValueField = "ALTER TABLE strSettings2 ADD KeyValue TEXT(200)"
            Dim NameCmd As OleDbCommand = cnn.CreateCommand()
            NameCmd.CommandText = strNameField
            NameCmd.ExecuteNonQuery()
            NameCmd.Dispose()
            Dim ValueCmd As OleDbCommand = cnn.CreateCommand()
            ValueCmd.CommandText = strValueField
            ValueCmd.ExecuteNonQuery()
            ValueCmd.Dispose()
            cnn.Dispose()
            CreateStrSettingTable = 1
        End If
        Exit Function
' Any runtime error jumps here; whichever of the command and connection were assigned is disposed
' before the function returns 2.
Cancel:
        If Not cmd Is Nothing Then cmd.Dispose()
        If Not cnn Is Nothing Then cnn.Dispose()
        CreateStrSettingTable = 2
    End Function
End Module
