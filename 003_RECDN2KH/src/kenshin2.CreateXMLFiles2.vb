' Produces the per-person XML output for specific health checkups and health guidance from the
' intermediate table, then builds summary files and runs a schema check for each output kind.
' CreateXMLFiles2 resets the module-level collections and lookup arrays, reduces the intermediate
' rows to one distinct row per patient, months, paper ID and insurer handles, and scans them once
' to find which paper kinds (135 and 136) have billable persons. After an optional Yes/No choice
' when both kinds exist, it makes two passes: the first hands paper 135 persons to
' ProcessPersonData and the second hands paper 136 persons. After each pass that wrote anyone, it
' builds summary files and checks the folders made for that pass.
' GetDataExceptKensaFromChuukanTable fetches one RECORD row for a patient and month and formats it
' by key; in this file it is used only to confirm that the DAIKOUBAN record exists.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Xml

Partial Module kenshin2
    '国保・連合レコード項目

    Function CreateXMLFiles2(ByVal tablename As String, _
                            ByVal drivepath As String, _
                            ByVal teishutubi As String, _
                            ByVal sousinkaisuu As Integer, _
                            ByVal seikyumonth As String) As Integer

        ' Module-level state is rebuilt on every call so that folders, insurers and counts from an
        ' earlier run do not carry into this one; createdFolders is read later for the XML check.
        allHokensha = New Collection()
        createdFolders = New Collection()
        hokenshaListSelectedItems = New Collection()
        countHokenshagoto = New Collection()

        ' Shrinking both arrays to one slot makes UBound zero, which
        ' GetDataExceptKensaFromChuukanTable takes as the signal to reload the billing-destination
        ' table on first use.
        ReDim TKSeikyusakiName(0)
        ReDim TKSeikyusakiVal(0)
        TKSokikae = False

        chuukanTableName = tablename
        ' Paired with UninitPantbForKusuridbf, which runs on both the normal exit and the error
        ' exit below.
        Call InitPantbForKusuridbf()

        Dim templatePath As String = ""
        Dim kusuridbf As String = drivepath & "drs\win3\" & "recdn2kh.mdb"
        ' Strips the file name from the database path: each piece cut off that contains a
        ' backslash is appended, and the last piece, which has none, is dropped, so templatePath
        ' ends as the folder with its trailing backslash. The loop relies on CutString shortening
        ' kusuridbf until it is empty.
        Do While kusuridbf <> ""
            Dim strTmp As String = ImportFromDB.CutString(kusuridbf, "\")
            If InStr(1, strTmp, "\", CompareMethod.Text) <> 0 Then
                templatePath = templatePath & strTmp
            End If
        Loop
        pathTemplate = templatePath & "drs_kenshin_kekka.xml"
        pathTemplateKessai = templatePath & "drs_kenshin_kessai.xml"
        pathTemplateKoukanyo = templatePath & "drs_kenshin_koukan.xml"
        pathTemplateShukei = templatePath & "drs_kenshin_shukei.xml"
        pathTemplateShidouJoho = templatePath & "drs_shidou_data.xml"
        pathTemplateShidouKessai = templatePath & "drs_shidou_kessai.xml"

        Dim dv As New System.Data.DataView(tyukanDataTable)
        Dim sortedIndex() As String = {"KANJA", "SIMONTH", "SEMONTH", "PAPERID", "HOHDL", "KO1HDL"}
        ' ToTable with distinct set to True keeps one row per combination of the six columns, so a
        ' patient with many record rows for the same months, paper and insurers is handled once
        ' per scan.
        Dim tb As DataTable = dv.ToTable(True, sortedIndex)

        Dim newDT As DataTable = tb.Clone()
        Dim dataView As New DataView(tb)

        ' Sorting by KANJA makes both scans below visit patients in ascending patient order, which
        ' fixes the ix numbering passed to ProcessPersonData.
        dataView.Sort = "KANJA"

        Dim dr As DataRowView
        For Each dr In dataView
            newDT.ImportRow(dr.Row)
        Next

        Dim ret As Integer
        Dim tmp As Object

        ' Each flag is set to 1 when at least one billable row of paper 135 (specific checkup) or
        ' paper 136 (guidance) exists; the passes below write a kind only when its flag is 1.
        Dim seikyuTokutei As Integer = 0
        Dim seikyuHokenshi As Integer = 0
        Dim dr2 As DataRowView
        ' 出力対象の帳票種別を求める
        For Each dr2 In dataView
            tmp = dr2.Row.Item("KANJA")
            ' An empty seikyumonth selects every billing month; otherwise only rows whose SEMONTH
            ' equals it pass. Or does not short-circuit, so SEMONTH is compared in both cases.
            If seikyumonth = "" Or dr2.Row.Item("semonth") = seikyumonth Then
                Dim strKoban As String = MakeRecordSet.GetShuhoken(dr2.Row.Item("hohdl"), dr2.Row.Item("ko1hdl"))

                ' チェックで見つかった人は請求データ内に存在する
                Dim chkCnt As Integer = MakeRecordSet.SearchReceiptFromSeisan(dr2.Row.Item("kanja"), _
                                                                            dr2.Row.Item("semonth"), _
                                                                            dr2.Row.Item("paperid"), _
                                                                            strKoban, _
                                                                            "", _
                                                                            dr2.Row.Item("SIMONTH"), 0)
                ' Only persons found by the receipt search go on; a zero count skips the row
                ' silently.
                If chkCnt <> 0 Then
                    ' The DAIKOUBAN lookup serves only as a consistency check here: a missing
                    ' record yields ERROR and aborts the whole run with -1 before any dialog
                    ' appears or any file is made.
                    Dim retKey As String = GetDataExceptKensaFromChuukanTable(dr2.Row.Item("kanja"), _
                                                    dr2.Row.Item("SIMONTH"), DAIKOUBAN)
                    If retKey = "ERROR" Then
                        ret = -1
                        GoTo Func_Exit
                    End If

                    If dr2.Row.Item("paperid") = 135 Then
                        seikyuTokutei = 1
                    ElseIf dr2.Row.Item("paperid") = 136 Then
                        seikyuHokenshi = 1
                    End If
                End If
            End If
        Next

        ' メニューの「すべてを実行」にて、対象月に請求データが
        ' 特定と保健指導両方存在する場合に確認メッセージを出力する
        If seikyuTokutei = 1 And seikyuHokenshi = 1 Then
            Dim Msg As String = "特定健診の電算ファイルと特定保健指導の電算ファイルの両方を出力しますか？"
            ' Yes keeps both kinds. No leads to a second question, where Yes clears the guidance
            ' flag and No clears the checkup flag instead.
            Dim ConfirmCreatingBothData As DialogResult = MessageBox.Show(Msg, "", MessageBoxButtons.YesNo)

            If ConfirmCreatingBothData = Windows.Forms.DialogResult.Yes Then
            ElseIf ConfirmCreatingBothData = System.Windows.Forms.DialogResult.No Then

                Dim Msg2 As String = "特定健診の電算ファイルのみを出力しますか？"
                Dim ConfirmCreatingTokuteiOnly As DialogResult = MessageBox.Show(Msg2, "", MessageBoxButtons.YesNo)

                If ConfirmCreatingTokuteiOnly = Windows.Forms.DialogResult.Yes Then
                    seikyuHokenshi = 0
                ElseIf ConfirmCreatingTokuteiOnly = System.Windows.Forms.DialogResult.No Then
                    seikyuTokutei = 0
                    MessageBox.Show("特定保健指導の電算ファイルのみを出力します。")
                End If
            End If
        End If


        Dim ix As Integer = 0
        Dim hokenjaix As Integer = 0
        Dim papertypeLoopCnt As Integer = 0
        ' ※ 下記パラメータ「papertypeLoopCnt」は次の通り
        '       1:特定　2:指導
        For papertypeLoopCnt = 1 To 2

            ' SukeccFlag records whether this pass wrote anyone. ix restarts at zero each pass, so
            ' each output kind numbers its persons from 0, while hokenjaix keeps counting across
            ' both passes.
            Dim SukeccFlag As Object = 0
            ix = 0

            Dim dr3 As DataRowView
            ' 全保健者処理
            For Each dr3 In dataView
                tmp = dr3.Row.Item("KANJA")
                Dim retKey As String
                If seikyumonth = "" Or dr3.Row.Item("semonth") = seikyumonth Then
                    Dim strKoban As String = MakeRecordSet.GetShuhoken(dr3.Row.Item("hohdl"), dr3.Row.Item("ko1hdl"))

                    ' チェックで見つかった人は請求データ内に存在する
                    Dim chkCnt As Integer = MakeRecordSet.SearchReceiptFromSeisan(dr3.Row.Item("kanja"), _
                                                                                dr3.Row.Item("semonth"), _
                                                                                dr3.Row.Item("paperid"), _
                                                                                strKoban, _
                                                                                "", _
                                                                                dr3.Row.Item("SIMONTH"), 0)
                    If chkCnt <> 0 Then
                        retKey = GetDataExceptKensaFromChuukanTable(dr3.Row.Item("kanja"), _
                                                        dr3.Row.Item("SIMONTH"), DAIKOUBAN)
                        If retKey = "ERROR" Then
                            ret = -1
                            GoTo Func_Exit
                        End If

                        ' Example: with both flags at 1, a paper 136 row is skipped in pass 1 and
                        ' is written in pass 2 with whatever ix that pass has reached.
                        If papertypeLoopCnt = 1 And seikyuTokutei = 1 And dr3.Row.Item("paperid") = 135 Then
                            Call ProcessPersonData(dr3.Row.Item("kanja"), _
                                                    dr3.Row.Item("SIMONTH"), _
                                                    drivepath, _
                                                    teishutubi, _
                                                    sousinkaisuu, ix, _
                                                    papertypeLoopCnt)

                            ix = ix + 1
                            hokenjaix = hokenjaix + 1
                            SukeccFlag = 1
                        ElseIf papertypeLoopCnt = 2 And seikyuHokenshi = 1 And dr3.Row.Item("paperid") = 136 Then
                            Call ProcessPersonData(dr3.Row.Item("kanja"), _
                                                    dr3.Row.Item("SIMONTH"), _
                                                    drivepath, _
                                                    teishutubi, _
                                                    sousinkaisuu, ix, _
                                                    papertypeLoopCnt)

                            ix = ix + 1
                            hokenjaix = hokenjaix + 1
                            SukeccFlag = 1
                        End If
                    End If
                End If
            Next dr3

            ' A pass that wrote nobody jumps to the label just before Next, which skips its
            ' summary files and XML check but still runs the next pass.
            If SukeccFlag = 0 Then
                GoTo Func_Normally_Exit
            End If

            '全保健者分処理したら総括ファイルを作成する
            Call CreateSoukatsuFiles(papertypeLoopCnt)

            'xmlファイルのチェック
            If Dir("kenshin_XMLCheck.log") <> "" Then
                ' A leftover log file of this name in the current directory is removed before each
                ' pass's check runs.
                Kill("kenshin_XMLCheck.log")
            End If
            Dim dirname As Object
            Dim doXCok As Boolean = True

            For Each dirname In createdFolders
                ' Only folders whose names end in an underscore, the pass number and a backslash
                ' belong to this pass; for example, a folder ending in "_2\" is checked only in
                ' pass 2.
                If Not dirname.EndsWith("_" & papertypeLoopCnt & "\") Then Continue For
                ' DoXmlCheck is called before And combines the results, so every folder is still
                ' checked after one fails, and doXCok stays False once any check has failed.
                doXCok = kenshin_xmlcheck.DoXmlCheck(dirname, papertypeLoopCnt) And doXCok
            Next dirname
            If doXCok = False Then
                MsgBox("XMLファイルのスキーマチェックでエラーまたは警告が発生しました。サポートに連絡してください。")
            End If

Func_Normally_Exit:
        Next papertypeLoopCnt

        ' Reached with zero when no person was written in either pass, including when the dialog
        ' answers or the flags excluded both kinds.
        If hokenjaix = 0 Then
            MsgBox("指定された期間内に該当する患者が存在しませんでした。診療月と請求月を確認して出力しなおしてください")
        End If

        ' 正常終了なのでデータ件数を返す
        Call UninitPantbForKusuridbf()
        ' hokenjaix counts the persons written in both passes.
        ret = hokenjaix

' The error path lands here with -1 and releases the resources. The normal path has already
' released them and arrives with a count of zero or more, so they are not released twice.
Func_Exit:
        If ret = -1 Then Call UninitPantbForKusuridbf()
        Return ret

    End Function

    ''' <summary>
    ''' Looks up the intermediate-table record of one patient and treatment month for a record key,
    ''' joins its four data columns and returns the text formatted for that key. If the record is
    ''' missing, it shows a message and returns ERROR, except for HOKEN_OPTION, whose absence gives
    ''' an empty string.
    ''' </summary>
    Private Function GetDataExceptKensaFromChuukanTable(ByVal kanjanum As String, _
                                                        ByVal SIMONTH As String, _
                                                        ByVal key As String) As String

        Dim dt As DataTable = tyukanDataTable

        ' KANJA and SIMONTH are inserted unquoted, so the filter compares them as numbers; the key
        ' is quoted and compared as text.
        Dim criteria As String = "KANJA = " & kanjanum & " AND SIMONTH = " & _
                                  SIMONTH & " AND RECORD = '" & key & "'"
        Dim dr() As DataRow = dt.Select(criteria)

        Dim nLoop As Integer = dr.Length
        If 0 = nLoop Then
            If key <> HOKEN_OPTION Then
                MsgBox("中間テーブルの読み込みに失敗しました。中間テーブルが壊れている可能性がありますので、kenshin*.dbf,kenshin*.ndxを削除して月末計算しなおしてください。")
                GetDataExceptKensaFromChuukanTable = "ERROR"
                Exit Function
            Else
                GetDataExceptKensaFromChuukanTable = ""
                Exit Function
            End If
        End If

        Dim row As DataRow = Nothing
        ' When several rows match, only the first is used.
        row = dr(0)
        ' The value is split over four columns, data0 to Data3, and is rebuilt by joining them in
        ' that order.
        Dim Data As String = row("data0") & row("Data1") & row("Data2") & row("Data3")

        Select Case key

            Case "0"
                ' Loads the billing-destination name/value table on first use after
                ' CreateXMLFiles2 has reset it to one slot.
                If UBound(TKSeikyusakiName) = 0 Then
                    LoadTokuteiKenshinSeikyusaki()
                End If

                ' When replacement is on, the joined value is swapped for the value paired with
                ' the first equal name. The scan stops at the first empty name, which marks the
                ' end of the table, and Data stays unchanged if no name matched.
                If TKSokikae = True Then
                    Dim j As Integer
                    For j = 0 To UBound(TKSeikyusakiName)
                        If TKSeikyusakiName(j) = Data Then
                            Data = TKSeikyusakiVal(j)
                            Exit For
                        ElseIf Len(TKSeikyusakiName(j)) = 0 Then
                            Exit For
                        End If
                    Next
                End If
                ' Left-pads with zeros to eight characters, so 1234 becomes 00001234; a value
                ' longer than eight keeps only its last eight characters.
                GetDataExceptKensaFromChuukanTable = VB.Right("00000000" + Data, 8)
                Exit Function

            Case "1"
                ' Converts to full-width characters; the 0 is the locale ID argument.
                GetDataExceptKensaFromChuukanTable = VB.StrConv(Data, VbStrConv.Wide, 0)
                Exit Function

            Case "2"
                GetDataExceptKensaFromChuukanTable = VB.StrConv(Data, VbStrConv.Narrow)
                Exit Function

            Case "3"
                GetDataExceptKensaFromChuukanTable = VB.StrConv(Data, VbStrConv.Wide)
                Exit Function

            Case "4"
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function

            Case "5"
                ' The full-width conversion also turns half-width spaces into full-width ones, and
                ' all of these are then removed, so "A B" becomes "ＡＢ".
                GetDataExceptKensaFromChuukanTable = VB.Replace(VB.StrConv(Data, VbStrConv.Wide), "　", "")
                Exit Function

            Case "6"
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function

            Case "7"
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function

            Case "8"
                ' Uses the same zero padding as key 0, but to ten characters.
                GetDataExceptKensaFromChuukanTable = VB.Right("0000000000" + Data, 10)
                Exit Function

            Case "9"
                GetDataExceptKensaFromChuukanTable = VB.StrConv(Data, VbStrConv.Wide)
                Exit Function

            Case KITEL '"10"  '電話番号
                GetDataExceptKensaFromChuukanTable = "tel:" + Data
                Exit Function
            Case KIADDR '"11"  '住所
                GetDataExceptKensaFromChuukanTable = VB.StrConv(Data, VbStrConv.Wide)
                Exit Function
            Case KIPOST '"12"  '郵便番号
                GetDataExceptKensaFromChuukanTable = Data

                Exit Function
            Case JKHIGHTIME '"13"  '有効期限
                ' Like with eight # signs requires exactly eight digits. A mismatch only logs an
                ' error record for the patient and month, and the value is still returned as it
                ' is.
                If Not Data Like "########" Then
                    Call kenshin_PrintErrorRecord("特定健診の有効期限が正しく入力されていません。", "カルテで特定健診の保険に有効期限を入力してください。", kanjanum, SIMONTH)
                End If
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function
            Case JKBAN ' "14"  '受診券整理番号
                ' Eleven # signs mean exactly eleven digits; a mismatch is reported but the value
                ' is not rejected.
                If Not Data Like "###########" Then
                    Call kenshin_PrintErrorRecord("受診券整理番号が正しく入力されていません。", "カルテで特定健診の保険に整理番号を入力してください。", kanjanum, SIMONTH)
                End If
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function
            Case KETIME '"15"
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function

            Case DAIKOUBAN '"16"
                GetDataExceptKensaFromChuukanTable = Data

                Exit Function

            Case KIHON_ITAKURYO '"17"
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function
            Case KENSHIN_MADOGUCHIFUTAN '"18"  '窓口負担額
                ' Zero-padded to six characters, so 500 becomes 000500.
                GetDataExceptKensaFromChuukanTable = VB.Right("000000" + Data, 6)
                Exit Function
            Case SHIDOU_ITAKURYO '"19"
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function
            Case SHIDOU_FUTANKIN ' "20"
                ' An empty value exits without an assignment, so the function returns Nothing
                ' rather than the 0 that the neighbouring guidance keys return.
                If Data = "" Then
                    Exit Function
                Else
                    GetDataExceptKensaFromChuukanTable = Data
                    Exit Function
                End If
            Case SHIDOU_KAISHIJI_WARIAI '"21"
                ' An empty value for this key and for each of the following guidance keys defaults
                ' to 0.
                If Data = "" Then
                    GetDataExceptKensaFromChuukanTable = "0"
                    Exit Function
                Else
                    GetDataExceptKensaFromChuukanTable = Data
                    Exit Function
                End If
            Case SHIDOU_SEIKYU
                If Data = "" Then
                    GetDataExceptKensaFromChuukanTable = "0"
                    Exit Function
                Else
                    GetDataExceptKensaFromChuukanTable = Data
                    Exit Function
                End If
            Case SHIDOU_TOCYU_WARIAI 'NO.23
                If Data = "" Then
                    GetDataExceptKensaFromChuukanTable = "0"
                    Exit Function
                Else
                    GetDataExceptKensaFromChuukanTable = Data
                    Exit Function
                End If
            Case SHIDOU_JISSHI_POINT 'NO.24
                If Data = "" Then
                    GetDataExceptKensaFromChuukanTable = "0"
                    Exit Function
                Else
                    GetDataExceptKensaFromChuukanTable = Data
                    Exit Function
                End If
            Case SHIDOU_KEIKAKU_POINT 'NO.25
                If Data = "" Then
                    GetDataExceptKensaFromChuukanTable = "0"
                    Exit Function
                Else
                    GetDataExceptKensaFromChuukanTable = Data
                    Exit Function
                End If
            Case RYOKEN_NUMBER '"26"  '利用券整理番号
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function
            Case RYOKEN_YUKOUKIGEN  '"27"  '利用券有効期限
                If Not Data Like "########" Then
                    Call kenshin_PrintErrorRecord("利用券有効期限が正しく入力されていません。", "カルテで利用券有効期限を入力してください。", kanjanum, SIMONTH)
                End If
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function
            Case MADOGUCHI_FUTAN_CODE '"28"  '窓口負担コード
                ' Accepts exactly one digit; anything else is reported and still returned.
                If Not Data Like "#" Then
                    Call kenshin_PrintErrorRecord("窓口負担コードが正しく入力されていません。", "カルテで利用券有効期限を入力してください。", kanjanum, SIMONTH)
                End If
                GetDataExceptKensaFromChuukanTable = Data
                Exit Function

            Case HOKEN_OPTION '"29"  '保険オプション
                ' Reached only when the record exists, because a missing HOKEN_OPTION record has
                ' already returned an empty string above.
                If Data = "" Then
                    GetDataExceptKensaFromChuukanTable = "0"
                    Exit Function
                Else
                    GetDataExceptKensaFromChuukanTable = Data
                    Exit Function
                End If

            Case MADOGUCHI_CHOSHU_CODE '"30" '窓口徴収コード
                ' An empty value defaults to 0. A key that matches none of these cases falls out
                ' of the Select and returns Nothing.
                If Data = "" Then
                    GetDataExceptKensaFromChuukanTable = "0"
                Else
                    GetDataExceptKensaFromChuukanTable = Data
                End If
                Exit Function

        End Select

    End Function

End Module
