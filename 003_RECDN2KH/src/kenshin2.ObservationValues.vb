' Builds the value element of a health-check observation in an XML document, and writes error
' records when an entered result or a required item is wrong. SetValue reads the item's metadata
' row for its data type, unit code and length or format. It then branches on the data type. PQ
' results are checked against the input range limits in ITEMBasicInfo. CO and CD results become a
' one-character code from GetResultCodeFromData. ST results become text, and an author element may
' be added through SetObservationAuthor. CheckHissuKensa scans a patient-month's results for two
' required item codes.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Partial Module kenshin2
#Region "パス・テーブル名の定数"

    ''' <summary>
    ''' SetValue opens its own connection with this string on each call and closes it in its Finally
    ''' block.
    ''' </summary>
    Public Const ConnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & RECDN2KH_PATH

#End Region

    '/*--------------------------------------------------------------------------------------------------------*/
    Public Sub SetValue(ByVal parent As Object, ByVal kensaRow As DataRow, ByVal rsKensaInfo As OleDb.OleDbDataReader, ByVal kanjanum As String, ByVal SIMONTH As String)
        '/*--------------------------------------------------------------------------------------------------------*/
        Dim strKensaKekka, xmlDataType, unitCode, strMaxLength As String
        ' Stays empty when the unit column is blank or whitespace, and an empty unitCode means no
        ' unit attribute is written later.
        unitCode = ""
        xmlDataType = rsKensaInfo("XMLデータ型").ToString
        If VB.Len(VB.Trim(rsKensaInfo("UCUM単位コード").ToString)) <> 0 Then
            unitCode = rsKensaInfo("UCUM単位コード")
        End If
        strMaxLength = rsKensaInfo("最大バイト長またはフォーマット").ToString

        Dim cxmlValue As Object = CreateNode(parent, "value")
        ' The PQ branch can overwrite this type with CD when the result falls outside the item's
        ' input range.
        SetNodeAttribute(cxmlValue, "xsi:type", xmlDataType)

        strKensaKekka = kensaRow(KENSAKEKKA_FIELD).ToString

        Dim strData, Findstr As String
        Dim j As Integer

        Dim cnADO As New OleDb.OleDbConnection(ConnStr)
        Try
        cnADO.Open()
        ' A data type other than PQ, CO, CD or ST leaves the value node with only its xsi:type
        ' attribute.
        Select Case xmlDataType
            '   データ型：PQ(タイプ＆単位つき数値)
            Case "PQ"
                Dim cmdADO As OleDb.OleDbCommand
                Dim rsItemBasicInfo As OleDb.OleDbDataReader

                strData = "SELECT * FROM ITEMBasicInfo"
                cmdADO = cnADO.CreateCommand
                cmdADO.CommandText = strData
                rsItemBasicInfo = cmdADO.ExecuteReader

                Dim blnMatch As Boolean
                blnMatch = False
                ' Scans the whole table in a loop. On a match the reader stays on the matching
                ' row, so the range columns read below come from that item.
                While rsItemBasicInfo.Read() = True
                    If rsItemBasicInfo("id3ncode").ToString = rsKensaInfo("id3ncode").ToString Then
                        'rsItemBasicInfoとrsKensaInfoのid3ncodeが一致した場合はフラグをTrueに設定して抜ける
                        blnMatch = True
                        Exit While
                    End If
                End While
                ' Items with no basic-info row are never range-checked and always get the
                ' formatted value and the unit.
                If blnMatch = False Then
                    SetNodeAttribute(cxmlValue, "value", FormatKensaKekka(strKensaKekka, strMaxLength))
                    If VB.Len(unitCode) <> 0 Then SetNodeAttribute(cxmlValue, "unit", unitCode)
                Else
                    ' Val gives 0 for text that is not numeric. Example: with an upper limit of
                    ' 500, a result of "520" or "500" gets code H and displayName 以上 instead of a
                    ' value. With a lower limit of 5, a result of "3" gets code L. In both cases
                    ' no value or unit attribute is written.
                    If Val(strKensaKekka) >= rsItemBasicInfo("入力範囲上限") Then
                        SetNodeAttribute(cxmlValue, "xsi:type", "CD")
                        SetNodeAttribute(cxmlValue, "code", "H")
                        SetNodeAttribute(cxmlValue, "codeSystem", "2.16.840.1.113883.5.83")
                        SetNodeAttribute(cxmlValue, "codeSystemName", "ObservationInterpretation")
                        SetNodeAttribute(cxmlValue, "displayName", "以上")
                    ElseIf Val(strKensaKekka) <= rsItemBasicInfo("入力範囲下限") Then
                        SetNodeAttribute(cxmlValue, "xsi:type", "CD")
                        SetNodeAttribute(cxmlValue, "code", "L")
                        SetNodeAttribute(cxmlValue, "codeSystem", "2.16.840.1.113883.5.83")
                        SetNodeAttribute(cxmlValue, "codeSystemName", "ObservationInterpretation")
                        SetNodeAttribute(cxmlValue, "displayName", "以下")
                    Else
                        SetNodeAttribute(cxmlValue, "value", FormatKensaKekka(strKensaKekka, strMaxLength))
                        If VB.Len(unitCode) <> 0 Then SetNodeAttribute(cxmlValue, "unit", unitCode)
                    End If
                End If
                rsItemBasicInfo.Close()
                cmdADO.Dispose()

                ' The range check does not skip this test, so results coded H or L are still
                ' validated. One error record is printed for each offending character, so a result
                ' with several bad characters yields several records.
                Findstr = VB.Compatibility.VB6.Support.Format(strKensaKekka, strMaxLength)

                'フォーマット外の文字があった場合はエラー
                For j = 1 To VB.Len(Findstr)
                    If (Not (VB.Mid(Findstr, j, 1) Like "#")) And (VB.Mid(Findstr, j, 1) <> ".") Then
                        kenshin_PrintErrorRecord("検査「" & rsKensaInfo("ＸＭＬ表示名") & "」の結果入力方法が正しくありません。", "カルテで検査結果を数字で入力してください。", kanjanum, SIMONTH)
                    End If
                Next

            Case "CO", "CD"
                Dim strDate As String

                strDate = kensaRow("data0")

                ' The code is the first character of the result, converted to half-width.
                SetNodeAttribute(cxmlValue, "code", GetResultCodeFromData(strKensaKekka, rsKensaInfo))

                ' Like "#" passes only a single digit, so an empty result or a non-digit first
                ' character produces an error record.
                If Not (GetResultCodeFromData(strKensaKekka, rsKensaInfo) Like "#") Then
                    kenshin_PrintErrorRecord("検査「" & rsKensaInfo("ＸＭＬ表示名") & "」の結果入力方法が正しくありません。", "カルテで検査結果をコードで入力してください。", kanjanum, SIMONTH)
                End If


            Case "ST"

                ' When the author flag is 1, the item named by this row is looked up in
                ' XMLhc08tab. Its id3ncode then selects the author's name from the intermediate
                ' data.
                If CInt(rsKensaInfo("author要素")) = 1 Then
                    Dim cmdADO As OleDb.OleDbCommand
                    Dim rsitemMaster As OleDb.OleDbDataReader
                    Dim blnMatch As Boolean

                    Findstr = "SELECT * FROM XMLhc08tab"
                    cmdADO = cnADO.CreateCommand
                    cmdADO.CommandText = Findstr
                    rsitemMaster = cmdADO.ExecuteReader

                    '現在参照されている検査コードで検索
                    blnMatch = False
                    While rsitemMaster.Read = True
                        If rsitemMaster("ＸＭＬ用項目コード17桁") = rsKensaInfo("author要素で表現される項目番号") Then
                            blnMatch = True
                            Exit While
                        End If
                    End While

                    If blnMatch = True Then
                        ' The reader is still on the matched row, so its id3ncode belongs to the
                        ' referenced item.
                        SetObservationAuthor(parent, kanjanum, SIMONTH, rsitemMaster("id3ncode"))
                    End If
                    rsitemMaster.Close()
                    cmdADO.Dispose()
                End If

                ' A null remark or any remark other than "YYYYMMDD" turns the text into full-width
                ' characters cut to 128 characters. A date-formatted item keeps its raw text.
                If IsDBNull(rsKensaInfo("備考(厚労省手引き版）")) Then
                    SetNodeText(cxmlValue, VB.Left(VB.StrConv(strKensaKekka, VbStrConv.Wide), 128))
                ElseIf rsKensaInfo("備考(厚労省手引き版）") = "YYYYMMDD" Then
                    SetNodeText(cxmlValue, strKensaKekka)
                Else
                    SetNodeText(cxmlValue, VB.Left(VB.StrConv(strKensaKekka, VbStrConv.Wide), 128))
                End If
        End Select

        Finally
            cnADO.Close()
            cnADO.Dispose()
        End Try
    End Sub

    'DB ver.
    Public Sub CheckHissuKensa(ByVal kanjanum As String, ByVal SIMONTH As String)

        Dim strIten As String
        Dim itemCode As String
        Dim hasD110, hasT210 As Boolean

        Using DB As New OleDbRecdn2kh(RECDN2KH_PATH)
            Dim rsXmlHc08 As OleDb.OleDbDataReader = DB.OpenRecordSet(kenshinTableName)
            Dim hensoKensaTable As DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)

            ' Each flag becomes True if any row maps to its code, so duplicate rows do no harm.
            For Each kensaRow As DataRow In hensoKensaTable.Rows
                strIten = kensaRow("data0")
                itemCode = kenshin_util.GetJLAC10codeFromKusuridbf(strIten)

                Select Case itemCode
                    Case "9N5110000000000" '医師の診断（判定）
                        hasD110 = True
                    Case "9N5160000000000" '健康診断を実施した医師の氏名
                        hasT210 = True
                End Select
            Next

            ' Each missing item gets its own error record, so when both are missing two records
            ' are printed.
            If hasD110 = False Then
                kenshin_PrintErrorRecord("項目「医師の診断(判定)」がカルテにありません。", _
                "必須項目ですので、「健康診断を実施した医師の氏名」とともに入力してください。", _
                kanjanum, SIMONTH)
            End If

            If hasT210 = False Then
                kenshin_PrintErrorRecord("項目「健康診断を実施した医師の氏名」がカルテにありません。", _
                "必須項目ですので、「医師の診断(判定)」とともに入力してください。", _
                kanjanum, SIMONTH)
            End If
        End Using
    End Sub


    Public Sub SetObservationAuthor(ByVal parent As Object, ByVal kanjanum As String, ByVal SIMONTH As String, ByVal id3ncode As String)
        ' Clone copies only the schema. The matching rows are copied into it one at a time below.
        Dim cloneTable As DataTable = tyukanDataTable.Clone
        Dim tyukanTable As DataTable = tyukanDataTable
        Dim newDataRow As DataRow
        Dim tyukanDataRow, selectDataRow As DataRow
        Dim selectDataRows As DataRow()
        Dim xmlAuthor As Object
        Dim strAuthorName As String
        Dim xmlAssignedPerson As Object
        Dim xmlNode As Object
        Dim xmlAssignedAuthor As Object
        Dim xmlTime As Object
        Dim xmlId As Object

        '中間DataTableを作成する
        selectDataRows = tyukanTable.Select("KANJA = " & kanjanum & " AND SIMONTH = " & SIMONTH & " AND RECORD = 'KK' AND DATA0 = '" & id3ncode & "'")
        For Each selectDataRow In selectDataRows
            newDataRow = cloneTable.NewRow
            newDataRow.ItemArray = selectDataRow.ItemArray
            cloneTable.Rows.Add(newDataRow)
        Next

        ' If there is no matching row, no author element is added. If there are several, only the
        ' first is used.
        If cloneTable.Rows.Count <> 0 Then
            tyukanDataRow = cloneTable.Rows(0)
        Else
            Exit Sub
        End If

        strAuthorName = tyukanDataRow(KENSAKEKKA_FIELD).ToString

        ' The time and id are marked with nullFlavor NI. Only the person's name, taken from the
        ' result field of the matched row, carries data.
        xmlAuthor = CreateNode(parent, "author")

        xmlTime = CreateNode(xmlAuthor, "time")
        SetNodeAttribute(xmlTime, "nullFlavor", "NI")

        xmlAssignedAuthor = CreateNode(xmlAuthor, "assignedAuthor")


        xmlId = CreateNode(xmlAssignedAuthor, "id")
        SetNodeAttribute(xmlId, "nullFlavor", "NI")
        xmlAssignedPerson = CreateNode(xmlAssignedAuthor, "assignedPerson")
        xmlNode = CreateNode(xmlAssignedPerson, "name")
        SetNodeText(xmlNode, strAuthorName)
    End Sub

    Public Function GetResultCodeFromData(ByVal data As String, ByVal rs As OleDb.OleDbDataReader) As String
        ' Example: a result of "１２" gives "1". An empty string gives an empty code.
        Return (StrConv(VB.Left(data, 1), VbStrConv.Narrow))
    End Function

End Module
