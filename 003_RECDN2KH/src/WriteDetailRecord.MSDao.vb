' Converts stored detail rows into CSV output lines, one header row of rs_hdr at a time. For each
' header row, WriteMS_DAO reads the matching rows of the MsDBName table in NUM order and builds
' lines from data0 to data3. What it does with each row depends on its JOB value: WRT writes a
' line, NUM and RE2 put a running counter into the line, and AND adds text to the next line. When
' UseHenrei is set, it opens two pairs of Pantb databases first. For header rows with SEI9BIMODE
' 2, createHenreiRecordSet then collects extra lines in an ADO recordset, and these are written
' after the patient's own lines. It also sets module-level state used by other modules: furigana,
' and WriteHeaderAndEndRecord.rcdstr and numstr for each written line.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports DAO
Imports System.Reflection
Imports System.Data.OleDb
Imports System.Data.SqlClient
''' <summary>WriteDetailRecordクラス</summary>
Partial Module WriteDetailRecord
    ''' <summary>MS_DBのデータをCSVファイルに出力する関数</summary>
    Function WriteMS_DAO(ByRef rs_hdr As DAO.Recordset, ByVal MsDBName As String, ByVal targetRECORD As String)
        '
        Dim mypantb As Object
        Dim myPantbP As Object
        Dim w_myPantb As Object
        Dim w_myPantbP As Object

        Dim targetKey As String
        Dim simonth As String
        Dim kanja As String
        Dim previousRec As String
        Dim byoumeiCode As String
        Dim sql_str As String

        Dim num As Long
        Dim llPos As Long
        Dim llPosS As Long
        Dim llPosE As Long

        Dim intKanjaNo As Integer
        Dim rsMondth As DAO.Recordset
        Dim actNum As Object
        Dim outNum As Integer

        Dim data(5) As String
        Dim db As DAO.Database = MakeRecordSet.db_current

        Dim recstr As String
        Dim sdData As String
        Dim strHenrei As String
        Dim fld As DAO.Field
        Dim isTargetField As Long
        Dim adoHenreiCSV As ADODB.Recordset
        Dim bPANTB_UseP As Boolean
        Dim bPANTBW_UseP As Boolean
        Dim dbgStop1 As Integer
        Dim dbgStop2 As Integer
        Dim dbgStop3 As Integer
        Dim msgStr As String
        Dim yh As Integer

        ' num is the running counter written into NUM lines, and it carries on from one patient to
        ' the next.
        num = 1

        Dim sei9bimode_Flg As Boolean = False
        bPANTB_UseP = False
        bPANTBW_UseP = False

        ' The Pantb files are not opened for target "EF". Each pair is flagged for use only when
        ' both of its files open and get their index, and that flag later decides which files
        ' EndFunc closes.
        If UseHenrei And (targetRECORD <> "EF") Then
            '返戻
            mypantb = PantbWrapper.CreatePantb
            llPos = mypantb.opendb("hrhd.dbf", "hrhd.ndx")
            ' The code treats a False result from opendb as the signal to go on. If the second
            ' file of the pair does not open, the first one is closed again, so the flag stays
            ' False and nothing from this pair stays open.
            If llPos = False Then
                llPos = mypantb.attachindex("hrhd.ndx")
                'PantbP 
                myPantbP = PantbWrapper.CreatePantb()
                llPos = myPantbP.opendb("hrms.dbf", "hrms.ndx")
                If llPos = False Then
                    llPos = myPantbP.attachindex("hrms.ndx")
                    bPANTB_UseP = True
                Else
                    llPos = mypantb.closedb
                End If
            End If
            'PANTBW
            w_myPantb = PantbWrapper.CreatePantb
            llPos = w_myPantb.opendb("hrshd.dbf", "hrshd.ndx")
            If llPos = False Then
                llPos = w_myPantb.attachindex("hrshd.ndx")
                'PantbP 
                w_myPantbP = PantbWrapper.CreatePantb
                llPos = w_myPantbP.opendb("hrsms.dbf", "hrsms.ndx")
                If llPos = False Then
                    llPos = w_myPantbP.attachindex("hrsms.ndx")
                    bPANTBW_UseP = True
                Else
                    llPos = w_myPantb.closedb
                End If
            End If
        End If
        ' openByMaste runs once before the loop. The HaisiByoumei routines may depend on what it
        ' opens.
        Call openByMaste()
        intKanjaNo = 0
        actNum = 0
        If rs_hdr.RecordCount <> 0 Then

            rs_hdr.MoveFirst()
            While Not rs_hdr.EOF
                intKanjaNo = intKanjaNo + 1
                If rs_hdr.Fields("kanja").Value = 76666 Then
                    dbgStop1 = 0
                End If
                sql_str = "SELECT * FROM " & MsDBName _
                        & " WHERE (SEMONTH = " & rs_hdr.Fields("semonth").Value _
                        & " AND SIMONTH = " & rs_hdr.Fields("SIMONTH").Value _
                        & " AND KIKAN = " & rs_hdr.Fields("kikan").Value _
                        & " AND KANJA = " & rs_hdr.Fields("kanja").Value _
                        & " AND PAPERID = " & rs_hdr.Fields("paperid").Value _
                        & " AND HOHDL = " & rs_hdr.Fields("hohdl").Value _
                        & " AND ROHDL = " & rs_hdr.Fields("ROHDL").Value _
                        & " AND KO1HDL = " & rs_hdr.Fields("ko1hdl").Value _
                        & " AND KO2HDL = " & rs_hdr.Fields("ko2hdl").Value
                If targetRECORD <> "" Then
                    ' Double quotes inside targetRECORD are doubled so they stay within the quoted
                    ' literal. For example, RE becomes AND RECORD = "RE".
                    sql_str = sql_str + " AND RECORD = " & """" & Replace(targetRECORD, """", """""") & """"
                End If

                sql_str = sql_str & " AND JOB <> ""NON"") ORDER BY NUM;"
                'レコードセットの定義
                rsMondth = db.OpenRecordset(sql_str)
                'レコード件数が0以上の時、MoveLast()を実行する。
                If rsMondth.RecordCount <> 0 Then
                    rsMondth.MoveLast()
                End If
                isTargetField = 0

                ' Header tables may not have a YOMI field. When it is missing, furigana is not
                ' assigned and keeps the value from an earlier patient.
                For Each fld In rs_hdr.Fields
                    If fld.Name = "YOMI" Then
                        isTargetField = 1
                    End If
                Next
                If isTargetField Then
                    furigana = ImportFromDB.TrimChar(Trim(rs_hdr.Fields("yomi").Value), "'")
                End If
                If rsMondth.RecordCount <> 0 Then
                    Try
                        rsMondth.MoveFirst()
                        ' The keys for the extra return-claim lines come from the first detail
                        ' row. targetKey joins the HexIndex results for hohdl and paperid, each
                        ' called with 2.
                        If UseHenrei Then
                            kanja = rsMondth.Fields("kanja").Value
                            simonth = rsMondth.Fields("SIMONTH").Value
                            targetKey = Henrei.HexIndex(CInt(Val(rsMondth.Fields("hohdl").Value)), 2) _
                                      & Henrei.HexIndex(CInt(Val(rsMondth.Fields("paperid").Value)), 2)
                        End If
                        strHenrei = ""
                        ' If both Pantb pairs are open, both calls run and receive the same
                        ' adoHenreiCSV and strHenrei variables. The second call therefore sees
                        ' what the first one left in them.
                        If bPANTB_UseP And UseHenrei And rs_hdr.Fields("SEI9BIMODE").Value = 2 Then
                            createHenreiRecordSet(mypantb, myPantbP, simonth, kanja, targetKey, adoHenreiCSV, strHenrei)
                        End If
                        If bPANTBW_UseP And UseHenrei And rs_hdr.Fields("SEI9BIMODE").Value = 2 Then
                            createHenreiRecordSet(w_myPantb, w_myPantbP, simonth, kanja, targetKey, adoHenreiCSV, strHenrei)
                        End If
                        recstr = ""
                        ' Text in recstr grows across rows. AND rows only add to it, so the next
                        ' WRT or NUM row writes the combined line.
                        While Not rsMondth.EOF
                            data(0) = Trim(rsMondth.Fields("data0").Value)
                            data(1) = Trim(rsMondth.Fields("Data1").Value)
                            data(2) = Trim(rsMondth.Fields("Data2").Value)
                            data(3) = Trim(rsMondth.Fields("Data3").Value)
                            Select Case rsMondth.Fields("JOB").Value
                                Case "WRT"
                                    If Left(data(0), 2) = "CO" Then
                                        sdData = data(1)
                                        ' A CO row is skipped when data1 is longer than 3
                                        ' characters and starts with an apostrophe, CR, LF and
                                        ' apostrophe (codes 39, 13, 10, 39). Skipping jumps
                                        ' straight to MoveNext, so recstr is not cleared.
                                        If Len(sdData) > 3 AndAlso (Asc(Mid(sdData, 1, 1)) = 39 And Asc(Mid(sdData, 2, 1)) = 13 And Asc(Mid(sdData, 3, 1)) = 10 And Asc(Mid(sdData, 4, 1)) = 39) Then
                                            GoTo NextRec
                                        End If
                                        ' A CO row whose data0 contains 810000001 is also skipped
                                        ' when data1 is shorter than 3 characters.
                                        If InStr(data(0), "810000001") <> 0 And Len(sdData) < 3 Then
                                            GoTo NextRec
                                        End If
                                    End If
                                    recstr = recstr & data(0) & data(1) & data(2) & data(3)
                                    If recstr.Contains("Ｃａ") Then
                                        dbgStop2 = 0
                                    End If
                                    ' For RE lines in return-claim mode, targetKey is passed to
                                    ' SetCSValue with position 20. A non-empty strHenrei from
                                    ' createHenreiRecordSet is then passed with position 18.
                                    If rsMondth.Fields("record").Value = "RE" And UseHenrei Then
                                        recstr = SetCSValue(recstr, targetKey, 20)
                                        If strHenrei <> "" Then
                                            recstr = SetCSValue(recstr, strHenrei, 18)
                                        End If
                                    End If
                                    WriteHeaderAndEndRecord.rcdstr = rsMondth.Fields("record").Value
                                    WriteHeaderAndEndRecord.numstr = rsMondth.Fields("kanja").Value
                                    If Left(recstr, 2) = "IY" Then
                                        recstr = ConvertExceptionalUnit(recstr, rs_hdr.Fields("SIMONTH").Value)
                                    End If
                                    If Left(recstr, 2) = "SY" AndAlso OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") > 0 Then
                                        If fBY_KIGEN Then
                                            recstr = HaisiByoumei(recstr, byoumeiCode, Trim(rsMondth.Fields("EXTRA").Value), rsMondth.Fields("SIMONTH").Value)
                                        Else
                                            recstr = HaisiByoumeiFromHB(recstr, byoumeiCode, Trim(rsMondth.Fields("EXTRA").Value), rsMondth.Fields("SIMONTH").Value)
                                        End If
                                    End If
                                    Try
                                        ' A line is left out only in "K" mode, and only when it
                                        ' matches the previous line exactly. num is then lowered
                                        ' by one, so the next NUM line reuses the counter value.
                                        ' previousRec is kept from one patient to the next.
                                        If targetRECORD <> "K" Or previousRec <> recstr Then
                                            CsvWriter.WriteToCsv(recstr)
                                        Else
                                            num = num - 1
                                        End If
                                        previousRec = recstr
                                    Catch ioe As System.IO.IOException
                                        MessageBox.Show(ioe.Message & "処理を中断します")
                                        GoTo EndFunc
                                    End Try
                                    recstr = ""
                                Case "NUM", "RE2"
                                    ' The counter goes between data0 and data1. For example, with
                                    ' num = 3 and data0 = "A,", the line starts "A,3" followed by
                                    ' data1 to data3.
                                    recstr = recstr & data(0) & num & data(1) & data(2) & data(3)
                                    If recstr.Contains("Ｃａ") Then
                                        dbgStop3 = 0
                                    End If
                                    WriteHeaderAndEndRecord.rcdstr = rsMondth.Fields("record").Value
                                    WriteHeaderAndEndRecord.numstr = rsMondth.Fields("kanja").Value
                                    If rsMondth.Fields("JOB").Value <> "RE2" AndAlso (rsMondth.Fields("record").Value = "RE" And UseHenrei) Then
                                        recstr = SetCSValue(recstr, targetKey, 20)
                                        If strHenrei <> "" Then
                                            recstr = SetCSValue(recstr, strHenrei, 18)
                                        End If
                                    End If
                                    If rsMondth.Fields("JOB").Value <> "RE2" Then
                                        Try
                                            CsvWriter.WriteToCsv(recstr)
                                        Catch ioe As System.IO.IOException
                                            MessageBox.Show(ioe.Message & "処理を中断します")
                                            GoTo EndFunc
                                        End Try
                                    End If
                                    ' byoumeiCode is the text between the positions CommaInstr
                                    ' returns for 4 and 5. For example, positions 10 and 17 give
                                    ' Mid(recstr, 11, 6).
                                    llPosS = CsvWriter.CommaInstr(4, recstr)
                                    llPosE = CsvWriter.CommaInstr(5, recstr)
                                    byoumeiCode = Mid(recstr, llPosS + 1, llPosE - llPosS - 1)
                                    ' The status label is updated only on every tenth NUM row, to
                                    ' limit UI updates. DoEvents lets the form repaint during the
                                    ' long loop.
                                    If num Mod 10 = 0 Then
                                        ImportFromDB.label_status_extImp.Text = "CSVファイルに出力中…　" & num & "件 / " & rs_hdr.RecordCount & "件中"
                                        Application.DoEvents()
                                    End If
                                    If rsMondth.Fields("JOB").Value <> "RE2" Then
                                        recstr = ""
                                    End If
                                    num = num + 1
                                Case "AND"
                                    recstr = recstr & data(0) & data(1) & data(2) & data(3)
                            End Select
NextRec:
                            rsMondth.MoveNext()
                        End While
                        ImportFromDB.label_status_extImp.Text = "CSVファイルに出力中…　" & num & "件 / " & rs_hdr.RecordCount & "件中"
                        Application.DoEvents()
                        ' Extra return-claim lines are written after all of the patient's detail
                        ' lines, ordered by their ID field. Setting adoHenreiCSV to Nothing means
                        ' the next patient's createHenreiRecordSet call starts from an empty
                        ' variable.
                        If UseHenrei And (bPANTB_UseP Or bPANTBW_UseP) And adoHenreiCSV IsNot Nothing Then
                            If adoHenreiCSV.RecordCount <> 0 Then
                                adoHenreiCSV.Sort = "ID ASC"
                                adoHenreiCSV.MoveFirst()
                                While Not adoHenreiCSV.EOF
                                    Try
                                        CsvWriter.WriteToCsv(adoHenreiCSV.Fields("rec").Value.ToString())
                                    Catch ioe As System.IO.IOException
                                        MessageBox.Show(ioe.Message & "処理を中断します")
                                        GoTo EndFunc
                                    End Try
                                    adoHenreiCSV.MoveNext()
                                End While
                            End If
                            adoHenreiCSV.Close()
                            adoHenreiCSV = Nothing
                        End If
                    Catch ex As Exception
                        ' Any other error while writing one patient is logged with that patient's
                        ' kanja value, and the loop then moves on to the next header row.
                        Recdn2khLogOut("pidnum=" & rs_hdr.Fields("kanja").Value.ToString() & " errmsg=" & ex.Message)
                    End Try
                Else
                    ' This branch runs when no detail rows match. With bNoMsg set, the patient is
                    ' skipped without asking. Answering Yes skips the patient too, and actNum
                    ' counts the patients skipped.
                    If Not ImportFromDB.bNoMsg Then
                        msgStr = If(isTargetField <> 0, Trim(rs_hdr.Fields("yomi").Value), "") & "(患者番号=" _
                                 & rs_hdr.Fields("kanja").Value _
                                 & ")の電算データが " & MsDBName & " に存在しないためこの患者の電算レセプトを出力できません。" & vbCrLf _
                                 & "YCのサポートスタッフまで連絡してください。" & vbCrLf _
                                 & "お急ぎの場合には月末計算プログラムで、この患者の診療月 = " _
                                 & ConvFDtoMultiVolume.GetNenTsukiStr(rs_hdr.Fields("SIMONTH").Value) _
                                 & " 用紙番号=" & rs_hdr.Fields("paperid").Value _
                                 & "のデータを再度計算していただくことでこの問題を回避できる可能性があります。" _
                                 & "この患者をスキップして残りの処理を続けますか？"
                        yh = MsgBox(msgStr, vbYesNo)
                        ' Choosing No returns the count written so far and jumps to EndFunc. The
                        ' open return-claim files and recordsets are still closed.
                        If yh = MsgBoxResult.No Then
                            WriteMS_DAO = num - 1
                            GoTo EndFunc
                        End If
                    End If
                    actNum = actNum + 1
                End If
                ' The detail recordset is closed and its COM reference released for every header
                ' row. Setting it to Nothing keeps EndFunc from closing it a second time.
                rs_hdr.MoveNext()
                rsMondth.Close()
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rsMondth)
                rsMondth = Nothing
            End While
            If outNum <> (num - 1) Then
                'スルー　エラー発生
            End If
        End If
        WriteMS_DAO = num - 1
' Both normal completion and the GoTo jumps reach this cleanup, so it checks each object before
' closing it.
EndFunc:
        If rsMondth IsNot Nothing Then
            rsMondth.Close()
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rsMondth)
            rsMondth = Nothing
        End If
        If adoHenreiCSV IsNot Nothing Then
            adoHenreiCSV.Close()
            adoHenreiCSV = Nothing
        End If
        If bPANTB_UseP = True Then
            mypantb.closedb()
            mypantb = Nothing
            myPantbP.closedb()
            myPantbP = Nothing
        End If
        If bPANTBW_UseP = True Then
            w_myPantb.closedb()
            w_myPantb = Nothing
            w_myPantbP.closedb()
            w_myPantbP = Nothing
        End If
ExitFunc:
    End Function
End Module
