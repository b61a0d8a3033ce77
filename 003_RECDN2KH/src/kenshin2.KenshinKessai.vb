' Builds the checkup claim XML for one patient and month, then saves it to the given path. It
' loads a template, fills the subject and card fields from the intermediate data, adds price
' breakdown nodes for each item, and writes the settlement totals. Intermediate rows come from the
' shared tyukanDataTable, filtered by record type (KI for unit prices, KK for results, KM for
' burdens) and sorted by NUM. Each item's JLAC10 code is looked up in the kenshin table, and that
' lookup classifies the item as an "other" item or a "detail" item. The two counts and the
' flat-rate flag choose claim type 1–5, and the claim type decides which payment nodes go around
' paymentForBasic. Classification also reads the shared m_age.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Module kenshin2

    '##Summary 健診結果の請求情報XMLファイルの作成
    '##Remark 2010.07月現在 正式版作成なし、暫定版作成あり
    Public Sub CreateKenshinKessaiJohoXMLFile(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal path As String)
        ' Starts at 0 and rises once for each of collection keys 1–3 that holds a value, and once
        ' more for each result row whose extra begins with <L>19090</L>.
        Dim kosuDetail As Integer = 0 '詳細単価区分数
        ' Rises once for each KK result row that GetKensaType classifies as "0".
        Dim kosuOther As Integer = 0 '併施項目区分数
        ' Gets no value until the counts are final; 5 (flat rate) takes priority over every
        ' count-based value.
        Dim claimtype As Integer '請求区分

        'テンプレートファイルの読み込み
        XML_Load(pathTemplateKessai)

        '代行機関コード
        SetXmlTextData("checkupClaim/encounter/serviceEventType/@code", "1")

        'テンプレートに請求エレメントすべて記入
        SetXmlTextData("/checkupClaim/subjectPerson/performerOrganization/id/@extension", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "8"))
        ' The third argument of each call picks one non-test field of the patient's intermediate
        ' record, so the key paired with each XPath decides which value lands in which element.
        SetXmlTextData("/checkupClaim/subjectPerson/insuranceCard/insurerNumber/@extension", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0"))
        SetXmlTextData("/checkupClaim/subjectPerson/insuranceCard/symbol/@extension", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "1"))
        Dim NodeInsuranceCard = GetSingleNode("/checkupClaim/subjectPerson/insuranceCard")
        Dim NodeSymbol = GetSingleNode("/checkupClaim/subjectPerson/insuranceCard/symbol")
        SetXmlTextData("/checkupClaim/subjectPerson/insuranceCard/number/@extension", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "2"))
        SetXmlTextData("/checkupClaim/subjectPerson/name/text()", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "5"))
        SetXmlTextData("/checkupClaim/subjectPerson/addr/text()", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "3"))
        SetXmlTextData("/checkupClaim/subjectPerson/addr/postalCode/text()", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "4"))
        SetXmlTextData("/checkupClaim/subjectPerson/birthTime/@value", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "7"))
        SetXmlTextData("/checkupClaim/subjectPerson/administrativeGender/@code", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "6"))
        SetXmlTextData("/checkupClaim/checkupCard/id/@extension", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, JKBAN))
        SetXmlTextData("/checkupClaim/checkupCard/effectiveTime/high/@value", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, JKHIGHTIME))

        '保険のオプションが定額なのかどうか
        Dim IsTeigaku As Boolean = False

        ' Holds the window co-payment. Val turns a blank or non-numeric field into 0, which the
        ' code below treats as "no co-payment".
        Dim kensinKouiAmount As Integer

        Dim strHokenOption As String

        ' HOKEN_OPTION "1" marks flat-rate insurance, and almost every later branch splits on
        ' IsTeigaku.
        strHokenOption = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, HOKEN_OPTION)
        If strHokenOption = "1" Then
            IsTeigaku = True
        Else
            IsTeigaku = False
        End If

        '健診窓口負担
        kensinKouiAmount = Val(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KENSHIN_MADOGUCHIFUTAN))

        '拡張仕様書2.3版対応-------------------------------------------------------------------
        ' ･｢高額療養費現物給付適用区分｣の値設定は[保険区分コードが定額(*1)の場合]除き、以下の通り(Ver.2.3)
        ' 　1. [請求情報.総費用情報.健診窓口負担(190)]の値が０の場合、　‘1’
        ' 　2. [請求情報.総費用情報.健診窓口負担(190)]の値が０以外の場合、　‘2’
        '   *1　[被保険者情報.保険区分コード(20)]の値が’1’
        If Not IsTeigaku Then
            ' Applies only to non-flat-rate claims: a co-payment of 0 gives code "1", any other
            ' value gives "2".
            If kensinKouiAmount = 0 Then
                SetXmlTextData("/checkupClaim/checkupCard/chargeTypeBasic/@code", "1")
            Else
                SetXmlTextData("/checkupClaim/checkupCard/chargeTypeBasic/@code", "2")
            End If
        End If
        '--------------------------------------------------------------------------------------

        ' 上記の拡張仕様書2.3版対応として、下の 基本項目の内訳 を関連付ける、関連させた場合に基本項目の内訳があっても値を表示しない、を追加

        '健診の窓口負担が存在し、かつ自己負担がない場合
        If Not IsTeigaku Then
            If kensinKouiAmount > 0 Then
                ' Left-pads to six digits and keeps the last six; for example, 1500 becomes
                ' "001500".
                SetXmlTextData("/checkupClaim/checkupCard/chargeTypeBasic/amount/@value", Right("000000" & CStr(kensinKouiAmount), 6))
            Else ' 健診窓口負担がない場合、ノードを削除
                ' With no positive co-payment, the amount child is removed from the template, so
                ' chargeTypeBasic carries only its code.
                Dim NodeChargeTypeBasic = GetSingleNode("/checkupClaim/checkupCard/chargeTypeBasic")
                Dim NodeCHargeTypeBasicAmount = GetSingleNode("/checkupClaim/checkupCard/chargeTypeBasic/amount")
                NodeChargeTypeBasic.removeChild(NodeCHargeTypeBasicAmount)
            End If
        End If

        Dim kensakekkaTable As DataTable
        Dim itakuryoDataTable As DataTable
        ' KI rows for this patient, in NUM order; Data1 of each row holds an item's unit price.
        itakuryoDataTable = MakeTableFromTyukanDataTable("KANJA = " & kanjanum & " AND RECORD = 'KI'")
        ' KK rows for this patient and month, in NUM order; each row is a result item to classify
        ' below.
        kensakekkaTable = MakeKensakekkaTable(kanjanum, SIMONTH)

        'Collectionキーが存在しない場合は-1をセットする
        Dim ShousaiItakuryoCollection As Collection
        ' Keys "1" to "3" hold the summed unit price of each detail group, or -1 when no item of
        ' that group was found.
        ShousaiItakuryoCollection = MakeShousaiItakuryoCollection(kanjanum, SIMONTH, itakuryoDataTable)
        ' Each key that holds a value adds one, so kosuDetail is 0 to 3 at this point.
        If ShousaiItakuryoCollection("1") <> -1 Then
            kosuDetail = kosuDetail + 1
        End If
        If ShousaiItakuryoCollection("2") <> -1 Then
            kosuDetail = kosuDetail + 1
        End If
        If ShousaiItakuryoCollection("3") <> -1 Then
            kosuDetail = kosuDetail + 1
        End If

        SetXmlTextData("/checkupClaim/settlement/commissionType/@code", "1") '代行方法区分（固定値“1”）

        '拡張仕様書2.3版対応（ここ-------------------------------------------------------------
        ' ･[請求情報.結算情報.保険適用区分コード]の値が‘1’の場合、以下のエレメントの値は出力しないこととする(Ver.2.3)
        ' 　1. 基本項目の単位単価 ※単位単価…単価
        ' 　2. [診療情報.診療費用単価内訳.診療行為項目コード(20)]の値が‘2’の場合の診療費用単価内訳(サブツリー単位)
        ' 　　　※基本項目の診療費用単価内訳をクリアする
        '--------------------------------------------------------------------------------------

        If Not IsTeigaku Then
            ' Only non-flat-rate claims get the basic unit price written.
            SetXmlTextData("/checkupClaim/settlement/unitPriceBasic/amount/@value", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIHON_ITAKURYO)) '基本項目の単位単価
        End If

        Dim NodeSettlement = GetSingleNode("/checkupClaim/settlement")
        ' paymentForBasic is the anchor: breakdown nodes are inserted ahead of it, and payment
        ' nodes are inserted after it.
        Dim NodePaymentForBasic = GetSingleNode("/checkupClaim/settlement/paymentForBasic")

        Dim i As Integer

        If Not IsTeigaku Then
            If kosuDetail > 0 Then
                ' Visits keys 1 to 3 in order. Each group that holds a value gets a
                ' unitPriceDetail with its summed price and its group number as the observation
                ' code.
                For i = 1 To 3
                    Dim itakuryo As Integer
                    itakuryo = ShousaiItakuryoCollection(CStr(i))
                    If itakuryo <> -1 Then
                        Dim NodeUnitPriceDetail = CreateNodeBefore(NodePaymentForBasic, "unitPriceDetail") '詳細項目の診療費用単価内訳サブツリー
                        Dim NodeAmount = CreateNode(NodeUnitPriceDetail, "amount")
                        SetNodeAttribute(NodeAmount, "value", itakuryo) '詳細項目の単位単価
                        Dim NodeObservation = CreateNode(NodeUnitPriceDetail, "observation")
                        SetNodeAttribute(NodeObservation, "code", i) '詳細項目番号
                    End If
                Next
            End If
        End If

        Dim record As DataRow
        Dim jlac10codeFromKusuridbf As String
        Dim NodeUnitPriceOther As Object
        Dim NodeObservationOther As Object
        ' Each result row becomes an "other" breakdown, becomes an extra "detail" breakdown, or is
        ' skipped, depending on its classification and its extra marker.
        For Each record In kensakekkaTable.Rows
            '詳細ではない検診の検診費用採番のとき
            If GetKensaType(record("data0"), kanjanum, SIMONTH, record("extra")) = "0" Then
                kosuOther = kosuOther + 1
                NodeUnitPriceOther = CreateNodeBefore(NodePaymentForBasic, "unitPriceOther") '併施項目の診療費用単価内訳サブツリー
                Dim NodeAmount = CreateNode(NodeUnitPriceOther, "amount")
                SetNodeAttribute(NodeAmount, "value", GetItakuryo(record("data0"), kanjanum, SIMONTH)) '併施項目の単位単価
                NodeObservationOther = CreateNode(NodeUnitPriceOther, "observation")
                jlac10codeFromKusuridbf = GetJLAC10codeFromKusuridbf(record("data0"))
                SetNodeAttribute(NodeObservationOther, "code", GetJLAC10Code17(jlac10codeFromKusuridbf)) '請求区分17桁コード
                ' A fixed code-system identifier, written only on "other" observations.
                SetNodeAttribute(NodeObservationOther, "codeSystem", "1.2.392.200119.6.1005") 'コード体系識別

                '詳細ではない検診の検診費用採番でないとき
            ElseIf Left(record("extra"), 12) = "<L>19090</L>" Then
                kosuDetail = kosuDetail + 1
                Dim NodeUnitPriceDetail = CreateNodeBefore(NodePaymentForBasic, "unitPriceDetail")
                Dim NodeAmount = CreateNode(NodeUnitPriceDetail, "amount")
                SetNodeAttribute(NodeAmount, "value", GetItakuryo(record("data0"), kanjanum, SIMONTH))
                NodeObservationOther = CreateNode(NodeUnitPriceDetail, "observation")
                jlac10codeFromKusuridbf = GetJLAC10codeFromKusuridbf(record("data0"))
                SetNodeAttribute(NodeObservationOther, "code", GetJLAC10Code17(jlac10codeFromKusuridbf))
            End If
        Next

        '請求区分から請求区分を取得
        If IsTeigaku Then
            ' Example: a non-flat claim with kosuOther = 2 and kosuDetail = 1 gets type 4. A
            ' flat-rate claim gets 5 whatever the counts are.
            claimtype = 5
        ElseIf kosuOther = 0 And kosuDetail = 0 Then
            claimtype = 1
        ElseIf kosuOther = 0 And kosuDetail > 0 Then
            claimtype = 2
        ElseIf kosuOther > 0 And kosuDetail = 0 Then
            claimtype = 3
        ElseIf kosuOther > 0 And kosuDetail > 0 Then
            claimtype = 4
        End If

        ' Option Strict Off lets the Integer pass where text is expected.
        SetXmlTextData("/checkupClaim/settlement/claimType/@code", claimtype)

        '拡張仕様書2.3版対応-------------------------------------------------------------------
        '･[請求情報.総費用情報.詳細項目の有無区分]の値が‘2’の場合、
        '  [請求情報.結算情報.詳細項目の計]以下の４項目を追加および削除し整合性を保つこと(Ver.2.3)
        '    ①結算情報の要素を削除
        '         結算情報.請求種別情報　（詳細なし）
        '         結算情報.保険適用区分コード
        '         結算情報.単位単価　（詳細項目分の単位単価）
        '         結算情報.単位、回数など　（詳細項目分）
        '    ②請求情報の要素を追加
        '         請求情報.総費用情報.詳細項目
        '             請求情報.総費用情報.詳細項目.費用区分　設定値＝‘2’（固定）
        '             請求情報.総費用情報.詳細項目.自己負担額
        '--------------------------------------------------------------------------------------

        Dim NodeCheckupCard

        ' A flat-rate claim appends chargeTypeHumanDryDock with copayment code "2" and the padded
        ' co-payment, and skips the detail and other charge nodes.
        If IsTeigaku Then
            NodeCheckupCard = GetSingleNode("/checkupClaim/checkupCard")
            Dim NodeChargeTypeHumanDryDock = CreateNode(NodeCheckupCard, "chargeTypeHumanDryDock")
            Dim NodeCopayment = CreateNode(NodeChargeTypeHumanDryDock, "copayment")
            SetNodeAttribute(NodeCopayment, "code", "2")
            Dim NodeAmount = CreateNode(NodeCopayment, "amount")
            SetNodeAttribute(NodeAmount, "value", Right("000000" & CStr(kensinKouiAmount), 6))
        Else
            ' The detail charge node gets code "1" when the detail payment is 0. Otherwise it gets
            ' code "2" and a six-digit amount.
            If kosuDetail > 0 Then
                NodeCheckupCard = GetSingleNode("/checkupClaim/checkupCard")
                Dim NodeChargeTypeDetail = CreateNode(NodeCheckupCard, "chargeTypeDetail")
                If GetPaymentForDetail(kanjanum, SIMONTH) = 0 Then
                    SetNodeAttribute(NodeChargeTypeDetail, "code", "1")
                Else
                    SetNodeAttribute(NodeChargeTypeDetail, "code", "2")
                    Dim NodeAmount = CreateNode(NodeChargeTypeDetail, "amount")
                    SetNodeAttribute(NodeAmount, "value", Right("000000" & CStr(GetPaymentForDetail(kanjanum, SIMONTH)), 6))
                End If
            End If

            ' Same rule as the detail charge node, using the payment for "other" items.
            If kosuOther > 0 Then
                NodeCheckupCard = GetSingleNode("/checkupClaim/checkupCard")
                Dim NodeChargeTypeOther = CreateNode(NodeCheckupCard, "chargeTypeOther")
                If GetPaymentForOther(kanjanum, SIMONTH) = 0 Then
                    SetNodeAttribute(NodeChargeTypeOther, "code", "1")
                Else
                    SetNodeAttribute(NodeChargeTypeOther, "code", "2")
                    Dim NodeAmount = CreateNode(NodeChargeTypeOther, "amount")
                    SetNodeAttribute(NodeAmount, "value", Right("000000" & CStr(GetPaymentForOther(kanjanum, SIMONTH)), 6))
                End If
            End If
        End If

        If Not IsTeigaku Then
            ' For non-flat claims the basic payment equals the window co-payment.
            SetXmlTextData("/checkupClaim/settlement/paymentForBasic/amount/@value", Right("000000" & CStr(kensinKouiAmount), 6))
        End If

        ' Tracks the last node inserted after paymentForBasic, so that paymentForOther lands after
        ' paymentForDetail. The resulting order is basic, detail, other.
        Dim NodeInsertAfterPaymentForDetail = NodePaymentForBasic
        Dim NodePaymentForDetail

        ' Types 2 and 4 are the ones with detail items.
        If claimtype = 2 Or claimtype = 4 Then
            NodePaymentForDetail = CreateNodeAfter(NodePaymentForBasic, "paymentForDetail")
            NodeInsertAfterPaymentForDetail = NodePaymentForDetail
            Dim NodeAmount = CreateNode(NodePaymentForDetail, "amount")
            SetNodeAttribute(NodeAmount, "value", Right("000000" & CStr(GetPaymentForDetail(kanjanum, SIMONTH)), 6))
        End If

        '---------------------------------------------

        Dim NodeUnitAmount = GetSingleNode("/checkupClaim/settlement/unitAmount")

        ' Types 3 and 4 have other items. The node goes after paymentForDetail when one exists,
        ' and otherwise directly after paymentForBasic.
        If claimtype = 3 Or claimtype = 4 Then
            Dim NodePaymentForOther = CreateNodeAfter(NodeInsertAfterPaymentForDetail, "paymentForOther")
            Dim NodeAmount = CreateNode(NodePaymentForOther, "amount")
            SetNodeAttribute(NodeAmount, "value", Right("000000" & CStr(GetPaymentForOther(kanjanum, SIMONTH)), 6))
        End If

        ' A flat-rate claim instead places paymentForOther ahead of unitAmount, carrying the
        ' co-payment.
        If claimtype = 5 Then
            Dim NodePaymentForOther = CreateNodeBefore(NodeUnitAmount, "paymentForOther")
            Dim NodeAmount = CreateNode(NodePaymentForOther, "amount")
            SetNodeAttribute(NodeAmount, "value", Right("000000" & CStr(kensinKouiAmount), 6)) '窓口負担金採番の定額分
        End If

        SetXmlTextData("/checkupClaim/settlement/unitAmount/@value", GetUnitAmount(kanjanum, SIMONTH)) '総診療費用単価
        SetXmlTextData("/checkupClaim/settlement/paymentAmount/@value", GetPaymentAmount(kanjanum, SIMONTH)) '支払総額 = 巌正機関負担額
        ' The claim total is the unit total minus the payment; for example, 8000 − 1500 gives
        ' 6500.
        SetXmlTextData("/checkupClaim/settlement/claimAmount/@value", GetUnitAmount(kanjanum, SIMONTH) - GetPaymentAmount(kanjanum, SIMONTH)) 'XML請求総額 = 総診療費用単価 - 巌正機関負担額

        ' Every node must be in place before saving, because the save is the only output.
        XML_Save(path)

        Exit Sub
    End Sub

    '##Summary 検診結果のDataTableを作成する
    Public Function MakeKensakekkaTable(ByVal kanjanum As String, ByVal SIMONTH As String) As DataTable
        ' kanjanum and SIMONTH go into the filter unquoted, so they must be numeric literals for
        ' the Select expression to parse.
        Dim selectstr As String = "KANJA = " & kanjanum & " AND SIMONTH = " & SIMONTH & " AND RECORD = 'KK'"
        MakeKensakekkaTable = MakeTableFromTyukanDataTable(selectstr)
    End Function
    '##Summary クエリからのDataTableを、上記関数に渡すstr呼び出し元を作って特定レコードのテーブルを作成する
    '##Remark レコードの順に並び変え、ソートする
    Public Function MakeTableFromTyukanDataTable(ByVal selectstr As String) As DataTable
        'レコードの並び変えのため
        Dim resultDataTable As DataTable
        Dim recordTable As DataTable
        Dim record As DataRow
        ' Both clones copy only the schema. Rows are added below, so an empty table results when
        ' nothing matches.
        resultDataTable = tyukanDataTable.Clone()
        recordTable = tyukanDataTable.Clone
        ' Copying through ItemArray detaches the new rows from tyukanDataTable, so the source
        ' table stays unchanged.
        For Each record In tyukanDataTable.Select(selectstr)
            Dim newRow As DataRow = resultDataTable.NewRow()
            newRow.ItemArray = record.ItemArray
            resultDataTable.Rows.Add(newRow)
        Next
        'ソート
        Dim view As DataView
        ' Sorting by NUM and importing in view order into a second table makes the Rows index
        ' order follow NUM.
        view = New DataView(resultDataTable)
        view.Sort = "NUM"
        Dim rowView As DataRowView
        '再構成
        For Each rowView In view
            recordTable.ImportRow(rowView.Row)
        Next
        MakeTableFromTyukanDataTable = recordTable
    End Function

    '##Summary 総診療費用単価の計算
    Public Function GetUnitAmount(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer
        ' Adds the basic unit price, with a blank field counting as 0 through Val, to the
        ' added-item and detail totals.
        GetUnitAmount = Val(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIHON_ITAKURYO)) _
                       + GetTuikaItakuryo(kanjanum, SIMONTH) + GetShousaiItakuryo(kanjanum, SIMONTH)
    End Function
    '##Summary 支払総額の計算
    Public Function GetPaymentAmount(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer
        ' Reads the same field as kensinKouiAmount, so the payment total equals the window
        ' co-payment.
        GetPaymentAmount = Val(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KENSHIN_MADOGUCHIFUTAN))
    End Function
    '##Summary XML用項目コード17桁の取得
    '##Remark 上記求める必要ないような・sAcDnCde異常
    Public Function GetJLAC10Code17(ByVal jlac10code15 As String) As String
        Dim oleRecordset As OleDbDataReader
        Using oleRecdn2kh As New OleDbRecdn2kh(RECDN2KH_PATH)
            ' Single quotes in the code are doubled so the value stays one SQL literal. Only the
            ' first matching row is read.
            oleRecordset = oleRecdn2kh.OpenQuery("SELECT * FROM " & kenshinTableName & " WHERE 項目コード１５桁 = '" & Replace(jlac10code15, "'", "''") & "'")
            If Not oleRecordset.HasRows Then
                ' Returns an empty string when no table row has this 15-digit code.
                GetJLAC10Code17 = ""
                Exit Function
            End If
            oleRecordset.Read()
            GetJLAC10Code17 = oleRecordset("XML用項目コード17桁")
        End Using
    End Function
    '##Summary 検診項目の検診区分を全部取得する
    '##Param (sAcDnCDE)
    '##Return 生成した文字はインストルクションキーに頼っているため省略
    Public Function GetKensaType(ByVal id3ncode As String, ByVal kanjanum As String, ByVal simonth As String, ByVal extra As String) As String
        ' Returns "" when the lookup finds no row, "0" for a non-detail item, or the row's
        ' condition code otherwise. A <L>19089</L> extra forces "0".
        Dim oleRecordset As OleDbDataReader
        Using oleRecdn2kh As New OleDbRecdn2kh(RECDN2KH_PATH)
            'クエリ
            Dim jlac10code As String = GetJLAC10codeFromKusuridbf(id3ncode)
            ' An empty code is logged, but the lookup still runs with it.
            If jlac10code = "" Then
                kenshin_PrintErrorRecord("異常なid3ncode : " & id3ncode, "", kanjanum, simonth)
            End If
            oleRecordset = oleRecdn2kh.OpenQuery("SELECT * FROM " & kenshinTableName & " WHERE 項目コード１５桁 = '" & Replace(jlac10code, "'", "''") & "'")
            If Not oleRecordset.HasRows Then
                GetKensaType = ""
            Else
                oleRecordset.Read()
                ' IsShousaiKenshin returns 0 only for the three groups when m_age is 65 or over.
                ' Callers treat a condition code of "2" as a detail item.
                If IsShousaiKenshin(oleRecordset("一連検査グループ識別").ToString) = 0 Then
                    GetKensaType = "0"
                Else
                    GetKensaType = oleRecordset("条件コード１※")
                End If
            End If
        End Using
        '検診Extraが<L>19089</L>の場合
        If Left(extra, 12) = "<L>19089</L>" Then GetKensaType = "0"
    End Function
    '##Summary 項目の単位単価を求める
    Public Function GetItakuryo(ByVal id3ncode As String, ByVal kanjanum As String, ByVal SIMONTH As String) As String
        '検診結果と診療項目を比較して同じものがあったとき、その単位単価を返す
        Dim detailedRecord As DataRow
        ' Matches on patient and item code only. id3ncode is quoted as text, while kanjanum stays
        ' a numeric literal.
        Dim tyukanItakuryoSelectstr As String = "KANJA = " & kanjanum & " AND RECORD = 'KI' AND DATA0 = '" & id3ncode & "'"
        Dim tyukanItakuryoTable As DataTable = MakeTableFromTyukanDataTable(tyukanItakuryoSelectstr)
        ' Defaults to "0" when no row matches. When several rows match, the first in NUM order
        ' wins.
        GetItakuryo = "0"
        If Not tyukanItakuryoTable.Rows.Count = 0 Then
            detailedRecord = tyukanItakuryoTable.Rows(0)
            GetItakuryo = detailedRecord("Data1") '中間データの単位単価を返す
        End If
    End Function
    '##Summary 単価内訳の詳細項目のコレクションの作成
    '###Param ()
    '###Return Collecton(項目番号, 単価)
    Public Function MakeShousaiItakuryoCollection(ByVal kanjanum As String, ByVal SIMONTH As String, _
                                                  ByVal itakuryoTable As DataTable) As Collection
        '検診結果と診療項目を比較して同じものがあったとき
        Using oleRecdn2kh As New OleDbRecdn2kh(RECDN2KH_PATH)
            Dim id3ncode As String
            Dim detailedRecord As DataRow
            Dim oleRecordset As OleDbDataReader
            oleRecordset = oleRecdn2kh.OpenRecordSet(kenshinTableName)
            Dim itakuryoCollection As New Collection

            ' Sentinel -1 marks a group with no items, and callers test for it before counting or
            ' emitting the group.
            itakuryoCollection.Add(-1, "1")
            itakuryoCollection.Add(-1, "2")
            itakuryoCollection.Add(-1, "3")

            For Each detailedRecord In itakuryoTable.Rows
                'クエリ
                Dim jlac10code As String
                id3ncode = detailedRecord("data0")
                jlac10code = GetJLAC10codeFromKusuridbf(id3ncode)
                If jlac10code = "" Then
                    kenshin_PrintErrorRecord("異常なid3ncode : " & id3ncode, "", kanjanum, SIMONTH)
                End If

                oleRecordset = oleRecdn2kh.OpenQuery("SELECT * FROM " & kenshinTableName & " WHERE 項目コード１５桁 = '" & Replace(jlac10code, "'", "''") & "'")
                ' AndAlso stops at the first false test, so Read runs only when rows exist. The
                ' condition code must be "2" and m_age must be under 65.
                If oleRecordset.HasRows AndAlso oleRecordset.Read _
                    AndAlso oleRecordset("条件コード１※") = "2" _
                    AndAlso m_age < 65 Then
                    ' Each of the three group IDs maps to key "1", "2" or "3". Rows of any other
                    ' group add nothing.
                    Select Case oleRecordset("一連検査グループ識別")
                        Case "2A020161001930149"
                            Dim itakuryo As Integer
                            ' The first hit replaces the -1 and later hits add to it; for example,
                            ' rows of 300 and 200 in the same group leave 500.
                            If itakuryoCollection("1") = -1 Then
                                itakuryo = detailedRecord("Data1")
                            Else
                                itakuryo = itakuryoCollection("1") + detailedRecord("Data1")
                            End If
                            ' Collection items cannot be reassigned, so the key is removed and
                            ' added again with the new sum.
                            itakuryoCollection.Remove("1")
                            itakuryoCollection.Add(itakuryo, "1")
                        Case "9A110161000000049"
                            Dim itakuryo As Integer
                            If itakuryoCollection("2") = -1 Then
                                itakuryo = detailedRecord("Data1")
                            Else
                                itakuryo = itakuryoCollection("2") + detailedRecord("Data1")
                            End If
                            itakuryoCollection.Remove("2")
                            itakuryoCollection.Add(itakuryo, "2")
                        Case "9E100161000000049"
                            Dim itakuryo As Integer
                            If itakuryoCollection("3") = -1 Then
                                itakuryo = detailedRecord("Data1")
                            Else
                                itakuryo = itakuryoCollection("3") + detailedRecord("Data1")
                            End If
                            itakuryoCollection.Remove("3")
                            itakuryoCollection.Add(itakuryo, "3")
                    End Select
                End If
            Next
            MakeShousaiItakuryoCollection = itakuryoCollection
        End Using
    End Function
    '##Summary 詳細項目の自己負担額の辞書の作成
    Public Function MakeShousaiFutanCollection(ByVal kanjanum As String, ByVal SIMONTH As String) As Collection
        'KMレコード中の本人負担を持ってくる
        Dim futanCollection As New Collection
        Dim futanRecord As DataRow
        ' KM rows are matched on the patient only, and are read in NUM order.
        Dim specialSelectstr As String = "KANJA = " & kanjanum & " AND RECORD = 'KM'"
        Dim tyukanFutanTable As DataTable = MakeTableFromTyukanDataTable(specialSelectstr)
        For Each futanRecord In tyukanFutanTable.Rows
            ' Only items classified "2" are kept. They are added without keys, so they can be read
            ' only by position, in NUM order.
            If GetKensaType(futanRecord("data0"), kanjanum, SIMONTH, futanRecord("extra")) = "2" Then
                futanCollection.Add(futanRecord("Data1"), , , )
            End If
        Next
        MakeShousaiFutanCollection = futanCollection
    End Function
    '##Summary 詳細な検診かどうかを判別する
    '##Param (Implementation Normativeに記述、判別に使用する)
    '##Return 0: 詳細ではない、1: 詳細にあたる
    '##Remark 高齢者健診を対象とする可能性は低い開発時間と照らし合わし、省いた部分がある
    Public Function IsShousaiKenshin(ByVal GroupID As String) As Integer
        'もしGroupIDに相当する項目がない場合を考慮しないと落ちる
        If m_age >= 65 And (GroupID = "2A020161001930149" Or GroupID = "9A110161000000049" Or GroupID = "9E100161000000049") Then
            IsShousaiKenshin = 0
        Else
            IsShousaiKenshin = 1
        End If
    End Function
End Module
