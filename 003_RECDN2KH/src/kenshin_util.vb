' Fills and queries the id3ncode column of the XMLhc08tab table in a Jet database, using records
' read through table objects from PantbWrapper, and also offers a message box helper and an
' elapsed-time text log. SetId3NcodeToKenshinTable walks the records of ku_maste.dbf and hands
' each one to SetId3NcodeToKenshinTableCore, which writes the code built by MakeId3Ncode onto the
' matching XMLhc08tab rows. IsKensaExist and GetKensaName find rows by their 17-digit code column
' with the same linear scan. The kusuri table object and the log file are module state, so
' InitPantbForKusuridbf must come before GetJLAC10codeFromKusuridbf and UninitPantbForKusuridbf,
' and kenshin_LogStart before kenshin_Log and kenshin_LogEnd.
Imports System.Data.OleDb

Module kenshin_util
    Public Sub kenshin_MsgBox(ByVal Msg As String)
        MsgBox(Msg, MsgBoxStyle.OkOnly)
    End Sub

    'XMLhc08tabをMDBとして指定している!!!!!要注意！！！！
    'KU_ID,KU_NCODEからidncodeを作り、XMLhc08tabのid3ncodeを検査して存在しなければidncodeが入る
    Public Sub SetId3NcodeToKenshinTable()
        Dim dt As Integer
        Dim pantb As Object
        Dim cnt1 As Integer
        Dim idncode As String
        Dim rv As Boolean

        pantb = PantbWrapper.GetGlobalPantb
        With pantb
            'opendb
            .opendb("ku_maste.dbf", "")
            'Select
            dt = .Select(1)
            ' The loop takes each Select return value as a count of records to walk from Movetop,
            ' and calls Select(2) for the next count until it returns 0.
            Do While dt <> 0
                .Movetop()
                For cnt1 = 0 To dt - 1
                    '取り出し
                    idncode = .getfields
                    ' Records whose text begins with "*" are passed over.
                    If Left(idncode, 1) <> "*" Then
                        rv = SetId3NcodeToKenshinTableCore(idncode)
                    End If
                    'Next
                    .MoveNext()
                Next
                'Select(n), n = 2
                dt = .Select(2)
            Loop
        End With
    End Sub

    'OLEDBでXMLhc08tabをMDBとして指定している!!!!!要注意！！！！
    'OLEDBなのはXMLhc08tabのid3ncodeのサイズが255しかないので、そのままPANTBに渡すとエラーになるため
    '傷病名以外で使っているようだ(薬剤、その他)
    Public Function SetId3NcodeToKenshinTableCore(ByVal rec As String) As Boolean
        Dim cn As OleDbConnection
        Dim cmd1 As OleDbCommand
        Dim cmd2 As OleDbCommand
        Dim dr1 As OleDbDataReader
        Dim jlac10code As String
        Dim jlac10codeFound As Boolean
        Dim id3ncode As String
        Dim SQLstr As String
        Dim updateSQL As String
        Dim sqlcount As Integer
        Dim rv As Boolean

        ' The lookup key is the KU_KCODE field followed directly by the KU_KMAS field, compared as
        ' one string with the 15-digit code column.
        jlac10code = kenshin2.GetFieldData(rec, "KU_KCODE") & kenshin2.GetFieldData(rec, "KU_KMAS")

        ' Each call opens its own connection to the fixed database path and closes it before
        ' returning.
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=\drs\win3\recdn2kh.mdb")
        cn.Open()
        SQLstr = "SELECT * FROM XMLhc08tab"
        cmd1 = cn.CreateCommand
        cmd1.CommandText = SQLstr
        dr1 = cmd1.ExecuteReader()

        jlac10codeFound = False
        Do While dr1.Read()
            ' This is a linear scan where the first match wins.
            If dr1("項目コード１５桁") = jlac10code Then
                jlac10codeFound = True
                Exit Do
            End If
        Loop
        ' The UPDATE sets id3ncode on every row whose 15-digit code equals the key, not only on
        ' the row the scan stopped at; True is returned only when the scan found a match.
        If jlac10codeFound = True Then
            id3ncode = MakeId3Ncode(rec)
            updateSQL = "UPDATE XMLhc08tab SET " _
            & "[id3ncode]" _
            & " = ?"
            updateSQL = updateSQL _
            & " WHERE " & "[項目コード１５桁]" _
            & " = ?"
            cmd2 = cn.CreateCommand
            cmd2.CommandText = updateSQL
            ' OleDb binds parameters by position to the ? markers, so the id3ncode value must be
            ' added before the key.
            cmd2.Parameters.AddWithValue("@id3ncode", id3ncode)
            cmd2.Parameters.AddWithValue("@jlac10code", jlac10code)
            sqlcount = cmd2.ExecuteNonQuery()
            rv = True
        Else
            rv = False
        End If

        If cmd2 IsNot Nothing Then
            cmd2.Dispose()
        End If
        dr1.Close()
        cmd1.Dispose()
        cn.Close()
        cn.Dispose()

        Return rv
    End Function

    Public Function MakeId3Ncode(ByVal rec As String) As String
        Dim KU_ID As String
        Dim KU_ID2 As String
        Dim KU_NCODE4 As String
        Dim id3ncode As String

        KU_ID = kenshin2.GetFieldData(rec, "KU_ID")
        ' Only the last two characters of KU_ID are kept.
        KU_ID2 = Right(KU_ID, 2)

        ' KU_NCODE is read as a number with Val, written as lowercase hex, left-padded with zeros
        ' and cut to its last four characters: 300 gives 12c and then 012c, so a KU_ID ending in
        ' 07 yields 07012c; 70000 is 11170 in hex and keeps only 1170.
        KU_NCODE4 = Right(New String("0"c, 4) & LCase(Hex(Val(kenshin2.GetFieldData(rec, "KU_NCODE")))), 4)

        id3ncode = KU_ID2 & KU_NCODE4
        Return id3ncode
    End Function

    Public Function IsKensaExist(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal jlac10code As String) As Boolean
        Dim cn As OleDbConnection
        Dim cmd0 As OleDbCommand
        Dim cmd2 As OleDbCommand
        Dim dr0 As OleDbDataReader
        Dim dr2 As DataTableReader
        Dim id3ncode As String
        Dim SQLstr As String
        Dim jlac10codeFound As Boolean
        Dim kekka As Boolean

        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=\drs\win3\recdn2kh.mdb")
        cn.Open()
        SQLstr = "SELECT * FROM XMLhc08tab"
        cmd0 = cn.CreateCommand
        cmd0.CommandText = SQLstr
        dr0 = cmd0.ExecuteReader()

        jlac10codeFound = False
        Do While dr0.Read()
            ' After Exit Do the reader still sits on the matching row, which is why id3ncode can
            ' be read from dr0 after the loop.
            If dr0("ＸＭＬ用項目コード17桁") = jlac10code Then
                jlac10codeFound = True
                Exit Do
            End If
        Loop

        kekka = False
        If jlac10codeFound = True Then
            id3ncode = dr0("id3ncode")
            SQLstr = "SELECT * FROM " & kenshin2.chuukanTableName _
            & " WHERE (KANJA = ?" _
            & " AND SIMONTH = ?" _
            & " AND RECORD = 'KK') ORDER BY NUM"
            cmd2 = cn.CreateCommand
            cmd2.CommandText = SQLstr
            cmd2.Parameters.AddWithValue("@KANJA", kanjanum)
            cmd2.Parameters.AddWithValue("@SIMONTH", SIMONTH)
            ' The rows checked come from the table returned by kenshin2.MakeKensakekkaTable for
            ' the patient number and month; kekka becomes True when any row's data0 equals the
            ' found id3ncode.
            dr2 = kenshin2.MakeKensakekkaTable(kanjanum, SIMONTH).CreateDataReader()

            Do While dr2.Read()
                If dr2("data0") = id3ncode Then
                    kekka = True
                    Exit Do
                End If
            Loop
            dr2.Close()
            cmd2.Dispose()
        End If

        'close
        dr0.Close()
        cmd0.Dispose()
        cn.Close()
        cn.Dispose()
        Return kekka
    End Function

    Public Function GetKensaName(ByVal jlac10code As String) As String
        Dim cn As OleDbConnection
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim jlac10codeFound As Boolean
        Dim kensamei As String
        Dim SQLstr As String

        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=\drs\win3\recdn2kh.mdb")
        cn.Open()
        SQLstr = "SELECT * FROM XMLhc08tab"
        cmd = cn.CreateCommand
        cmd.CommandText = SQLstr
        dr = cmd.ExecuteReader()

        jlac10codeFound = False
        Do While dr.Read()
            ' ToString turns a null cell into an empty string before the comparison.
            If dr("XML用項目コード17桁").ToString() = jlac10code Then
                jlac10codeFound = True
                Exit Do
            End If
        Loop

        If jlac10codeFound = True Then
            ' The name is read from the row the reader stopped on; when no row matches, the
            ' function returns Nothing.
            kensamei = dr("厚労省項目名20071017版")
        End If

        dr.Close()
        cmd.Dispose()
        cn.Close()
        cn.Dispose()
        Return kensamei
    End Function

    ''' <summary>
    ''' Table object for kusuri.dbf, set by InitPantbForKusuridbf and cleared by
    ''' UninitPantbForKusuridbf; if creation fails it stays Nothing and a message is shown.
    ''' </summary>
    Private kusuriPantb As Object
    Public Sub InitPantbForKusuridbf()
        kusuriPantb = PantbWrapper.CreatePantb
        If kusuriPantb Is Nothing Then
            kenshin_MsgBox("汎用テーブルオブジェクトが作成できません。InitPantbForKusuridbf")
            Exit Sub
        End If
        With kusuriPantb
            .opendb("kusuri.dbf", "ku_idcod.ndx")
            .attachindex("ku_idcod.ndx")
        End With
    End Sub

    Public Sub UninitPantbForKusuridbf()
        With kusuriPantb
            .closedb()
        End With
        kusuriPantb = Nothing
    End Sub

    Public Function GetJLAC10codeFromKusuridbf(ByVal id3ncode As String) As String
        Dim icount As Integer
        Dim rec As String
        Dim jlac10code As String

        With kusuriPantb
            ' The key is id3ncode uppercased with "0x" in front, passed with a key length of 3;
            ' "07012c" becomes "0x07012C". Only the first selected record is read, and an empty
            ' string is returned when Select(1) reports 0 records.
            .SetKeyValueAndKeyLength("0x" & StrConv(id3ncode, VbStrConv.Uppercase), 3)
            icount = .Select(1)
            If icount = 0 Then
                jlac10code = ""
            Else
                .Movetop()
                rec = .getfields
                jlac10code = kenshin2.GetFieldData(rec, "KU_KCODE") & kenshin2.GetFieldData(rec, "KU_KMAS")
            End If
        End With
        Return jlac10code
    End Function

    'ログ
    Private t0 As Integer
    Private fso
    Private logfile
    Private Declare Function timeGetTime Lib "winmm.dll" () As Int32
    Public Sub kenshin_LogStart()
        ' timeGetTime returns milliseconds, and t0 is the base from which kenshin_Log measures
        ' elapsed time.
        t0 = timeGetTime()
        fso = CreateObject("Scripting.FileSystemObject")
        ' Mode 8 opens the file for appending and True creates it if absent, so each run adds to
        ' the same log.
        logfile = fso.OpenTextFile("C:\kenshin.log", 8, True)
        logfile.WriteLine("*** logging start")
    End Sub

    Public Sub kenshin_Log(ByVal text As String)
        Dim t As Integer

        t = timeGetTime() - t0
        ' Elapsed milliseconds are divided by 1000 and shown with three decimals, so 1234 ms is
        ' written as 1.234sec.
        logfile.WriteLine(Format(t / 1000, "0.000") & "sec : " & text)
    End Sub

    Public Sub kenshin_LogEnd()
        logfile.WriteLine("*** logging end")
        logfile.Close()
        logfile = Nothing
        fso = Nothing
    End Sub

    Public Function FindFirstOleDb(ByRef dr As OleDb.OleDbDataReader, ByVal query As String) As Boolean

    End Function
End Module
