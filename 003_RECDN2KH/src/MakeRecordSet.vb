' Builds the list of header rows to export for a billing month. Each builder selects rows from a
' header table in a Jet database, either through OleDb into a DataTable or through DAO on
' db_current into a Recordset. It keeps a row only if SearchReceiptFromSeisan finds a matching
' claim record in seisan.dbf, using the shared table object held in pantb_searchreceipt. Rows with
' no match, rows outside an optional target list, and rows cut by paper ID parity or billing-kind
' filters are removed, and rows get a SEI9BIMODE value taken from the matched record. Helper
' functions turn era-coded GYYMM month strings into the numeric month keys and fixed-width hex key
' strings the index search needs, and parse sizes and values out of the table object's text
' output. When nothing remains, a builder sets ch_ErrorCheckMain.flag_Chudan to 1 and returns 0.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DAO
Imports System.Data.OleDb

Module MakeRecordSet

    ''' <summary>
    ''' Mode value for MakeComehInt that makes the month index one lower (minus 2 instead of minus
    ''' 1); SearchReceiptFromSeisan uses it for the claim-month part of the search key.
    ''' </summary>
    Public Const SEIKYU_COMEH As Integer = 1
    ''' <summary>
    ''' Table object shared by every SearchReceiptFromSeisan call. It is fetched from
    ''' PantbWrapper.GetGlobalPantb when Nothing, and reset to Nothing after each builder loop and
    ''' whenever a key search finds nothing, so the next call fetches it again.
    ''' </summary>
    Public pantb_searchreceipt As Object
    ''' <summary>
    ''' Database the _DAO builders open their recordsets on; it must be assigned before those
    ''' builders run.
    ''' </summary>
    Public db_current As DAO.Database
    ''' <summary>
    ''' Reads an integer setting from an ini file, returning Def when absent; the builders call it
    ''' with default 0 to decide whether SHINRYOCODE leads the sort order.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer
    ''' <summary>
    ''' Maps a paper ID to another paper ID; the target-list check also accepts a row when this
    ''' result for seiguroup equals the target's PaperID.
    ''' </summary>
    Private Declare Function PA_GetSamePaperID Lib "SBFutan.dll" Alias "SBF_PA_GetSamePaperID" (ByVal paperid As Integer) As Integer

    ''' <summary>
    ''' Overload without a target list: it passes Nothing, so every row that SearchReceiptFromSeisan
    ''' matches is kept.
    ''' </summary>
    Public Function MakeRecordSetFromHdrDBF(ByRef dt As DataTable, ByVal hdrdbf As String, ByVal kikan As String, ByVal semonth As String, ByVal semonthHeisei As String, ByVal BatchNo() As String, ByVal kantokusho As String) As Integer
        Return MakeRecordSetFromHdrDBF(dt, hdrdbf, kikan, semonth, semonthHeisei, BatchNo, Nothing, kantokusho)
    End Function

    '労災レセプトの有無を確認するため、対象月の傷病保険者番号のリストを作成する処理
    Public Function MakeRousaiJigyoshoList(ByVal msdbf As String, ByVal semonth As String) As Integer()
        Dim jigyoshoIDList As New List(Of Integer)
        Return jigyoshoIDList.ToArray
    End Function

    ''' <summary>
    ''' Loads header rows into dt through OleDb, then prunes dt in place. The return value stays 0
    ''' whether rows remain or not, so callers read the outcome from dt and
    ''' ch_ErrorCheckMain.flag_Chudan. A row passes the month test if SEMONTH equals either semonth
    ''' or semonthHeisei.
    ''' </summary>
    Public Function MakeRecordSetFromHdrDBF(ByRef dt As DataTable, ByVal hdrdbf As String, ByVal kikan As String, ByVal semonth As String, ByVal semonthHeisei As String, ByVal BatchNo() As String, ByVal targetList As RecdnOutTarget(), ByVal kantokusho As String) As Integer
        Const inifilename As String = "drs.ini"
        Const AppName As String = "madoguchi"
        Const KeyName As String = "SOUGOU_BYOUIN"
        Dim ret As Integer

        'for ADO -----
        Dim i As Integer
        Dim sqlstr1 As String
        Dim sqlstr2 As String
        Dim sqlstr3 As String
        Dim connectionString As String
        Dim shuhokenstr As String
        Dim shinryokaStr As String
        Dim recnum As Integer
        Dim dr As DataRowCollection

        Dim flagIsSougousyogai As Boolean 'CB0FとCA6E以外の総合病院を示す
        Dim seiguroup As Integer
        Dim paperIDUpdateNum As Integer
        Dim sei9biModeNum As Integer
        Dim jdgTargetList As Boolean
        Dim targetdata As RecdnOutTarget
        Dim targetsimonth As String

        ' Default 0 means the setting is off when missing; any non-zero value turns on the
        ' SHINRYOCODE ordering and the odd-paper-ID hospital lookup below.
        Dim IsUseShinryoCode As Integer = DRSGetProfileInt(inifilename, AppName, KeyName, 0)

        sqlstr2 = "SELECT * FROM " & hdrdbf
        ' The values are spliced in without quotes, so semonth, semonthHeisei and kikan must
        ' already be valid numeric SQL literals.
        sqlstr3 = " WHERE ((SEMONTH = " & semonth & " OR SEMONTH = " & semonthHeisei & ") AND KIKAN = " & kikan & ")"

        '過渡処理
        If kantokusho <> "" Then
            ' Double quotes inside kantokusho are doubled so the value stays one Jet string
            ' literal.
            sqlstr3 = sqlstr3 & " AND (TEISHUTU = """ & Replace(kantokusho, """", """""") & """)"
        End If

        ' Each BatchNo entry is a ready-made SQL condition joined by OR. The whole filter is
        ' skipped when the first entry is empty, and empty later entries are skipped; example
        ' {"c1","","c2"} gives " AND (c1 OR c2)".
        If BatchNo(0) <> "" Then
            sqlstr3 = sqlstr3 & " AND ("
            For i = 0 To UBound(BatchNo)
                If BatchNo(i) <> "" Then
                    If i <> 0 Then sqlstr3 = sqlstr3 & " OR "
                    sqlstr3 = sqlstr3 & BatchNo(i)
                End If
            Next
            sqlstr3 = sqlstr3 & ")"
        End If
        sqlstr1 = "KANJA,PAPERID,HOHDL,ROHDL,KO1HDL,KO2HDL"

        '医RECより汎用を優先するため着順制御項目を一番にもってくる
        If IsUseShinryoCode <> 0 Then
            sqlstr1 = "SHINRYOCODE," & sqlstr1
        End If

        ' With the ini flag on, the clause becomes " ORDER BY
        ' SHINRYOCODE,KANJA,PAPERID,HOHDL,ROHDL,KO1HDL,KO2HDL".
        sqlstr1 = " ORDER BY " & sqlstr1

        sqlstr3 = sqlstr2 & sqlstr3 & sqlstr1 & ";"

        ' Fixed database path, the same Jet file used by the DPC builder and DelTblAllRecEx.
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        Using cn As New OleDbDataAdapter(sqlstr3, connectionString)
            Dim ds As New DataSet
            cn.Fill(ds, "HdrDBF")
            dt = ds.Tables(0)
            dr = dt.Rows
            ' Columns.Add with only a name creates a String column, so the integer mode written
            ' later is stored as text.
            dt.Columns.Add("SEI9BIMODE")

            recnum = dr.Count
            ' Empty result: the notice is shown unless bNoMsg is set, the run is flagged to stop,
            ' and 0 is returned.
            If recnum = 0 Then
                If bNoMsg = False Then
                    VB.MsgBox("指定した請求先（国保連合会、支払基金）、" & "請求月に該当するレコードがありません。" & "月末計算処理で指定した請求先、請求月のレセ電算請求データを作成してください。" & vbCrLf & "処理を中断します。")
                End If
                ch_ErrorCheckMain.flag_Chudan = 1
                Return ret
            Else

                ' Timer 7 brackets the whole search loop; SearchReceiptFromSeisan uses timers 8 to
                ' 13 inside it.
                Call TimeCounter.StartTimer(7, "SearchReceiptFromSeisan")
                ' The upper bound is fixed when the loop starts while rows are removed inside it,
                ' so the check on the next line ends the loop once i reaches the shrunken count.
                For i = 0 To dr.Count - 1
                    If i = dr.Count Then Exit For
                    ' When hohdl is "0", GetShuhoken substitutes ko1hdl as the payer key for the
                    ' search.
                    shuhokenstr = GetShuhoken(dr.Item(i).Item("hohdl"), dr.Item(i).Item("ko1hdl"))

                    flagIsSougousyogai = False

                    ' The same hohdl "0" case is passed to SearchReceiptFromSeisan as bOnlyKouhi,
                    ' which skips claim records whose point value works out to 1.
                    If dr.Item(i).Item("hohdl") = "0" Then
                        flagIsSougousyogai = True
                    End If

                    ' The hospital ID defaults to byoinid; for odd paper IDs with the ini flag on,
                    ' it is replaced by SHINRYOCODE and the hospital comparison in the search is
                    ' turned on.
                    shinryokaStr = dr.Item(i).Item("byoinid")

                    paperIDUpdateNum = 0
                    ' IsUseShinryoCode is an Integer combined bitwise with a Boolean (True is -1),
                    ' so the test holds when the flag is non-zero and the paper ID is odd.
                    If IsUseShinryoCode And ((dr.Item(i).Item("paperid") Mod 2) = 1) Then
                        'シナコード方式、入院レセプト
                        If CheckField(dt, "SHINRYOKA") Then

                            shinryokaStr = dr.Item(i).Item("SHINRYOCODE")

                            ' Passed as isSougou, this makes SearchReceiptFromSeisan reject claim
                            ' records whose SE_HOSP differs from shinryokaStr.
                            paperIDUpdateNum = 1
                        End If
                    End If

                    ' Reset before each search because SearchReceiptFromSeisan writes its ByRef
                    ' outputs only on a match. The call passes paperIDUpdateNum as isSougou,
                    ' seiguroup as henkouPaperId and sei9biModeNum as sei9biMode.
                    seiguroup = 0
                    sei9biModeNum = 0

                    '請求テーブルからレセプトを抽出し、レコードセットに格納
                    '２回まわして、１回目に数が残らなかったら２回目の検索へ。
                    recnum = SearchReceiptFromSeisan(dr.Item(i).Item("kanja"), dr.Item(i).Item("semonth"), dr.Item(i).Item("paperid"), shuhokenstr, shinryokaStr, dr.Item(i).Item("SIMONTH"), paperIDUpdateNum, seiguroup, sei9biModeNum, flagIsSougousyogai)
                    ' Written before the keep-or-remove decision, so it is also set on rows
                    ' removed just after.
                    dr.Item(i).Item("SEI9BIMODE") = sei9biModeNum

                    ' No matching claim: the row is dropped and i is stepped back, so the row that
                    ' slides into position i is examined next.
                    If recnum = 0 Then
                        dr.RemoveAt(i)
                        ' If the removed row was the last one, the loop ends here before i is
                        ' stepped back.
                        If i = dr.Count Then Exit For
                        i = i - 1
                    Else
                        ' With a target list, a row survives only if some entry matches its
                        ' treatment month, patient and paper ID; a zero field in an entry acts as
                        ' a wildcard.
                        If Not targetList Is Nothing Then
                            jdgTargetList = False
                            For Each targetdata In targetList
                                If targetdata.ShinryoYear = 0 Then
                                    ' With year 0 the month test is already true, so the value of
                                    ' this placeholder does not affect the outcome.
                                    targetsimonth = "40000"
                                ElseIf targetdata.ShinryoYear > 2019 Or (targetdata.ShinryoYear = 2019 And targetdata.ShintyoMonth >= 5) Then
                                    ' From May 2019 on, the era digit is 5 and the year is minus
                                    ' 2018; example 2020, month 3 gives "50203".
                                    targetsimonth = String.Format("5{0:D2}{1:D2}", targetdata.ShinryoYear - 2018, targetdata.ShintyoMonth)
                                Else
                                    If targetdata.ShintyoMonth >= 10 Then
                                        ' Earlier months use digit 4, year minus 1988 and a
                                        ' two-digit month; example 2018, month 3 gives "43003".
                                        targetsimonth = 4 & (targetdata.ShinryoYear - 1988).ToString("00") & targetdata.ShintyoMonth.ToString
                                    Else
                                        targetsimonth = 4 & (targetdata.ShinryoYear - 1988).ToString("00") & "0" & targetdata.ShintyoMonth.ToString
                                    End If
                                End If

                                ' The paper ID matches when the target's PaperID is 0, or equals
                                ' the row's PAPERID while no changed ID came back (seiguroup 0),
                                ' or equals seiguroup or PA_GetSamePaperID(seiguroup) when one
                                ' did.
                                If (targetdata.ShinryoYear = 0 Or (targetsimonth = dr.Item(i).Item("SIMONTH"))) AndAlso _
                                   ((targetdata.Pidnum = 0 Or targetdata.Pidnum = dr.Item(i).Item("KANJA")) And _
                                    (targetdata.PaperID = 0 Or (seiguroup = 0 And targetdata.PaperID = dr.Item(i).Item("PAPERID")) Or (seiguroup <> 0 And targetdata.PaperID = seiguroup) Or _
                                    (seiguroup <> 0 And targetdata.PaperID = PA_GetSamePaperID(seiguroup)))) Then
                                    jdgTargetList = True
                                    Exit For
                                End If
                            Next
                            If jdgTargetList = False Then
                                dr.RemoveAt(i)
                                If i = dr.Count Then Exit For
                                i = i - 1
                            End If
                        End If
                    End If
                Next
                ' Releases the shared table object so a later run fetches it again through
                ' PantbWrapper.GetGlobalPantb.
                pantb_searchreceipt = Nothing
                Call TimeCounter.EndTimer(7)

                recnum = dr.Count
                ' All rows were pruned: the same stop handling as for the empty query.
                If recnum = 0 Then
                    If bNoMsg = False Then
                        VB.MsgBox("指定した請求先（国保連合会、支払基金）、" & "請求月に該当するレコードがありません。" & "月末計算処理で指定した請求先、請求月のレセ電算請求データを作成してください。" & vbCrLf & "処理を中断します。")
                    End If
                    ch_ErrorCheckMain.flag_Chudan = 1
                    Return ret
                End If
            End If
            End Using
        'for ADO終わり-----

        Return ret
    End Function

    ''' <summary>
    ''' DPC variant. DFileOrEFFile 1 selects KIKAN 1 and any other value KIKAN 2, while values 2 and
    ''' 3 also keep only even or only odd paper IDs. It never shows a message and returns 0 in every
    ''' case; the outcome is read from dt and flag_Chudan.
    ''' </summary>
    Public Function MakeRecordSetFromDPCDataDBF(ByRef dt As DataTable, ByVal hdrdbf As String, ByVal DFileOrEFFile As Integer, ByVal semonth As String) As Integer
        Dim ret As Integer

        Dim i As Integer
        Dim sqlstr1 As String
        Dim sqlstr2 As String
        Dim sqlstr3 As String
        Dim connectionString As String
        Dim rtnrecnum As Integer
        Dim recnum As Integer
        Dim strKikan As Integer
        Dim shuhokenstr As String
        Dim byoinId As String
        Dim paperIDUpdateNum As Integer
        Dim sei9biModeNum As Integer
        Dim dr As DataRowCollection

        Dim flagIsSougousyogai As Boolean 'CB0FとCA6E以外の総合病院を示す

        If (DFileOrEFFile = 1) Then
            strKikan = 1
        Else
            strKikan = 2
        End If

        sqlstr2 = "SELECT * FROM " & hdrdbf
        ' Only the one month form in semonth is accepted here.
        sqlstr3 = " WHERE (SEMONTH = " & semonth & " AND KIKAN = " & strKikan & ")"
        sqlstr1 = "KANJA,PAPERID,HOHDL,ROHDL,KO1HDL,KO2HDL"

        sqlstr1 = " ORDER BY " & sqlstr1

        sqlstr3 = sqlstr2 & sqlstr3 & sqlstr1 & ";"

        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        Using cn As New OleDbDataAdapter(sqlstr3, connectionString)
            Dim ds As New DataSet
            cn.Fill(ds, "HdrDBF")
            dt = ds.Tables(0)
            dt.Columns.Add("SEI9BIMODE")
            dr = dt.Rows

            recnum = dr.Count
            If recnum = 0 Then
                ch_ErrorCheckMain.flag_Chudan = 1
                Return ret
            Else
                Call TimeCounter.StartTimer(7, "SearchReceiptFromSeisan")
                For i = 0 To dr.Count - 1
                    If i = dr.Count Then Exit For
                    shuhokenstr = GetShuhoken(dr.Item(i).Item("hohdl"), dr.Item(i).Item("ko1hdl"))

                    flagIsSougousyogai = False

                    If dr.Item(i).Item("hohdl") = "0" Then
                        flagIsSougousyogai = True
                    End If

                    ' Reset because the search writes the changed paper ID into it ByRef only on a
                    ' match. isSougou is passed as the literal 0, so the hospital comparison is
                    ' off and byoinId has no effect.
                    paperIDUpdateNum = 0

                    '請求テーブルからレセプトを抽出し、レコードセットに格納
                    rtnrecnum = SearchReceiptFromSeisan(dr.Item(i).Item("kanja"), dr.Item(i).Item("semonth"), dr.Item(i).Item("paperid"), shuhokenstr, byoinId, dr.Item(i).Item("SIMONTH"), 0, paperIDUpdateNum, sei9biModeNum, flagIsSougousyogai)
                    dr.Item(i).Item("SEI9BIMODE") = sei9biModeNum

                    Dim paperidTmp As Integer
                    ' TryParse leaves paperidTmp at 0 when the value is not an integer, and 0
                    ' counts as even below.
                    Integer.TryParse(dr.Item(i).Item("paperid").ToString(), paperidTmp)
                    ' Rows with hohdl "0" and an odd paper ID are dropped even when the search
                    ' matched.
                    If flagIsSougousyogai = True And paperidTmp Mod 2 = 1 Then
                        dr.RemoveAt(i)
                        i = i - 1
                    ElseIf rtnrecnum = 0 Then
                        dr.RemoveAt(i)
                        If i = dr.Count Then Exit For
                        i = i - 1
                    ElseIf DFileOrEFFile = 2 Or DFileOrEFFile = 3 Then
                        ' Parity filter: 2 keeps even paper IDs and 3 keeps odd ones; example
                        ' paper ID 12 with 2 gives True <> True, so the row stays.
                        If (paperidTmp Mod 2 = 0) <> (DFileOrEFFile = 2) Then
                            dr.RemoveAt(i)
                            If i = dr.Count Then Exit For
                            i = i - 1
                        End If
                    End If
                Next
                pantb_searchreceipt = Nothing
                Call TimeCounter.EndTimer(7)

                recnum = dr.Count
                If recnum = 0 Then
                    ch_ErrorCheckMain.flag_Chudan = 1
                    Return ret
                End If
            End If
        End Using

        Return ret
    End Function

    ''' <summary>
    ''' DAO overload without a target list; it passes Nothing, so every matched record is kept and
    ''' gets SEI9BIMODE written.
    ''' </summary>
    Public Function MakeRecordSetFromHdrDBF_DAO(ByRef rs As DAO.Recordset, ByVal hdrdbf As String, ByVal kikan As String, ByVal semonth As String, ByVal semonthHeisei As String, ByVal BatchNo() As String, ByVal kantokusho As String) As Long
      Return MakeRecordSetFromHdrDBF_DAO(rs, hdrdbf, kikan, semonth, semonthHeisei, BatchNo, Nothing, kantokusho)
    End Function

    ''' <summary>
    ''' DAO counterpart of MakeRecordSetFromHdrDBF: it deletes non-matching records from the
    ''' recordset itself and writes SEI9BIMODE into kept ones. It adds a retry with ko2hdl and the
    ''' G_KokuhoShaho paper ID filters. It returns the remaining RecordCount, or 0 with flag_Chudan
    ''' set when none remain.
    ''' </summary>
    Public Function MakeRecordSetFromHdrDBF_DAO(ByRef rs As DAO.Recordset, ByVal hdrdbf As String, ByVal kikan As String, ByVal semonth As String, ByVal semonthHeisei As String, ByVal BatchNo() As String, ByVal targetList As RecdnOutTarget(), ByVal kantokusho As String) As Long
      Const inifilename As String = "drs.ini"
      Const AppName As String = "madoguchi"
      Const KeyName As String = "SOUGOU_BYOUIN"
      Dim db As DAO.Database = db_current
      Dim ret As Long

      'for DAO-----

      Dim i As Long
      Dim sqlstr1 As String
      Dim sqlstr2 As String
      Dim sqlstr3 As String
      Dim shuhokenstr As String
      Dim shinryokaStr As String
      Dim recnum As Long

      Dim flagIsSougousyogai As Boolean 'CB0FとCA6E以外の総合病院を示す
      Dim seiguroup As Integer
      Dim paperIDUpdateNum As Integer
      ' Declared Double but passed to the ByRef Integer sei9biMode parameter; under Option Strict
      ' Off the value is converted on the way in and back out.
      Dim sei9biModeNum As Double
      Dim jdgTargetList As Boolean
      Dim targetdata As RecdnOutTarget
      Dim targetsimonth As String

      Dim IsUseShinryoCode As Long = DRSGetProfileInt(inifilename, AppName, KeyName, 0)

      sqlstr2 = "SELECT * FROM " & hdrdbf
      sqlstr3 = " WHERE ((SEMONTH = " & semonth & " OR SEMONTH =" & semonthHeisei & ") AND KIKAN = " & kikan & ")"
      '過渡処理
      If kantokusho <> "" Then
        sqlstr3 = sqlstr3 & " AND (TEISHUTU = """ & Replace(kantokusho, """", """""") & """)"
      End If

      If BatchNo(0) <> "" Then
        sqlstr3 = sqlstr3 & " AND ("
        For i = 0 To UBound(BatchNo)
          If BatchNo(i) <> "" Then
            If i <> 0 Then sqlstr3 = sqlstr3 & " OR "
            sqlstr3 = sqlstr3 & BatchNo(i)
          End If
        Next
        sqlstr3 = sqlstr3 & ")"
      End If
      sqlstr1 = "KANJA,PAPERID,HOHDL,ROHDL,KO1HDL,KO2HDL"

      '医RECより汎用を優先するため着順制御項目を一番にもってくる
      If IsUseShinryoCode <> 0 Then
        sqlstr1 = "SHINRYOCODE," & sqlstr1
      End If

      sqlstr1 = " ORDER BY " & sqlstr1

      sqlstr3 = sqlstr2 & sqlstr3 & sqlstr1 & ";"

      rs = db.OpenRecordset(sqlstr3)

      Try
        ' On a freshly opened DAO recordset RecordCount is non-zero whenever any record exists, so
        ' this only tests for emptiness.
        recnum = rs.RecordCount
        If recnum = 0 Then
          If bNoMsg = False Then
            VB.MsgBox("指定した請求先（国保連合会、支払基金）、" & "請求月に該当するレコードがありません。" & "月末計算処理で指定した請求先、請求月のレセ電算請求データを作成してください。" & vbCrLf & "処理を中断します。")
          End If
          ch_ErrorCheckMain.flag_Chudan = 1
          Return ret
        Else

          Call TimeCounter.StartTimer(7, "SearchReceiptFromSeisan")
          rs.MoveFirst()
          While Not rs.EOF

            shuhokenstr = GetShuhoken(rs.Fields("hohdl").Value, rs.Fields("ko1hdl").Value)

            flagIsSougousyogai = False

            If rs.Fields("hohdl").Value = "0" Then
              flagIsSougousyogai = True
            End If

            ' ToString turns a Null field into an empty string, which the empty checks below rely
            ' on.
            shinryokaStr = rs.Fields("byoinid").Value.ToString

            paperIDUpdateNum = 0
      If IsUseShinryoCode And ((Val(rs.Fields("paperid").Value) Mod 2) = 1) Then
        'シナコード方式、入院レセプト
        If CheckField(rs, "SHINRYOKA") Then

          shinryokaStr = rs.Fields("SHINRYOCODE").Value.ToString

          ' If SHINRYOCODE is empty, SHINRYOKA is tried. If both are empty, the patient number
          ' goes into numstr, MakeErrorLogTbl is called with code 29, and the search still runs
          ' with the empty hospital string.
          If shinryokaStr = "" Then
            shinryokaStr = rs.Fields("SHINRYOKA").Value.ToString
            If shinryokaStr = "" Then
              'エラーログに出力「外来院内処方ないテーブルの診療科コード未設定」
              numstr = rs.Fields("kanja").Value
              Call MakeErrorLogTbl("", "", 29)
            End If
          End If
          paperIDUpdateNum = 1
        End If
      End If

      seiguroup = 0

      '請求テーブルからレセプトを抽出し、レコードセットに格納
      '２回まわして、１回目に数が残らなかったら２回目の検索へ。
      Dim kanjaid As Integer = CInt(rs.Fields("kanja").Value)
                recnum = SearchReceiptFromSeisan(rs.Fields("kanja").Value, rs.Fields("semonth").Value, rs.Fields("paperid").Value, shuhokenstr, shinryokaStr, rs.Fields("SIMONTH").Value, paperIDUpdateNum, seiguroup, sei9biModeNum, flagIsSougousyogai)
                ' Retry with the second payer: when the key came from ko1hdl, nothing matched and
                ' ko2hdl is not "0", the search is repeated with ko2hdl as the payer key.
                If shuhokenstr = rs.Fields("ko1hdl").Value And recnum = 0 And rs.Fields("ko2hdl").Value.ToString() <> "0" Then
                    recnum = SearchReceiptFromSeisan(rs.Fields("kanja").Value, rs.Fields("semonth").Value, rs.Fields("paperid").Value, rs.Fields("ko2hdl").Value, shinryokaStr, rs.Fields("SIMONTH").Value, paperIDUpdateNum, seiguroup, sei9biModeNum, flagIsSougousyogai)
                End If

                ' Billing-kind filter applied after the search: kind 3 keeps only paper IDs 31 to
                ' 34 and kind 10 only 139, by forcing recnum to 0 for the rest.
                If CsvWriter.G_KokuhoShaho = 3 Then
                    If (rs.Fields("paperid").Value <> "31") And (rs.Fields("paperid").Value <> "32") And _
                            (rs.Fields("paperid").Value <> "33") And (rs.Fields("paperid").Value <> "34") Then
                        recnum = 0
                    End If
                ElseIf CsvWriter.G_KokuhoShaho = 10 Then
                    If rs.Fields("paperid").Value <> "139" Then
                        recnum = 0
                    End If
                End If

                If recnum = 0 Then
                    ' Delete leaves the cursor on the deleted record; the MoveNext at the end of
                    ' the loop moves past it.
                    rs.Delete()
                ElseIf Not targetList Is Nothing Then
                            jdgTargetList = False
                            For Each targetdata In targetList
                                If targetdata.ShinryoYear = 0 Then
                                    targetsimonth = "40000"
                                ElseIf targetdata.ShinryoYear > 2019 Or (targetdata.ShinryoYear = 2019 And targetdata.ShintyoMonth >= 5) Then
                                    targetsimonth = String.Format("5{0:D2}{1:D2}", targetdata.ShinryoYear - 2018, targetdata.ShintyoMonth)
                                Else
                                    ' Same rule as MakeGYYMMStr; D2 pads the month, so 2018, month
                                    ' 3 gives "43003".
                                    targetsimonth = String.Format("4{0:D2}{1:D2}", targetdata.ShinryoYear - 1988, targetdata.ShintyoMonth)
                                End If

                                    ' Besides the OleDb rules, a record whose paperid is "19" also
                                    ' matches a target PaperID of 19 whatever seiguroup holds.
                                    If (targetdata.ShinryoYear = 0 Or (targetsimonth = rs.Fields("SIMONTH").Value)) AndAlso
                                    ((targetdata.Pidnum = 0 Or targetdata.Pidnum = rs.Fields("KANJA").Value) And
                                     (targetdata.PaperID = 0 Or (seiguroup = 0 And targetdata.PaperID = rs.Fields("PAPERID").Value) Or (seiguroup <> 0 And targetdata.PaperID = seiguroup) Or
                                      ((seiguroup <> 0 And targetdata.PaperID = PA_GetSamePaperID(seiguroup)) Or (rs.Fields("paperid").Value = "19" And targetdata.PaperID = 19)))) Then
                                    jdgTargetList = True
                                    Exit For
                                End If
                            Next
                            If jdgTargetList = False Then
                                rs.Delete()
                            Else
                                ' A failing Edit or Update is caught, and the record stays in the
                                ' set without the new mode.
                                Try
                                    rs.Edit()
                                    rs.Fields("SEI9BIMODE").Value = sei9biModeNum
                                    ' Update type 1 is the regular update (dbUpdateRegular),
                                    ' without forcing over other changes.
                                    rs.Update(1, False)
                                Catch ex As Exception
                                Dim errorstring As String = ex.Message
                                End Try
                            End If
                        Else
                            ' With no target list, every matched record is kept and gets its mode
                            ' written.
                            rs.Edit()
                            rs.Fields("SEI9BIMODE").Value = sei9biModeNum
                            rs.Update(1, False)
                        End If

                        rs.MoveNext()

                    End While

                    pantb_searchreceipt = Nothing
                    Call TimeCounter.EndTimer(7)

                    ' Having walked to EOF, RecordCount now counts every remaining record, with
                    ' deleted ones excluded.
                    recnum = rs.RecordCount
                    If recnum = 0 Then
                        If bNoMsg = False Then
                            VB.MsgBox("指定した請求先（国保連合会、支払基金）、" & "請求月に該当するレコードがありません。" & "月末計算処理で指定した請求先、請求月のレセ電算請求データを作成してください。" & vbCrLf & "処理を中断します。")
                        End If
                        ch_ErrorCheckMain.flag_Chudan = 1
                        Return ret
                    Else
                        ' Unlike the OleDb version, success returns the number of kept records.
                        Return rs.RecordCount
                    End If
                End If
      Finally
      End Try
      'for DAO終わり-----

      Return ret
    End Function

    ''' <summary>
    ''' DAO counterpart of MakeRecordSetFromDPCDataDBF. It adds the ko2hdl retry and writes
    ''' SEI9BIMODE into each kept record, returning the kept count or 0.
    ''' </summary>
    Public Function MakeRecordSetFromDPCDataDBF_DAO(ByRef rs As DAO.Recordset, ByVal hdrdbf As String, ByVal DFileOrEFFile As Integer, ByVal semonth As String) As Long
        Dim db As DAO.Database = db_current
        Dim ret As Long

        Dim i As Long
        Dim sqlstr1 As String
        Dim sqlstr2 As String
        Dim sqlstr3 As String
        Dim shuhokenstr As String
        Dim recnum As Long

        Dim sagakuTaisyouList As List(Of Integer)
        Dim flagIsSougousyogai As Boolean 'CB0FとCA6E以外の総合病院を示す
        Dim strKikan As Integer
        Dim paperIdTmp As Integer
        Dim isSougouNum As Integer
        Dim henkouPaperIdTmp As Integer
        Dim sei9biModeTmp As Integer
        Dim kanjaTmp As Integer

        If (DFileOrEFFile = 1) Then
            strKikan = 1
        Else
            strKikan = 2
        End If

        sqlstr2 = "SELECT * FROM " & hdrdbf
        sqlstr3 = " WHERE (SEMONTH = " & semonth & " AND KIKAN = " & strKikan & ")"
        sqlstr1 = "KANJA,PAPERID,HOHDL,ROHDL,KO1HDL,KO2HDL"

        sqlstr1 = " ORDER BY " & sqlstr1

        sqlstr3 = sqlstr2 & sqlstr3 & sqlstr1 & ";"

        rs = db.OpenRecordset(sqlstr3)

        Dim byoinId As String
        Dim ret2 As Long
        Try
            recnum = rs.RecordCount

            If recnum = 0 Then
                ch_ErrorCheckMain.flag_Chudan = 1
                Return ret
            Else

                Call TimeCounter.StartTimer(7, "SearchReceiptFromSeisan")
                sagakuTaisyouList = New List(Of Integer)
                rs.MoveFirst()
                While Not rs.EOF

                    shuhokenstr = GetShuhoken(rs.Fields("hohdl").Value, rs.Fields("ko1hdl").Value)

                    flagIsSougousyogai = False

                    If rs.Fields("hohdl").Value = "0" Then
                        flagIsSougousyogai = True
                    End If

                    byoinId = rs.Fields("byoinid").Value.ToString()

                    ' Fresh values for each record: isSougouNum stays 0, so the hospital check is
                    ' off, and the ByRef outputs start from 0.
                    isSougouNum = 0
                    henkouPaperIdTmp = 0
                    sei9biModeTmp = 0

                    kanjaTmp = rs.Fields("kanja").Value

                    '請求テーブルからレセプトを抽出し、レコードセットに格納
                    '２回まわして、１回目に数が残らなかったら２回目の検索へ。
                    ret2 = SearchReceiptFromSeisan(rs.Fields("kanja").Value, rs.Fields("semonth").Value,
                            rs.Fields("paperid").Value, shuhokenstr, byoinId, rs.Fields("SIMONTH").Value, isSougouNum,
                            henkouPaperIdTmp, sei9biModeTmp, flagIsSougousyogai)

                    ' Same ko2hdl retry as in MakeRecordSetFromHdrDBF_DAO.
                    If shuhokenstr = rs.Fields("ko1hdl").Value And ret2 = 0 And rs.Fields("ko2hdl").Value.ToString() <> "0" Then
                        ret2 = SearchReceiptFromSeisan(rs.Fields("kanja").Value, rs.Fields("semonth").Value, rs.Fields("paperid").Value, rs.Fields("ko2hdl").Value, byoinId, rs.Fields("SIMONTH").Value, isSougouNum, henkouPaperIdTmp, sei9biModeTmp, flagIsSougousyogai)
                    End If

                    Integer.TryParse(rs.Fields("paperid").Value.ToString(), paperIdTmp)
                    ' Same pruning order as the OleDb DPC builder: odd paper ID with hohdl "0"
                    ' first, then no match, then the parity filter for 2 and 3.
                    If flagIsSougousyogai = True And paperIdTmp Mod 2 = 1 Then
                        rs.Delete()
                    ElseIf ret2 = 0 Then
                        rs.Delete()
                    ElseIf DFileOrEFFile = 2 Or DFileOrEFFile = 3 Then
                        ' When paperid is not an integer, the parity filter is skipped and the
                        ' record is kept with its mode.
                        If Integer.TryParse(rs.Fields("paperid").Value.ToString(), paperIdTmp) Then
                            If (paperIdTmp Mod 2 = 0) <> (DFileOrEFFile = 2) Then
                                rs.Delete()
                            Else
                                rs.Edit()
                                rs.Fields("SEI9BIMODE").Value = sei9biModeTmp
                                rs.Update(1, False)
                            End If
                        Else
                            rs.Edit()
                            rs.Fields("SEI9BIMODE").Value = sei9biModeTmp
                            rs.Update(1, False)

                        End If
                    Else
                        rs.Edit()
                        rs.Fields("SEI9BIMODE").Value = sei9biModeTmp
                        rs.Update(1, False)
                    End If
                    rs.MoveNext()
                End While

                pantb_searchreceipt = Nothing
                Call TimeCounter.EndTimer(7)

                recnum = rs.RecordCount
                If recnum = 0 Then
                    ch_ErrorCheckMain.flag_Chudan = 1
                    Return ret
                Else
                    Return rs.RecordCount
                End If
            End If
        Finally

        End Try
        'for DAO終わり-----

        Return ret
    End Function


    ''' <summary>
    ''' Short overload: henkouPaperId and sei9biMode go into locals that are dropped, and bOnlyKouhi
    ''' is False, so no record is skipped by point value.
    ''' </summary>
    Public Function SearchReceiptFromSeisan(ByVal kanjanum As String,
                                            ByVal seikyumonth As String,
                                            ByVal paperid As String,
                                            ByVal hohdl As String,
                                            ByVal byoinid As String,
                                            ByVal keisanmonth As String,
                                            ByVal isSougou As Integer) As Integer

        Dim bOnlyKouhi As Boolean = False
        Dim henkouPaperId As Integer
        Dim sei9biMode As Integer
        Return SearchReceiptFromSeisan(kanjanum,
                                       seikyumonth,
                                       paperid,
                                       hohdl,
                                       byoinid,
                                       keisanmonth,
                                       isSougou,
                                       henkouPaperId,
                                       sei9biMode,
                                       bOnlyKouhi)
    End Function

    ''' <summary>
    ''' Looks up claim records for a patient and month in seisan.dbf through the shared table
    ''' object. It returns 1 if any record matches paper ID, payer, calculation month and, when
    ''' isSougou is non-zero, hospital; otherwise it returns 0. The outputs come from the last
    ''' matching record. Any runtime error goes to PantbError.
    ''' </summary>
    Public Function SearchReceiptFromSeisan(ByVal kanjanum As String,
                                                   ByVal seikyumonth As String,
                                                   ByVal paperid As String,
                                                   ByVal hohdl As String,
                                                   ByVal byoinid As String,
                                                   ByVal keisanmonth As String,
                                                   ByVal isSougou As Integer,
                                                   ByRef henkouPaperId As Integer,
                                                   ByRef sei9biMode As Integer,
                                                   ByVal bOnlyKouhi As Boolean) As Integer

        On Error GoTo PantbError

        Dim ret As Integer = 0

        Dim i As Integer

        Dim recnum As Integer
        Dim fieldinf As String
        Dim fields As String
        Dim byoinstrall As String
        Dim seikyukey As String
        Dim seikyustr As String
        Dim origkeylength As Integer
        Dim pidkeylen As Integer
        Dim seikyutbkeylen As Integer
        Dim jotaiMode As String
        Dim shuhokenstr As String
        Dim byoinstr As String
        Dim ko2hdlString As String
        Dim hostimonth As String
        Dim pantberr As Integer
        Dim tensuu As Integer
        Dim countSameShinryobi As Integer
        Dim flagSerachSougou As Boolean
        Dim sei9biMode8ketaHex As String
        Dim henkouPaperIdTmp As Integer
        Dim sei9biModeTmp As Integer

        TimeCounter.StartTimer(8, "-CreateObject")
        ' Gets the shared object on first use; if none can be had, the run is flagged to stop and
        ' 0 is returned.
        If pantb_searchreceipt Is Nothing Then
            pantb_searchreceipt = PantbWrapper.GetGlobalPantb
            If pantb_searchreceipt Is Nothing Then
                If bNoMsg = False Then
                    MsgBox("汎用テーブルオブジェクトが作成できません。" & _
                        "処理を中止します。サポートに連絡してください。")
                End If
                ch_ErrorCheckMain.flag_Chudan = 1
                Return ret
            End If
        End If
        TimeCounter.EndTimer(8)

        ' Both become two-digit uppercase hex to compare with the hex text read from claim
        ' records; "31" becomes "1F", and values above 255 keep only the last two digits.
        paperid = Right("00" & Hex(Val(paperid)), 2)
        hohdl = Right("00" & Hex(Val(hohdl)), 2)
        ' Calculation month as text: MakeComehInt("50105", 0) is 105720, and plus 7 Str gives "
        ' 105727" with a leading space, matching how SE_TO is formatted below.
        keisanmonth = Str(MakeComehInt(keisanmonth, 0) + 7)

        TimeCounter.StartTimer(9, "-PantbProcess")

        TimeCounter.StartTimer(10, "--OpenDB, AttachIndex")
        ' The table and index are opened on each call and closed before every return.
        pantberr = pantb_searchreceipt.opendb("seisan.dbf", "SEI9BI.NDX")
        pantberr = pantb_searchreceipt.attachindex("SEI9BI.NDX")
        TimeCounter.EndTimer(10)

        fieldinf = pantb_searchreceipt.GetFieldInfo()
        ' Key field widths in bytes from the field info; each becomes twice as many hex digits in
        ' the key.
        pidkeylen = Val(GetFieldSizeFromFieldinfo(fieldinf, "SE_PIDNUM"))
        seikyutbkeylen = Val(GetFieldSizeFromFieldinfo(fieldinf, "SE_SEI9BI"))
        origkeylength = Val(GetFieldSizeFromFieldinfo(fieldinf, "SE_ORGSEI9"))

        ' The claim-month part uses SEIKYU_COMEH mode: "50105" gives 411*256+248, plus 7 = 105471.
        hostimonth = Str(MakeComehInt(seikyumonth, 1) + 7)
        seikyustr = MakeKeyValueStr(kanjanum, pidkeylen)
        sei9biMode8ketaHex = MakeKeyValueStr(hostimonth, seikyutbkeylen)
        ' The key is "0x", then the month hex padded to seikyutbkeylen bytes, then the patient hex
        ' padded to pidkeylen bytes; with 4-byte widths and patient 123 it is
        ' "0x00019BFF0000007B".
        seikyukey = "0x" & sei9biMode8ketaHex & seikyustr

        henkouPaperIdTmp = 0
        sei9biModeTmp = 0

        pantberr = pantb_searchreceipt.SetKeyValueAndKeyLength(seikyukey, pidkeylen + seikyutbkeylen)
        TimeCounter.StartTimer(11, "--Select")
        ' Select(1) starts the key search and Select(2) continues it; each pass reads recnum
        ' records from Movetop until a Select returns 0.
        recnum = pantb_searchreceipt.Select(1)
        TimeCounter.EndTimer(11)

        ' Nothing under this key: the shared object is released here too, so the next call fetches
        ' it again.
        If recnum = 0 Then
            pantb_searchreceipt.closedb()
            pantb_searchreceipt = Nothing
            TimeCounter.EndTimer(9)
            Return ret
        End If

        Dim hospitalList As New List(Of String)
        countSameShinryobi = 0
        Do
            pantberr = pantb_searchreceipt.Movetop()
            For i = 1 To recnum
                TimeCounter.StartTimer(13, "GetFields")
                fields = pantb_searchreceipt.getfields()
                TimeCounter.EndTimer(13)

                jotaiMode = Right(GetFieldValueFromdbfrecord(fields, "SE_KIND"), 2)
                ' SE_ORGSEI9 is rendered as hex of origkeylength bytes; its first two digits,
                ' digits 3 and 4, and last two digits are the three payer candidates compared with
                ' hohdl.
                shuhokenstr = Left(MakeKeyValueStr(GetFieldValueFromdbfrecord(fields, "SE_ORGSEI9"), origkeylength), 2)
                byoinstr = Right(MakeKeyValueStr(GetFieldValueFromdbfrecord(fields, "SE_ORGSEI9"), origkeylength), 2)
                ko2hdlString = Mid(MakeKeyValueStr(GetFieldValueFromdbfrecord(fields, "SE_ORGSEI9"), origkeylength), 3, 2)
                byoinstrall = GetFieldValueFromdbfrecord(fields, "SE_HOSP")
                ' hostimonth is reused for the record's SE_TO, formatted with Str like
                ' keisanmonth.
                hostimonth = Str(GetFieldValueFromdbfrecord(fields, "SE_TO"))
                ' Two hex digits at fixed positions 125 and 73 of SE_DATA2 give the values
                ' returned through henkouPaperId and sei9biMode on a match.
                henkouPaperIdTmp = CInt("&H" & Mid(GetFieldValueFromdbfrecord(fields, "SE_DATA2"), 125, 2).ToUpper)
                sei9biModeTmp = CInt("&H" & Mid(GetFieldValueFromdbfrecord(fields, "SE_DATA2"), 73, 2).ToUpper)
                ' Four hex digits from position 37 of SE_DATA are halved into an Integer, so a raw
                ' 0002 gives tensuu 1.
                tensuu = CInt("&H" & Mid(GetFieldValueFromdbfrecord(fields, "SE_DATA"), 37, 4).ToUpper) / 2

                flagSerachSougou = True
                hospitalList.Add(byoinstrall)
                ' isSougou is an Integer combined with a Boolean, so any non-zero value turns on
                ' the hospital check.
                If isSougou And byoinid <> byoinstrall Then
                    flagSerachSougou = False
                End If

                '労災検索の際、事業所番号を確認する必要がないため特別処理(特に受診券対応の際の弊害を無くすため)
                If paperid = "10" Or paperid = "0F" Then
                    shuhokenstr = "00"
                End If

                ' Records with tensuu 1 are skipped under bOnlyKouhi; MoveNext is called here
                ' because the jump passes over the one at the end of the loop body.
                If bOnlyKouhi And tensuu = 1 Then
                    pantb_searchreceipt.MoveNext()
                    fields = ""
                    GoTo NextRecord
                End If

                'マッチングするかどうかをチェックする処理
                If Convert.ToInt32(jotaiMode, 16) = Convert.ToInt32(paperid, 16) _
                        And (Convert.ToInt32(shuhokenstr, 16) = Convert.ToInt32(hohdl, 16) _
                        Or Convert.ToInt32(byoinstr, 16) = Convert.ToInt32(hohdl, 16) _
                        Or Convert.ToInt32(ko2hdlString, 16) = Convert.ToInt32(hohdl, 16)) _
                        And (hostimonth = keisanmonth) _
                        And flagSerachSougou = True Then

                    ' Later matches overwrite earlier ones, so the outputs reflect the last
                    ' matching record across all passes.
                    countSameShinryobi += 1
                    henkouPaperId = henkouPaperIdTmp
                    sei9biMode = sei9biModeTmp

                End If
                pantb_searchreceipt.MoveNext()
                fields = ""

NextRecord:
            Next i

            TimeCounter.StartTimer(12, "--Select")
            recnum = pantb_searchreceipt.Select(2)
            TimeCounter.EndTimer(12)

        Loop While recnum <> 0
        ' Returns 1 only after at least one match; a count above 1 is not reported.
        If countSameShinryobi = 0 Then
            pantb_searchreceipt.closedb()
            TimeCounter.EndTimer(9)
            Return ret
        End If

        pantb_searchreceipt.closedb()

        ret = 1

        TimeCounter.EndTimer(9)

        Return ret

PantbError:
        If pantb_searchreceipt IsNot Nothing Then
            pantb_searchreceipt.closedb()
        End If
        ' Errors from any step land here, including a hex conversion of malformed field text; this
        ' message is shown even when bNoMsg is set.
        MsgBox("処理を中断します。サポートに連絡してください。")
        Err.Clear()
        ch_ErrorCheckMain.flag_Chudan = 1
        Return ret
    End Function

    ''' <summary>
    ''' Returns the size text for a field from the table object's comma-separated field info. The
    ''' segment from the first occurrence of fieldname up to the next comma is cut twice at spaces
    ''' by CutString, and the remaining tmp is returned. If fieldname is absent, spos is 0 and InStr
    ''' with start 0 raises an error.
    ''' </summary>
    Public Function GetFieldSizeFromFieldinfo(ByVal FieldInfo As String, ByVal fieldname As String) As String
        Dim ret As String
        Dim spos As Integer
        Dim epos As Integer
        Dim tmp As String
        Dim fieldnamewk As String

        spos = InStr(FieldInfo, fieldname)
        epos = InStr(spos, FieldInfo, ",")
        tmp = Mid(FieldInfo, spos, epos - spos)

        fieldnamewk = CutString(tmp, " ")
        fieldnamewk = CutString(tmp, " ")
        ret = tmp

        Return ret
    End Function

    ''' <summary>
    ''' Same parsing for a record's text, with three CutString passes; when the field is last and no
    ''' comma follows, the rest of the string is taken.
    ''' </summary>
    Public Function GetFieldValueFromdbfrecord(ByVal dbfrecord As String, ByVal fieldname As String) As String
        Dim ret As String
        Dim spos As Integer
        Dim epos As Integer
        Dim tmp As String
        Dim fieldnamewk As String

        spos = InStr(dbfrecord, fieldname)
        epos = InStr(spos, dbfrecord, ",")

        If epos = 0 Then
            tmp = Right(dbfrecord, dbfrecord.Length - spos + 1)
        Else
            tmp = Mid(dbfrecord, spos, epos - spos)
        End If

        fieldnamewk = CutString(tmp, " ")
        fieldnamewk = CutString(tmp, " ")
        fieldnamewk = CutString(tmp, " ")
        ret = tmp

        Return ret
    End Function

    ''' <summary>
    ''' Renders a decimal string as uppercase hex, zero-padded or cut to keylength*2 digits; ("123",
    ''' 4) gives "0000007B", and text that Val reads as 0 gives all zeros.
    ''' </summary>
    Public Function MakeKeyValueStr(ByVal motono10shinstr As String, ByVal keylength As Integer) As String

        Dim i As Integer
        Dim ret As String

        ' keylength*2 zeros are laid down before the hex is appended, so Right always has enough
        ' digits.
        ret = "0"
        For i = 1 To keylength * 2 - 1
            ret = ret & "0"
        Next
        ret = ret & Hex(Val(motono10shinstr))
        ret = Right(ret, keylength * 2)

        Return ret
    End Function

    ''' <summary>
    ''' Converts an era-coded GYYMM string to a month index counted from 1985, times 256 plus 248;
    ''' it returns 0 for a wrong length, an unknown era digit or a year before 1985.
    ''' </summary>
    Public Function MakeComehInt(ByVal gyymmstr As String, ByVal mode As Integer) As Integer
        Dim ret As Integer
        Dim gengo As String
        Dim nentmp As Integer
        Dim nen As String
        Dim getsu As String

        If Len(gyymmstr) <> 5 Then
            ret = 0
            GoTo ExitMakeComehInt
        End If

        gengo = Left(gyymmstr, 1)
        nen = Mid(gyymmstr, 2, 2)
        getsu = Right(gyymmstr, 2)

        ' The era digit gives the base year: 3 adds 1925, 4 adds 1988, 5 adds 2018; the string is
        ' compared with integer cases under Option Strict Off.
        Select Case gengo
            Case 3
                nentmp = Val(nen) + 1925
            Case 4
                nentmp = Val(nen) + 1988
            Case 5
                nentmp = Val(nen) + 2018
            Case Else
                ret = 0
                GoTo ExitMakeComehInt
        End Select

        If nentmp < 1985 Then
            ret = 0
            GoTo ExitMakeComehInt
        End If

        '1985年１月が１．１ヶ月前扱いから
        If mode = SEIKYU_COMEH Then
            ' Example "50105" is year 2019, month 5: SEIKYU_COMEH mode gives 34*12+5-2 = 411, any
            ' other mode 412, and then 412*256+248 = 105720.
            ret = (nentmp - 1985) * 12 + Val(getsu) - 2
        Else
            ret = (nentmp - 1985) * 12 + Val(getsu) - 1
        End If
        ret = ret * 256 + 248

ExitMakeComehInt:

        Return ret
    End Function

    ''' <summary>
    ''' Gregorian "YYYYMM"; (2019, 5) gives "201905".
    ''' </summary>
    Public Function MakeYYYYMMStr(ByVal year As Integer, ByVal month As Integer) As String
        Dim ret As String
        ret = String.Format("{0:D4}{1:D2}", year, month)
        Return ret
    End Function
    ''' <summary>
    ''' Era-coded "GYYMM" that switches to digit 5 from May 2019: (2019, 5) gives "50105" and (2019,
    ''' 4) gives "43104".
    ''' </summary>
    Public Function MakeGYYMMStr(ByVal year As Integer, ByVal month As Integer) As String
        Dim ret As String

        If year > 2019 Or (year = 2019 And month >= 5) Then
            ret = "5" & String.Format("{0:D2}{1:D2}", year - 2018, month)
        Else
            ret = "4" & String.Format("{0:D2}{1:D2}", year - 1988, month)
        End If

        Return ret
    End Function
    ''' <summary>
    ''' Always the digit-4 form, even after April 2019: (2020, 3) gives "43203".
    ''' </summary>
    Public Function MakeGYYMMStrHeisei(ByVal year As Integer, ByVal month As Integer) As String
        Dim ret As String
        ret = "4" & String.Format("{0:D2}{1:D2}", year - 1988, month)
        Return ret
    End Function
    ''' <summary>
    ''' Uses hohdl as the payer key, falling back to ko1hdl when hohdl is "0".
    ''' </summary>
    Public Function GetShuhoken(ByVal hohdl As String, ByVal ko1hdl As String) As String

        Dim ret As String

        ret = hohdl
        If hohdl = "0" Then
            ret = ko1hdl
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Deletes every row of the named table in the same Jet file the OleDb builders read; the name
    ''' is spliced into the SQL unquoted.
    ''' </summary>
    Public Sub DelTblAllRecEx(ByVal tablename As String)
        Dim ssql As String
        ssql = "DELETE " & tablename & ".* FROM " & tablename & ";"
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            cn.Open()
            Dim cmd As OleDbCommand = cn.CreateCommand()
            cmd.CommandText = ssql
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        End Using
    End Sub
End Module
