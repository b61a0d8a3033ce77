' Builds one patient's specific health checkup XML document for one month from a template held in
' kenshin_xml. CreateKenshinJohoXMLFile loads the template and fills the header fields from the
' intermediate table through GetDataExceptKensaFromChuukanTable, keyed by patient number, month
' and a field key. It then sets the module-level m_age through GetAge and appends result entries:
' AddEntryBlocks handles rows whose GetKensaType is not "0" in the template's section, and
' AddEntryBlocks_Tuika handles rows of type "0" in a new additional-items section. Both builders
' match each result's JLAC10 code against the recdn2kh table and nest grouped results under one
' parent observation. Data problems are logged with kenshin_PrintErrorRecord, and processing
' carries on to the save.
Partial Module kenshin2



    ''' <summary>
    ''' pathTemplate must name a template that contains every XPath used below, because each field
    ''' is written into the loaded template in place; path is used only by the final save. Each
    ''' value is fetched again by its own call to GetDataExceptKensaFromChuukanTable, so keys read
    ''' twice, such as "0", "8" and "9", trigger repeat lookups.
    ''' </summary>
    Public Sub CreateKenshinJohoXMLFile(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal path As String)
        ' i does double duty: it is the loop index over the three id elements, and later it holds
        ' the counts returned by the entry builders.
        Dim i As Integer

        'テンプレート読み込み
        kenshin_xml.XML_Load(pathTemplate)

        '■／code（特定健診情報を示す）
        kenshin_xml.SetXmlTextData("/ClinicalDocument/code/@code", KITEL)

        '■／effectiveTime（作成年月日）（2011/6/30追加）
        kenshin_xml.SetXmlTextData("/ClinicalDocument/effectiveTime/@value", DateTime.Today.ToString("yyyyMMdd"))

        '■／取扱対象者（被保険者）
        '■／id(被保険者証記号/番号)
        Select Case gMSXMLVersion

            Case IE4
            Case IE5 '3.0
                ' Only under MSXML 3.0 are the three patientRole/id extension attributes filled,
                ' from keys 0, 2 and 1 into items 0, 2 and 1; under IE4 or any other version the
                ' ids stay as the template has them.
                Dim nCNode, nNode, nRoot
                ' 被保険者証記号
                nCNode = GetNodes("/ClinicalDocument/recordTarget/patientRole/id/@extension")
                nCNode.item(0).text = _
                    GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0")
                nCNode.item(2).text = _
                    GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "2")
                nCNode.item(1).text = _
                    GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "1")

                nNode = GetNodes("/ClinicalDocument/recordTarget/patientRole/id")
                nRoot = GetSingleNode("/ClinicalDocument/recordTarget/patientRole")

                nNode = GetNodes("/ClinicalDocument/recordTarget/patientRole/id")
                ' An empty extension is removed from id 0 or id 2, but id 1 keeps its attribute
                ' even when it is empty; i = "1" compares the Integer to the string through
                ' implicit conversion.
                For i = 0 To 2
                    If nNode.item(i) IsNot Nothing Then

                        If nCNode.item(i).text = "" And Not i = "1" Then
                            nNode.item(i).removeAttribute("extension")
                        End If
                    End If
                Next
            Case Else

        End Select

        '■／addr/text()........カルテ中間テーブルの番号3
        If GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "3") = "" Then
            ' A missing address only logs an error; the empty value is still written below, so the
            ' file is produced either way.
            kenshin_PrintErrorRecord("患者の住所が入力されていません。", _
                "カルテで患者の住所を入力してから再計算、XMLファイル出力をしてください。", kanjanum, SIMONTH)
        End If
        kenshin_xml.SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/addr/text()", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "3"))

        '■／postalcode/text()........カルテ中間テーブルの番号4
        If GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "4") = "" Or Not Len(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "4")) = 8 Then
            ' The postal code must be exactly 8 characters long; an empty value or one of any
            ' other length logs the same error and is still written.
            kenshin_PrintErrorRecord("患者の郵便番号が入力されていません。", _
                "カルテで患者の郵便番号を入力してから再計算、XMLファイル出力をしてください。", kanjanum, SIMONTH)
        End If


        kenshin_xml.SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/addr/postalCode/text()", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "4"))

        '■／patient/name/text()........カルテ中間テーブルの番号5
        kenshin_xml.SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/patient/name/text()", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "5"))

        '■／patient/administrativeGenderCode/@code........カルテ中間テーブルの番号6
        kenshin_xml.SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/patient/administrativeGenderCode/@code", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "6"))

        '■／patient/birthTime/@value........カルテ中間テーブルの番号7
        kenshin_xml.SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/patient/birthTime/@value", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "7"))

        '■／作成者（検診機関）
        '■／time
        kenshin_xml.SetXmlTextData("/ClinicalDocument/author/time/@value", DateTime.Today.ToString("yyyyMMdd"))

        '■／assignedAuthor/representedOrganization/id/@extension........カルテ中間テーブルの番号8
        kenshin_xml.SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/id/@extension", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "8"))

        '■／assignedAuthor/representedOrganization/name/text()........カルテ中間テーブルの番号9
        kenshin_xml.SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/name/text()", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "9"))

        '■／assignedAuthor/representedOrganization/telecom/@value........カルテ中間テーブルの番号KITEL
        kenshin_xml.SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/telecom/@value", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KITEL))

        '■／assignedAuthor/representedOrganization/addr/text()........カルテ中間テーブルの番号KIADDR
        kenshin_xml.SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/addr/text()", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIADDR))

        '■／assignedAuthor/representedOrganization/addr/postalCode/text()........カルテ中間テーブルの番号KIPOST
        kenshin_xml.SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/addr/postalCode/text()", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIPOST))

        '■／参加'■／time/high/@value........行ごと出力するため支払開始日付がは必須。
        kenshin_xml.SetXmlTextData("/ClinicalDocument/participant/time/high/@value", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, JKHIGHTIME))

        '■／participant/associatedEntity/id/@extension........カルテ中間テーブルの番号JKBAN
        kenshin_xml.SetXmlTextData("/ClinicalDocument/participant/associatedEntity/id/@extension", _
                                   GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, JKBAN))


        '■／/ClinicalDocument/participant/associatedEntity/id/@root
        kenshin_xml.SetXmlTextData("/ClinicalDocument/participant/associatedEntity/id/@root", _
                          "1.2.392.200119.6.209.1" + GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0"))

        '■／/ClinicalDocument/participant/associatedEntity/scopingOrganization/id/@extension
        kenshin_xml.SetXmlTextData("/ClinicalDocument/participant/associatedEntity/scopingOrganization/id/@extension", _
                  GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0"))

        '■／特定健康診査等実施機関
        '■／実施／code@code（特定保健指導である旨を明示する）
        kenshin_xml.SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/code/@code", "010")

        '■／実施／effectiveTime@value（特定健康診査受診日）
        kenshin_xml.SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/effectiveTime/@value", GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KETIME))

        '■／実施／assignedEntity/representedOrganization/id/@extension........カルテ中間テーブルの番号8
        kenshin_xml.SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/id/@extension", _
                  GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "8"))

        '■／実施／assignedEntity/representedOrganization/name/text()........カルテ中間テーブルの番号9
        kenshin_xml.SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/name/text()", _
                  GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "9"))

        '■／実施／assignedEntity/representedOrganization/telecom/@value........カルテ中間テーブルの番号KITEL
        kenshin_xml.SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/telecom/@value", _
                  GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KITEL))

        '■／実施／assignedEntity/representedOrganization/addr/text()........カルテ中間テーブルの番号KIADDR
        kenshin_xml.SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/addr/text()", _
                  GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIADDR))

        '■／実施／assignedEntity/representedOrganization/addr/postalCode/text()........カルテ中間テーブルの番号KIPOST
        kenshin_xml.SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/addr/postalCode/text()", _
                  GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIPOST))

        ' m_age receives the age bracket from GetAge, either 20 or 65, taken from the checkup date
        ' (KETIME key) and the birth date (key 7), before the entry blocks are built.
        m_age = 0
        ' 2009年度運用時の年齢判
        m_age = GetAge(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KETIME), GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "7"))

        '■StructuredBody
        '■／component/
        '■／component/structuredBody/
        '■／component/structuredBody/section

        'テキストブロック
        AddTextBlock(kanjanum, SIMONTH)

        '■／component/structuredBody/component/section/entry/observation
        ' 検診データをXML化している
        i = AddEntryBlocks(kanjanum, SIMONTH)
        ' AddEntryBlocks returns the number of result rows it passed over because their type is
        ' "0"; the additional-items section is built only when at least one such row exists, since
        ' AddEntryBlocks_Tuika processes exactly those rows.
        If i Then
            i = AddEntryBlocks_Tuika(kanjanum, SIMONTH)
        End If

        ' AddEntryBlocks_kinou runs only when AddEntryBlocks_Tuika returned a nonzero value.
        If i Then
            AddEntryBlocks_kinou(kanjanum, SIMONTH)
        End If

        ' The save comes last so that every header field and entry node added above is in the
        ' written file.
        XML_Save(path)    'これは入力フォルダに出力
    End Sub

    ''' <summary>
    ''' lhs is the checkup date and rhs the birth date, both as yyyyMMdd strings. The function
    ''' returns 65 when the checkup falls on or after the first day of the birth month in the year
    ''' the patient turns 65, and 20 otherwise; when neither ini setting is 1, it returns 20 without
    ''' comparing dates.
    ''' </summary>
    Public Function GetAge(ByVal lhs As String, ByVal rhs As String) As Integer
        Dim mflg As Integer     '08/10/01 メタボ年齢改修
        Dim kflg As Integer     '08/10/01 メタボ年齢改修
        Dim calcTime As Integer

        '08/10/01 メタボ年齢改修(S)
        '厚生年金被保除者退職の扱いは、本人が請求書を提出するため、考慮する必要はない。
        '関連としては、操作メニューの[65歳より国保、社保切換(0に限る、）]は使用する。
        mflg = DRSGetProfileInt("drs.ini", "getu", "TokuteiKenshin_65SaiKirikae", 1)
        ' The date comparison below runs when either the getu or the nb1 setting reads 1; only
        ' when both hold another value is the result fixed at 20.
        kflg = DRSGetProfileInt("drs.ini", "nb1", "TokuteiKenshin_65SaiKirikae", 1)

        '-- 年齢により社保・国保を切り替えない。（全て30歳以上）
        If mflg = 1 Or kflg = 1 Then
            '08/10/01 メタボ年齢改修(E)
            lhs = Left(lhs, 4) & "/" & Mid(lhs, 5, 2) & "/" & Right(lhs, 2)
            ' The birth month is kept, the day is forced to 01 and the year is raised by 65, so
            ' birth year Y and month M give the string (Y+65)/M/01. Both strings need at least 8
            ' characters in yyyyMMdd form, or the numeric and date conversions throw.
            rhs = CStr(CInt(CDbl(Left(rhs, 4)) + 65)) & "/" & Mid(rhs, 5, 2) & "/01"
            ' DateDiff("d", a, b) counts days from a to b, so the value is negative when the
            ' checkup falls before that first-of-month. A checkup on the last day of the previous
            ' month gives -1 and returns 20; a checkup on the first itself gives 0 and returns 65.
            calcTime = DateDiff("d", (DateValue(rhs)), (DateValue(lhs)))

            If calcTime < 0 Then
                GetAge = 20
            Else
                GetAge = 65
            End If
        Else
            GetAge = 20
        End If

    End Function

    ''' <summary>
    ''' The body is empty, so the text block step in the main routine leaves the document unchanged.
    ''' </summary>
    Sub AddTextBlock(ByVal kanjanum As String, ByVal SIMONTH As String)

    End Sub

    ''' <summary>
    ''' Appends entries for result rows whose GetKensaType is not "0" and returns the number of "0"
    ''' rows it skipped. A kept row with observation要素 = 1 and no group id becomes one entry. A
    ''' grouped row is written once, when the row whose XML用項目コード17桁 equals the group id is reached,
    ''' as a parent observation that nests every member row of the same result table.
    ''' </summary>
    Function AddEntryBlocks(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer

        Dim id3ncode As String
        Dim jlac10code As String
        Dim recordFound As Boolean

        Dim kensakekkaTable As DataTable
        Dim kensaRow As System.Data.DataRow

        ' Counts the rows of type "0" that are left for AddEntryBlocks_Tuika; the caller treats
        ' any nonzero value as the signal to run it.
        Dim hitXmltest As Integer = 0

        Dim outNode, eNode As Object
        Dim entryNode As Object

        ' Every entry added by this function goes under this single section node taken from the
        ' template's structuredBody.
        entryNode = GetSingleNode("/ClinicalDocument/component/structuredBody/component/section")

        ' The same table is walked twice: once by the outer loop and again, for each group parent,
        ' to collect that group's members.
        kensakekkaTable = MakeKensakekkaTable(kanjanum, SIMONTH)  'ここで身長、体重、BMIが計算されている。

        Using recdn2kh As New OleDbRecdn2kh(RECDN2KH_PATH)

            ' The Finally block is empty, so exceptions pass to the caller; the connection is
            ' still disposed by the Using block.
            Try

                '第一段階：必須項目が存在するかを、一件ずつ検査
                CheckHissuKensa(kanjanum, SIMONTH)

                '第二段階：実体の作成。検診データにあり、かつ記録すべき項目を、一件ずつ検査
                For Each kensaRow In kensakekkaTable.Rows

                    '検診結果に意義コードが登録されていないときは、記録の対象外とする
                    If GetKensaType(kensaRow("data0"), kanjanum, SIMONTH, kensaRow("extra")) <> "0" Then

                        '継続条件の共通部分（recdn2kh.mdbにレコードが存在すること）を検査
                        id3ncode = kensaRow("data0")
                        jlac10code = kenshin_util.GetJLAC10codeFromKusuridbf(id3ncode)

                        ' An empty code only logs an error; the table search below still runs with
                        ' the empty code.
                        If jlac10code = "" Then

                            kenshin_PrintErrorRecord("異常なid3ncode : " & id3ncode, _
                                    "", kanjanum, SIMONTH)
                        End If

                        '項目コードの検索
                        recordFound = False
                        ' A fresh reader is opened for each row and scanned from the first record
                        ' until the 15-digit code matches. Exit While leaves it positioned on the
                        ' matching record, which the With block then reads.
                        Dim recordsChk As OleDb.OleDbDataReader = recdn2kh.OpenRecordSet(kenshinTableName)
                        While recordsChk.Read

                            If recordsChk("項目コード１５桁") = jlac10code Then
                                recordFound = True
                                Exit While
                            End If
                        End While

                        ' An unmatched row logs an error and adds nothing to the document, and the
                        ' loop moves on to the next row.
                        If Not recordFound Then
                            '見つからないものは処理をスキップする
                            kenshin_PrintErrorRecord("検査項目「" & kensaRow(NAME_FIELD) & "」(id3ncode = " & id3ncode & ")は特定健診用の項目ではありません。", _
                                    "カルテを見直してください。", kanjanum, SIMONTH)
                        Else
                            With recordsChk

                                ' Only records whose observation要素 is 1 produce XML; other matched
                                ' records are passed over without a message.
                                If CInt(.Item("observation要素")) = 1 Then
                                    If IsDBNull(.Item("一連検査グループ識別")) Then
                                        'entryの作成
                                        outNode = CreateNode(entryNode, "entry")
                                        'entryの下にobservationノードを作成し、情報を書き込む
                                        AddObservation(outNode, kensaRow, kanjanum, SIMONTH, recordsChk)
                                    Else
                                        ' A row whose XML用項目コード17桁 differs from the group id is a
                                        ' member and writes nothing itself, because members are
                                        ' emitted when their parent row is reached. If the parent
                                        ' result is missing (IsKensaExist is false), an error
                                        ' states that this member will not be output.
                                        If IsDBNull(.Item("一連検査グループ識別")) Or .Item("XML用項目コード17桁") <> .Item("一連検査グループ識別") Then
                                            '一連検査欠損を入力の時にメッセージを出力する
                                            If Not IsKensaExist(kanjanum, SIMONTH, .Item("一連検査グループ識別")) Then
                                                kenshin_PrintErrorRecord("「" & kensaRow(NAME_FIELD) & "」を請求するには検査項目「" & GetKensaName(.Item("一連検査グループ識別")) & "」をカルテ記入してください。" & vbCrLf & "「" & kensaRow(NAME_FIELD) & "」を特定健診XMLファイルに出力しません。", "検査項目「" & GetKensaName(.Item("一連検査グループ識別")) & "」をカルテ記入してください。", kanjanum, SIMONTH)
                                            End If
                                        Else
                                            'observationノードの作成
                                            eNode = CreateNode(entryNode, "entry")

                                            '親要素（observationノード）の作成
                                            outNode = CreateNode(eNode, "observation")
                                            ' The parent observation carries class OBS, mood EVN
                                            ' and a code with nullFlavor NA; the measured values
                                            ' sit in the entryRelationship children added next.
                                            SetNodeAttribute(outNode, "classCode", "OBS")
                                            SetNodeAttribute(outNode, "moodCode", "EVN")
                                            eNode = CreateNode(outNode, "code")
                                            SetNodeAttribute(eNode, "nullFlavor", "NA")
                                            'relationshipノードの作成
                                            Dim sqlCommand As String = "SELECT * FROM XMLhc08tab"
                                            ' A separate command on the same connection serves the
                                            ' member lookups, which leaves recordsChk on its
                                            ' record so the group id test inside the loop can
                                            ' still read it.
                                            Dim dbCommand As OleDb.OleDbCommand = recdn2kh.GetConnection().CreateCommand
                                            dbCommand.CommandText = sqlCommand
                                            Dim reader As OleDb.OleDbDataReader = dbCommand.ExecuteReader

                                            For Each mrsTest As DataRow In kensakekkaTable.Rows
                                                ' Each row of the result table that IsGroupRecord
                                                ' assigns to this group adds one entryRelationship,
                                                ' in table order.
                                                If IsGroupRecord(mrsTest, .Item("一連検査グループ識別")) Then
                                                    eNode = CreateNode(outNode, "entryRelationship")
                                                    ' The reader is reopened for each member, so every
                                                    ' search starts from the first XMLhc08tab row. A
                                                    ' member with no matching row gets no typeCode and
                                                    ' no observation.
                                                    reader.Close()
                                                    reader = dbCommand.ExecuteReader
                                                    Dim flag As Boolean = False
                                                    While reader.Read
                                                        If reader.Item("項目コード１５桁") = GetJLAC10codeFromKusuridbf(mrsTest("data0")) Then
                                                            flag = True
                                                            Exit While
                                                        End If
                                                    End While
                                                    If flag Then
                                                        ' typeCode comes from the matched XMLhc08tab
                                                        ' record's 一連検査グループ関係コード, and AddObservation reads
                                                        ' that member's details from the same positioned
                                                        ' reader.
                                                        SetNodeAttribute(eNode, "typeCode", reader.Item("一連検査グループ関係コード"))
                                                        AddObservation(eNode, mrsTest, kanjanum, SIMONTH, reader)
                                                    End If
                                                End If
                                            Next
                                            reader.Close()
                                            ' The member reader and its command are released after
                                            ' each group, before the loop moves to the next result
                                            ' row.
                                            dbCommand.Dispose()

                                        End If

                                    End If
                                End If
                            End With
                        End If
                        ' The reader is closed on both the found and the not-found paths; rows of
                        ' type "0" never open one.
                        recordsChk.Close()
                    Else
                        hitXmltest = hitXmltest + 1

                    End If


                Next

            Finally
            End Try
        End Using

        AddEntryBlocks = hitXmltest

    End Function

    ''' <summary>
    ''' Handles the result rows that AddEntryBlocks skipped (GetKensaType = "0") and writes them
    ''' into a new component/section appended to structuredBody with code 01990. The lookup and
    ''' observation building follow AddEntryBlocks, but a group is written as soon as its first row
    ''' is reached, and strKensaGrp records the groups already written so their later rows are
    ''' skipped. CheckHissuKensa and MakeKensakekkaTable run again here rather than sharing results
    ''' with AddEntryBlocks.
    ''' </summary>
    Function AddEntryBlocks_Tuika(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer

        Dim id3ncode As String
        Dim jlac10code As String
        Dim recordFound As Boolean

        Dim kensakekkaTable As DataTable
        Dim kensaRow As System.Data.DataRow

        Dim hitXmltest As Integer = 0

        Dim outNode, eNode As Object
        Dim entryNode As Object

        Dim strKensaGrp() As String
        Dim k As Integer

        Dim structuredBodyNode As Object
        Dim componentNode As Object
        Dim codeNode As Object
        Dim textNode As Object

        ' A new section is created on every call, so two calls for one document add two
        ' additional-items sections; the text child is created, but nothing is written to it here.
        structuredBodyNode = GetSingleNode("/ClinicalDocument/component/structuredBody")
        componentNode = CreateNode(structuredBodyNode, "component")
        componentNode = CreateNode(componentNode, "section")
        codeNode = CreateNode(componentNode, "code")
        textNode = CreateNode(componentNode, "text")

        SetNodeAttribute(codeNode, "code", "01990")
        SetNodeAttribute(codeNode, "codeSystem", _
                     "1.2.392.200119.6.1010")
        SetNodeAttribute(codeNode, "displayName", "追加項目セクション")


        ' All entries from this function go under the new section, not under the template's own
        ' section.
        entryNode = componentNode

        Using recdn2kh As New OleDbRecdn2kh(RECDN2KH_PATH)

            Dim reader As OleDb.OleDbDataReader

            kensakekkaTable = MakeKensakekkaTable(kanjanum, SIMONTH)  'ここで身長、体重、BMIが計算されている。
            ' Group ids are stored from index 1; index 0 is never used because the search starts
            ' at k0 = 1. Unset slots hold Nothing, which VB's = treats as equal to "", so they
            ' count as free.
            ReDim strKensaGrp(20)

            Try

                '第一段階：必須項目が存在するかを、一件ずつ検査
                CheckHissuKensa(kanjanum, SIMONTH)

                ' The reader is reopened before each row's search, so every search starts from the
                ' first record of XMLhc08tab.
                reader = recdn2kh.OpenRecordSet(kenshinTableName)

                '第二段階：実体の作成。検診データにあり、かつ記録すべき項目を、一件ずつ検査
                For Each kensaRow In kensakekkaTable.Rows

                    '検診結果に意義コードが登録されているもの ? 0' をAddEntryBlocks_Tuikaで盛り込む
                    If GetKensaType(kensaRow("data0"), kanjanum, SIMONTH, kensaRow("extra")) = "0" Then


                        '継続条件の共通部分（recdn2kh.mdbにレコードが存在すること）を検査
                        id3ncode = kensaRow("data0")
                        jlac10code = kenshin_util.GetJLAC10codeFromKusuridbf(id3ncode)

                        If jlac10code = "" Then

                            kenshin_PrintErrorRecord("異常なid3ncode : " & id3ncode, _
                                    "", kanjanum, SIMONTH)
                        End If

                        '項目コードの検索
                        recordFound = False
                        reader.Close()
                        reader = recdn2kh.OpenRecordSet(kenshinTableName)
                        ' Exit While leaves the reader on the matching record, and the With block
                        ' reads from that record.
                        While reader.Read
                            If reader.Item("項目コード１５桁") = jlac10code Then
                                recordFound = True
                                Exit While
                            End If
                        End While


                        If Not recordFound Then

                            '見つからないものは処理をスキップする
                            kenshin_PrintErrorRecord("検査項目「" & kensaRow(NAME_FIELD) & "」(id3ncode = " & id3ncode & ")は特定健診用の項目ではありません。", _
                                    "カルテを見直してください。", kanjanum, SIMONTH)
                        Else

                            With reader

                                If CInt(.Item("observation要素")) = 1 Then

                                    If IsDBNull(.Item("一連検査グループ識別")) Then

                                        'entryの作成
                                        outNode = CreateNode(entryNode, "entry")
                                        'entryの下にobservationノードを作成し、情報を書き込む
                                        AddObservation(outNode, kensaRow, kanjanum, SIMONTH, reader)

                                    Else

                                        Dim k0 As Integer = 1
                                        ' With groups A and B stored in slots 1 and 2, a row of
                                        ' group B jumps to NextRow, while a row of group C takes
                                        ' slot 3 and goes on to write group C with all its
                                        ' members.
                                        For k = k0 To UBound(strKensaGrp)
                                            ' Observationの親要素（＝一連検査のところだけ特別に扱う）
                                            If .Item("一連検査グループ識別") = strKensaGrp(k) Then
                                                GoTo NextRow
                                            ElseIf strKensaGrp(k) = "" Then
                                                strKensaGrp(k) = .Item("一連検査グループ識別")
                                                Exit For
                                            Else
                                                ' Once every slot up to the upper bound is taken,
                                                ' the array grows by 10 and the new id goes in the
                                                ' next index, so the number of distinct groups has
                                                ' no fixed limit.
                                                If k = UBound(strKensaGrp) Then

                                                    ReDim Preserve strKensaGrp(k + 10)
                                                    strKensaGrp(k + 1) = .Item("一連検査グループ識別")
                                                    Exit For
                                                End If
                                            End If
                                        Next

                                        'observationノードの作成
                                        eNode = CreateNode(entryNode, "entry")

                                        '親要素（observationノード）の作成
                                        outNode = CreateNode(eNode, "observation")
                                        ' The parent observation has the same shape as in
                                        ' AddEntryBlocks: OBS, EVN and a code with nullFlavor NA,
                                        ' with members nested beneath it.
                                        SetNodeAttribute(outNode, "classCode", "OBS")
                                        SetNodeAttribute(outNode, "moodCode", "EVN")
                                        eNode = CreateNode(outNode, "code")
                                        SetNodeAttribute(eNode, "nullFlavor", "NA")
                                        'relationshipノードの作成

                                        Dim sqlCommand As String = "SELECT * FROM XMLhc08tab"
                                        ' Member lookups use their own reader, which keeps reader
                                        ' positioned on the current record for the group id test
                                        ' inside the loop.
                                        Dim dbCommand As OleDb.OleDbCommand = recdn2kh.GetConnection().CreateCommand
                                        dbCommand.CommandText = sqlCommand
                                        Dim rreader As OleDb.OleDbDataReader = dbCommand.ExecuteReader
                                        ' Unlike AddEntryBlocks, no IsKensaExist check is made
                                        ' here; the whole group is written as soon as any of its
                                        ' rows is reached.
                                        For Each mrsTest As DataRow In kensakekkaTable.Rows
                                            If IsGroupRecord(mrsTest, .Item("一連検査グループ識別")) Then
                                                eNode = CreateNode(outNode, "entryRelationship")
                                                ' A member with no matching XMLhc08tab row still
                                                ' gets an entryRelationship node, but with no
                                                ' typeCode and no observation. The reader is
                                                ' reopened for each member, so every search
                                                ' starts from the first XMLhc08tab row.
                                                rreader.Close()
                                                rreader = dbCommand.ExecuteReader
                                                Dim flag As Boolean = False
                                                While rreader.Read
                                                    If rreader.Item("項目コード１５桁") = GetJLAC10codeFromKusuridbf(mrsTest("data0")) Then
                                                        flag = True
                                                        Exit While
                                                    End If
                                                End While
                                                If flag Then
                                                    SetNodeAttribute(eNode, "typeCode", rreader.Item("一連検査グループ関係コード"))
                                                    AddObservation(eNode, mrsTest, kanjanum, SIMONTH, rreader)
                                                End If
                                            End If
                                        Next
                                        rreader.Close()
                                        dbCommand.Dispose()

                                    End If
                                End If

                            End With

                        End If
                    End If

' The GoTo lands here to skip a row whose group was already written, so control goes straight to
' the next result row.
NextRow:
                Next

            Finally
            End Try

        End Using

        ' This value goes back to the caller, whose nonzero test decides whether
        ' AddEntryBlocks_kinou runs.
        AddEntryBlocks_Tuika = hitXmltest

    End Function

End Module
