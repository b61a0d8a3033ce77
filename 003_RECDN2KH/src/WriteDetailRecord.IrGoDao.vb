' Writes migration records to CSV through CsvWriter, reading DAO recordsets from the shared
' db_current database. WriteIR_YK_DAO picks one header row, queries that row's IR/YK detail rows
' and writes them as one concatenated line. WriteGO_DAO walks every header row and writes a GO
' footer holding a person count and a point total. Both set the module-level rcdstr before
' writing. The private helpers fill the honkazTbl pair map, classify a paper ID against the kokuho
' and shaho lists, and compare insurer numbers looked up in hokname.dbf.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Collections.Generic

Partial Module WriteDetailRecord


    '********************************************************************************
    '*機能     ：   D/B移行用験者データの作成を行う
    '********************************************************************************

    Public Function WriteIR_YK_DAO(ByRef rs_hdr As DAO.Recordset, ByVal MsDBName As String, ByVal KokuhoShahoRousai As Integer)

        ' Uses the module-level connection, so the MsDBName table must exist in db_current.
        Dim db As DAO.Database = db_current
        Dim rs_dtl As DAO.Recordset = Nothing
        Dim sql As String
        Dim DtlData(5) As String
        Dim i, temnum As Integer
        Dim YkData As String

        Dim MaxSImonth As String


        ' With an empty header recordset rs_dtl stays Nothing, and the check below leaves the
        ' function before any write.
        If rs_hdr.RecordCount <> 0 Then
            rs_hdr.MoveFirst()

            If KokuhoShahoRousai = enumRousaiYoushiShurui.IS_ROUSAI Then
                ' 開始請求年月の最も大きいレコードを探してそこからスタートする

                MaxSImonth = rs_hdr.Fields("SIMONTH").Value
                ' i counts the rows visited and temnum remembers the index of the largest SIMONTH.
                ' Because the comparison is strict, a tie keeps the earlier row. For example,
                ' SIMONTH values 202301, 202305 and 202303 give temnum 1.
                i = 0
                temnum = 0
                Do Until rs_hdr.EOF
                    If Val(MaxSImonth) < Val(rs_hdr.Fields("SIMONTH").Value) Then
                        MaxSImonth = rs_hdr.Fields("SIMONTH").Value
                        temnum = i
                    End If
                    i = i + 1

                    rs_hdr.MoveNext()
                Loop


                ' Moves the cursor back to the chosen row: temnum 1 means one MoveNext from the
                ' first row. For other form types the cursor stays on the first row.
                rs_hdr.MoveFirst()
                For i = 0 To (temnum - 1)
                    rs_hdr.MoveNext()
                Next

            End If


            ' The key values of the current header row go into the query unquoted, so the database
            ' reads them as numeric literals.
            sql = "SELECT * FROM " & MsDBName & _
            " WHERE " & _
            "(SEMONTH = " & rs_hdr.Fields("semonth").Value & _
            " AND SIMONTH = " & rs_hdr.Fields("SIMONTH").Value & _
            " AND KIKAN = " & rs_hdr.Fields("kikan").Value & _
            " AND PAPERID = " & rs_hdr.Fields("paperid").Value & _
            " AND KANJA = " & rs_hdr.Fields("KANJA").Value & _
            " AND (RECORD = ""IR"" OR RECORD = ""YK"")) ORDER BY KANJA;"

            rs_dtl = db.OpenRecordset(sql)

        End If

        If rs_dtl Is Nothing Then
            Exit Function
        End If


        ' Only the first matching detail row is read and written, because there is no loop over
        ' rs_dtl.
        If rs_dtl.RecordCount <> 0 Then

            DtlData(0) = Trim(rs_dtl.Fields("data0").Value)
            DtlData(1) = Trim(rs_dtl.Fields("Data1").Value)
            DtlData(2) = Trim(rs_dtl.Fields("Data2").Value)
            DtlData(3) = Trim(rs_dtl.Fields("Data3").Value)

            ' The four trimmed columns are joined with no separator between them.
            YkData = DtlData(0) & _
            DtlData(1) & _
            DtlData(2) & _
            DtlData(3)

            ' Sets the module-level record type and patient number for the code that runs after
            ' this call.
            rcdstr = rs_dtl.Fields("record").Value
            numstr = rs_dtl.Fields("kanja").Value
            'ユーザー権の元に書き込む
            Try
                CsvWriter.WriteToCsv(YkData)

            Catch ex As System.IO.IOException
                MessageBox.Show(ex.Message & "処理を中断します")
                ' Closes rs_dtl and, as WriteIR_YK does, returns the IOException itself.
                rs_dtl.Close()
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rs_dtl)
                Return ex
            End Try

            ' Closes and releases rs_dtl on every path, including when no detail row matched.
            rs_dtl.Close()
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rs_dtl)

        Else
            rs_dtl.Close()
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rs_dtl)
        End If

    End Function

    '********************************************************************************
    '*機能     ：   被保険者一人当たりのフッターレコードの設定を行う
    '********************************************************************************

    Public Function WriteGO_DAO(ByRef rs_hdr As DAO.Recordset)

        Dim honninGO, TEKIYO_RYO_G0_OUT As Long
        Dim goData(5) As String
        Dim GoList As String

        honninGO = 0
        TEKIYO_RYO_G0_OUT = 0

        goData(0) = "GO"

        ' The count and the total start at zero, so an empty recordset still writes the footer
        ' "GO,0,0,99".
        If rs_hdr.RecordCount <> 0 Then
            rs_hdr.MoveFirst()
            Do Until rs_hdr.EOF

                '本家合計
                If CBool(rs_hdr.Fields("hohdl").Value Or rs_hdr.Fields("ROHDL").Value) Then
                    honninGO = honninGO + 1
                End If

                '家族合計
                If CBool(rs_hdr.Fields("ko1hdl").Value) Then
                    honninGO = honninGO + 1
                End If
                If CBool(rs_hdr.Fields("ko2hdl").Value) Then
                    honninGO = honninGO + 1
                End If
                If CBool(rs_hdr.Fields("KO3HDL").Value) Then
                    honninGO = honninGO + 1
                End If

                '点数合計
                If CBool(rs_hdr.Fields("ROHDL").Value) Then
                    TEKIYO_RYO_G0_OUT = TEKIYO_RYO_G0_OUT + rs_hdr.Fields("ROTEN").Value
                Else
                    If CBool(rs_hdr.Fields("hohdl").Value) Then
                        TEKIYO_RYO_G0_OUT = TEKIYO_RYO_G0_OUT + rs_hdr.Fields("HOTEN").Value
                    Else

                        If CBool(rs_hdr.Fields("ko1hdl").Value) Then
                            If CBool(rs_hdr.Fields("KO3HDL").Value And rs_hdr.Fields("KO3TEN").Value <> 0) Then
                                TEKIYO_RYO_G0_OUT = TEKIYO_RYO_G0_OUT + rs_hdr.Fields("KO3TEN").Value

                            Else
                                TEKIYO_RYO_G0_OUT = TEKIYO_RYO_G0_OUT + rs_hdr.Fields("KO1TEN").Value

                            End If

                        End If

                    End If

                End If

                rs_hdr.MoveNext()

            Loop

        End If

        goData(1) = honninGO
        goData(2) = TEKIYO_RYO_G0_OUT
        goData(3) = CStr(99)

        ' Produces a line such as "GO,3,1250,99", where the last field is always 99.
        GoList = goData(0) & _
        "," & goData(1) & _
        "," & goData(2) & _
        "," & goData(3)


        rcdstr = "GO"

        'ユーザー権の元に書き込む
        Try
            CsvWriter.WriteToCsv(GoList)

        Catch ex As System.IO.IOException
            MessageBox.Show(ex.Message & "処理を中断します")
        End Try

    End Function


    ''' <summary>
    ''' Builds a new dictionary on every call, so repeated calls do not hit Add's duplicate-key
    ''' exception. Each key maps to its partner and back, for example 1↔37 and 3↔5.
    ''' </summary>
    Private Sub InitHonkazTbl()
        honkazTbl = New Dictionary(Of Integer, Integer)
        honkazTbl.Add(1, 37)
        honkazTbl.Add(2, 38)
        honkazTbl.Add(37, 1)
        honkazTbl.Add(38, 2)
        honkazTbl.Add(3, 5)
        honkazTbl.Add(4, 6)
        honkazTbl.Add(5, 3)
        honkazTbl.Add(6, 4)
        honkazTbl.Add(19, 21)
        honkazTbl.Add(20, 22)
        honkazTbl.Add(21, 19)
        honkazTbl.Add(22, 20)
        honkazTbl.Add(23, 25)
        honkazTbl.Add(24, 26)
        honkazTbl.Add(25, 23)
        honkazTbl.Add(26, 24)
        honkazTbl.Add(41, 43)
        honkazTbl.Add(42, 44)
        honkazTbl.Add(43, 41)
        honkazTbl.Add(44, 42)
    End Sub

    Private Function GetYoushiShurui(ByVal paperid As Integer)
        Dim tempid As Integer
        ' The kokuho list is checked first, so an ID found in both lists is classified as kokuho.
        ' Each element is compared with the ID itself and with the ID returned by
        ' PA_GetSamePaperID.
        For Each tempid In kokuhoPaperList
            If tempid = paperid Or tempid = PA_GetSamePaperID(paperid) Then
                Return enumRousaiYoushiShurui.IS_KOKUHO
            End If
        Next
        For Each tempid In shahoPaperList
            If tempid = paperid Or tempid = PA_GetSamePaperID(paperid) Then
                Return enumRousaiYoushiShurui.IS_SHAHO
            End If
        Next
        Return enumRousaiYoushiShurui.IS_OTHERS
    End Function

    Private Function IsSameHokenshaBango(ByVal pidnum As Integer, ByVal hdl1 As Integer, ByVal hdl2 As Integer) As Boolean
        Dim search As String
        Dim kensuu As Integer
        Dim fields As String
        Dim hobang1 As String
        Dim hobang2 As String

        ' The global table object is opened and closed within this one call.
        Dim pantb As Object = PantbWrapper.GetGlobalPantb

        pantb.OpenDB("hokname.dbf", "hokname.ndx")
        pantb.AttachIndex("hokname.ndx")

        ' The search key is built from pidnum and one handle, and HO_NO is read from the record
        ' that Select returns. The second lookup repeats this for hdl2.
        search = "0x" & HexIndex(pidnum, 6) & HexIndex(hdl1, 2)

        pantb.SetKeyValueAndKeyLength(search, 4)
        kensuu = pantb.Select(1)
        fields = pantb.GetFields
        hobang1 = PantbWrapper.GetFieldValue("HO_NO", fields)

        search = "0x" & HexIndex(pidnum, 6) & HexIndex(hdl2, 2)

        pantb.SetKeyValueAndKeyLength(search, 4)
        kensuu = pantb.Select(1)
        fields = pantb.GetFields
        hobang2 = PantbWrapper.GetFieldValue("HO_NO", fields)

        pantb.CloseDB()

        ' Compares the two HO_NO values as strings.
        Return (hobang1 = hobang2)
    End Function

    Private Function IsSameShuhoken(ByVal pidnum As Integer, ByVal hdl1 As Integer, ByVal hdl2 As Integer) As Boolean
        ' Equal handles return True without opening hokname.dbf.
        If hdl1 = hdl2 Then
            Return True
        End If
        If IsSameHokenshaBango(pidnum, hdl1, hdl2) Then
            Return True
        End If
        Return False
    End Function

    Private Sub LogH(ByVal str As String)
    End Sub


End Module
