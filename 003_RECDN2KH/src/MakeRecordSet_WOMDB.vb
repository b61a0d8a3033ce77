' Builds the filtered receipt list for one billing destination and billing month from the header
' table ImportFromDB_WOMDB.dtKhhd. Rows are first selected by month, destination and optional
' batch conditions. Each row is then checked with SearchReceiptFromSeisan, which also yields a
' SEI9BIMODE value that is stored on the row. Rows that fail the check, or that match none of the
' optional output targets, are deleted from the view. The surviving view is handed back through
' dv; an empty result instead shows a message (unless ImportFromDB.bNoMsg is set) and sets
' flag_Chudan to 1.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Module MakeRecordSet_WOMDB

    ''' <summary>
    ''' Reads an integer from an ini section and key, returning Def when the key is absent; used
    ''' below to read the SOUGOU_BYOUIN switch.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer

    ''' <summary>
    ''' Overload without output targets: it passes Nothing for targetList, so every row that passes
    ''' SearchReceiptFromSeisan is kept.
    ''' </summary>
    Public Function MakeRecordSetFromHdrDBF_WOMDB(ByRef dv As DataView, _
                            ByVal hdrdbf As String, _
                            ByVal kikan As String, _
                            ByVal semonth As String, _
                            ByVal BatchNo As String()) As Integer
        MakeRecordSetFromHdrDBF_WOMDB = MakeRecordSetFromHdrDBF_WOMDB(dv, hdrdbf, kikan, semonth, BatchNo, Nothing)
    End Function

    '  レセプトテーブルのレコードセットを作る(複数バッチ可)
    '
    '   引数：hdrDbf      : ヘッダーレイアウトDBF名称
    '         kikan       : 請求先(1:国保連合会 4:支払基金)
    '         semonth     : 請求年月
    '         BatchNo()   : バッチ番号
    '         targetList  : 出力対象
    '   結果：dv
    Public Function MakeRecordSetFromHdrDBF_WOMDB(ByRef dv As DataView, _
                            ByVal hdrdbf As String, _
                            ByVal kikan As String, _
                            ByVal semonth As String, _
                            ByVal BatchNo As String(), _
                            ByVal targetList As RecdnOutTarget()) As Integer

        Dim shinryoyeam As String
        Dim intBoolCodeYokaja As Integer
        Dim intCode As Integer
        Dim rsHen As DataView
        Dim i As Integer
        Dim clCount As Integer
        Dim rsTemp As DataView
        Dim strFilt, strSort As String
        Dim intRet As Integer

        Dim shuhoken As String
        Dim blnHandi As Boolean
        Dim strByoinID As String
        Dim intBoolCodeYokaja2 As Integer
        Dim SEI9BIMODE As Integer
        Dim intTarget As Integer

        ' A nonzero value enables the SHINRYOCODE handling: rows are sorted by SHINRYOCODE first,
        ' and odd PAPERID rows use SHINRYOCODE in place of BYOINID.
        intBoolCodeYokaja = DRSGetProfileInt( _
                "drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)

        ' 編集後の結果を格納するためのレコードセットを準備する
        strFilt = "SEMONTH = '" & semonth & "' AND KIKAN = '" & kikan & "'"
        ' Each non-empty BatchNo element is pasted in verbatim as a filter expression, and the
        ' elements are joined with OR, e.g. {"c1","c2"} gives "... AND (c1 OR c2)". The clause is
        ' added only when the first element is non-empty, and BatchNo must hold at least one
        ' element or BatchNo(0) throws.
        If BatchNo(0) <> "" Then
            strFilt = strFilt & " AND ("
            For i = 0 To UBound(BatchNo)
                If BatchNo(i) <> "" Then
                    If i <> 0 Then
                        strFilt = strFilt & " OR "
                    End If
                    strFilt = strFilt & BatchNo(i)
                End If
            Next
            strFilt = strFilt & ")"
        End If
        strSort = "KANJA,PAPERID,HOHDL,ROHDL,KO1HDL,KO2HDL"
        If intBoolCodeYokaja <> 0 Then
            strSort = "SHINRYOCODE," & strSort
        End If

        '各レコードにSEI9BIMODEを追加
        ImportFromDB_WOMDB.dtKhhd.Columns.Add("SEI9BIMODE")
        ' CurrentRows keeps deleted rows out of the view, so each Delete below shrinks
        ' rsTemp.Count and shifts later rows down by one index.
        rsTemp = New DataView(ImportFromDB_WOMDB.dtKhhd, strFilt, strSort, DataViewRowState.CurrentRows)

        ' 請求先・請求月に該当するレコードがない場合は処理を中断する
        If rsTemp.Count = 0 Then
            If ImportFromDB.bNoMsg = False Then
                MsgBox("指定した請求先（国保連合会、支払基金）、請求月に該当するレコードがありません。月末計算処理で指定した請求先、請求月のレセ電算請求データを作成してください。" & Chr(13) & Chr(10) & "処理を中断します。")
            End If
            flag_Chudan = 1
            Exit Function
        Else
            Call TimeCounter.StartTimer(7, "SearchReceiptFromSeisan")
            ' The upper bound is evaluated once at loop start, but rows are deleted inside the
            ' loop; the guard and the index decrements after each Delete keep clCount within the
            ' shrinking view.
            For clCount = 0 To rsTemp.Count - 1
                If clCount = rsTemp.Count Then
                    Exit For
                End If
                shuhoken = GetShuhoken(rsTemp(clCount).Item("hohdl"), rsTemp(clCount).Item("ko1hdl"))
                '自立の場合
                If rsTemp(clCount).Item("ko1hdl") = "0" Then
                    blnHandi = True
                Else
                    blnHandi = False
                End If
                strByoinID = rsTemp(clCount).Item("byoinid")
                intBoolCodeYokaja2 = 0
                ' The Integer setting is combined with the Boolean by bitwise And; since True is
                ' -1, any nonzero setting with an odd PAPERID gives a nonzero (true) result, e.g.
                ' setting 1 and PAPERID 3 give 1 And -1 = 1.
                If intBoolCodeYokaja And ((rsTemp(clCount).Item("paperid") Mod 2) = 1) Then
                    ' dv is read here before it is assigned, so the caller must pass a DataView
                    ' whose Table is set; the SHINRYOCODE swap happens only when that table has a
                    ' SHINRYOKA field.
                    If (GetShinryoCode.CheckField(dv.Table, "SHINRYOKA")) Then
                        strByoinID = rsTemp(clCount).Item("SHINRYOCODE")
                        intBoolCodeYokaja2 = 1
                    End If

                End If
                ' Reset for every row; after the search, a nonzero intTarget makes the PaperID
                ' target test compare against intTarget instead of the row's PAPERID.
                intTarget = 0   'ターゲット順(バッチ時)
                intRet = SearchReceiptFromSeisan(rsTemp(clCount).Item("kanja"), _
                                                 rsTemp(clCount).Item("semonth"), _
                                                 rsTemp(clCount).Item("paperid"), _
                                                 shuhoken, _
                                                 strByoinID, _
                                                 rsTemp(clCount).Item("SIMONTH"), intBoolCodeYokaja2, intTarget, SEI9BIMODE, blnHandi)

                ' Written before the result is examined, so the value is set even on rows that are
                ' deleted just after.
                rsTemp(clCount).Item("SEI9BIMODE") = SEI9BIMODE

                ' A zero result drops the row. Decrementing clCount makes the next iteration
                ' revisit the same index, which now holds the following row, and the exit handles
                ' deletion of the last row.
                If intRet = 0 Then
                    rsTemp.Delete(clCount)
                    If clCount = rsTemp.Count Then
                        Exit For
                    Else
                        clCount = clCount - 1
                    End If
                Else
                    If Not targetList Is Nothing Then
                        Dim blnOutFlg As Boolean
                        blnOutFlg = False
                        For Each targOut As RecdnOutTarget In targetList
                            Dim tagetSIMonth As String

                            ' Converts the target's year and month into the SIMONTH string form:
                            ' 2020/3 gives 202003 ≥ 201905, so "5" & "02" & "03" = "50203"; 2019/4
                            ' gives 201904, so "4" & "31" & "04" = "43104". A zero year matches
                            ' any month.
                            If targOut.ShinryoYear = 0 Then
                                tagetSIMonth = "40000"
                            Else
                                If targOut.ShinryoYear * 100 + targOut.ShintyoMonth >= 201905 Then
                                    tagetSIMonth = 5 & (targOut.ShinryoYear - 2018).ToString("00") & targOut.ShintyoMonth.ToString("00")
                                Else
                                    tagetSIMonth = 4 & (targOut.ShinryoYear - 1988).ToString("00") & targOut.ShintyoMonth.ToString("00")
                                End If
                            End If

                            ' A row is kept when at least one target matches it; within a target,
                            ' a zero in ShinryoYear, Pidnum or PaperID acts as a wildcard for that
                            ' field.
                            If (targOut.ShinryoYear = 0 Or tagetSIMonth = rsTemp(clCount).Item("SIMONTH")) _
                                AndAlso _
                               ((targOut.Pidnum = 0 Or targOut.Pidnum = rsTemp(clCount).Item("KANJA")) _
                               And _
                               (targOut.PaperID = 0 Or (intTarget = 0 And targOut.PaperID = rsTemp(clCount).Item("PAPERID")) _
                                  Or (intTarget <> 0 And targOut.PaperID = intTarget))) Then
                                blnOutFlg = True
                                Exit For
                            End If
                        Next
                        If blnOutFlg = False Then
                            rsTemp.Delete(clCount)
                            If clCount = rsTemp.Count Then
                                Exit For
                            Else
                                clCount = clCount - 1
                            End If
                        End If
                    End If
                End If
            Next
            pantb_searchreceipt = Nothing
            Call TimeCounter.EndTimer(7)
            ' The checks can remove every row, so the empty case is tested again after the loop,
            ' with the same message and abort flag.
            If rsTemp.Count = 0 Then
                If ImportFromDB.bNoMsg = False Then
                    MsgBox("指定した請求先（国保連合会、支払基金）、請求月に該当するレコードがありません。月末計算処理で指定した請求先、請求月のレセ電算請求データを作成してください。" & Chr(13) & Chr(10) & "処理を中断します。")
                End If
                flag_Chudan = 1
                Exit Function
            Else
                ' dv receives the filtered view only on success; on either abort path it is left
                ' unchanged.
                dv = rsTemp
                MakeRecordSetFromHdrDBF_WOMDB = intCode
            End If
        End If

    End Function

End Module
