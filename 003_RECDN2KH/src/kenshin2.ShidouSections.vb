' Builds sections of a clinical document held in the shared kenshin_xml object, appending each new
' section as a component under /ClinicalDocument/component/structuredBody. The Subs that read data
' take a patient number and month and fetch result rows from MakeKensakekkaTable. They map each
' row's code through kenshin_util.GetJLAC10codeFromKusuridbf, look it up in XMLhg08tab (and
' XMLCodeValue) over an OleDbRecdn2kh connection, and write one entryRelationship/observation per
' accepted row under a single act. AddSyukeiJouhou and AddShoKai only create a section and hand it
' to helpers, which append into it. Each Sub that opens a connection disposes it in a Finally
' block.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports RecednChecker
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Module kenshin2

    ''' <summary>
    ''' Adds section code 90010 with a text list and one act. Each result row whose code is
    ''' 1020000001 or 1020000002 must match XMLCodeValue on both the code and its Data1 result;
    ''' 1020000003 rows are taken as free text of type ST; every other code is skipped.
    ''' </summary>
    Public Sub AddShidoKyotsu(ByVal kanjanum As String, ByVal SIMONTH As String)

        ' Counts accepted rows. The list node is only created when this reaches 1, so if no row is
        ' accepted the section keeps an empty text element and an act without any
        ' entryRelationship.
        Dim countKenshinKoumoku As Integer = 0
        Dim evn As Object
        Dim itm As Object

        Dim todokedeKoumokuCode As String
        Dim todokedeKoumokuName As String
        Dim coord, cod
        Dim observation
        Dim obsCod
        Dim obsValue
        Dim NodeList
        Dim NodeValue

        Dim NodeObject
        Dim koumokuTable
        Dim DB As OleDbRecdn2kh
        Dim koumokuRecord As OleDb.OleDbDataReader
        Dim shidoutableRecord As OleDb.OleDbDataReader

        ' Holds the list created for the first accepted row; every later item is appended to this
        ' same list.
        Dim shiteiItem As Object
        ' The section gets a code element, a text element for the readable list and a single
        ' entry/act that collects all observations.
        NodeList = kenshin_xml.GetSingleNode("/ClinicalDocument/component/structuredBody")
        NodeObject = kenshin_xml.CreateNode(NodeList, "component")
        NodeObject = kenshin_xml.CreateNode(NodeObject, "section")
        obsCod = kenshin_xml.CreateNode(NodeObject, "code")
        coord = kenshin_xml.CreateNode(NodeObject, "text")
        kenshin_xml.SetNodeAttribute(obsCod, "code", "90010")
        kenshin_xml.SetNodeAttribute(obsCod, "codeSystem", "1.2.392.200119.6.1010")
        itm = kenshin_xml.CreateNode(NodeObject, "entry")
        evn = kenshin_xml.CreateNode(itm, "act")
        kenshin_xml.SetNodeAttribute(evn, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(evn, "moodCode", "EVN")
        cod = kenshin_xml.CreateNode(evn, "code")
        kenshin_xml.SetNodeAttribute(cod, "nullFlavor", "NA")

        ' Opened before the Try so the Finally block can dispose it however the loop ends.
        DB = New OleDbRecdn2kh(RECDN2KH_PATH)

        Try
            'クエリの発行
            Dim kensakekkaTable As System.Data.DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)

            ' These readers are replaced by per-row queries in the 1020000001/1020000002 branch.
            koumokuRecord = DB.OpenRecordSet(CodeValueTableName)
            shidoutableRecord = DB.OpenRecordSet(shidouTableName)
            For Each row As DataRow In kensakekkaTable.Rows
                todokedeKoumokuCode = row.Item("data0")
                todokedeKoumokuName = row.Item("Data1")
                Dim JLAC10Code As String
                Dim dataType As String
                Dim shidouKoumokuName As String

                ' The mapped code is cut to its first 10 characters. An empty result is reported
                ' but the row still runs on, and since "" matches no branch below it is skipped.
                JLAC10Code = kenshin_util.GetJLAC10codeFromKusuridbf(todokedeKoumokuCode)
                JLAC10Code = Left(JLAC10Code, 10)
                If JLAC10Code = "" Then
                    kenshin_PrintErrorRecord("異常なid3ncode : " & todokedeKoumokuCode, " ", kanjanum, SIMONTH)
                End If
                If JLAC10Code = "1020000001" Or JLAC10Code = "1020000002" Then

                    ' The previous row's readers are closed before being replaced, so old readers
                    ' are not left open while new queries run.
                    If Not koumokuRecord Is Nothing Then koumokuRecord.Close()
                    If Not shidoutableRecord Is Nothing Then shidoutableRecord.Close()
                    ' Single quotes are doubled so a value keeps inside the SQL string literal,
                    ' e.g. O'B becomes O''B.
                    koumokuRecord = DB.OpenQuery("SELECT * FROM XMLCodeValue WHERE XML用項目コード = '" & Replace(JLAC10Code, "'", "''") & "' AND code = '" & Replace(todokedeKoumokuName, "'", "''") & "'")
                    shidoutableRecord = DB.OpenQuery("SELECT * FROM XMLhg08tab WHERE XML用項目コード = '" & Replace(JLAC10Code, "'", "''") & "'")
                    ' No XMLCodeValue match means the result isn't a recognised guidance value.
                    ' The error names the item and its result, the row is skipped and the counter
                    ' is not raised.
                    If koumokuRecord.HasRows = False Then
                        kenshin_PrintErrorRecord("検査項目「" & row.Item(NAME_FIELD) & "」の検査結果「" & row.Item(KENSAKEKKA_FIELD) & "」は特定保健指導の項目ではありません。", "カルテを見直してください。", kanjanum, SIMONTH)
                        Continue For
                    Else
                        ' Only the first matching row of each query is used; dataType comes from
                        ' the XMLhg08tab row for the same code.
                        koumokuRecord.Read()
                        shidouKoumokuName = koumokuRecord("text")
                        shidoutableRecord.Read()
                        dataType = shidoutableRecord("XMLデータ型")
                        countKenshinKoumoku += 1
                    End If
                ElseIf JLAC10Code = "1020000003" Then
                    ' Free-text items use the Data1 text itself as the displayed value.
                    shidouKoumokuName = row.Item("Data1")
                    dataType = "ST"
                    countKenshinKoumoku += 1
                Else
                    Continue For
                End If
                If countKenshinKoumoku = 1 Then
                    'root要素となる  健診タグの追加
                    shiteiItem = kenshin_xml.CreateNode(coord, "list")
                End If
                'item
                Dim itm2 As Object
                itm2 = kenshin_xml.CreateNode(shiteiItem, "item")
                ' The item text is the row's name field, a space, then the resolved name; names
                ' "A" and "B" give "A B".
                itm2.text = row.Item(NAME_FIELD) & " " & shidouKoumokuName
                'entryRelationship
                observation = kenshin_xml.CreateNode(evn, "entryRelationship")
                kenshin_xml.SetNodeAttribute(observation, "typeCode", "COMP")
                'observation 少なくとも 1 つの<component>を含む<material>や<supply>以外の<act>と<procedure>が入る。
                obsValue = kenshin_xml.CreateNode(observation, "observation")
                kenshin_xml.SetNodeAttribute(obsValue, "classCode", "OBS")
                kenshin_xml.SetNodeAttribute(obsValue, "moodCode", "EVN")

                '検査項目コード
                koumokuTable = kenshin_xml.CreateNode(obsValue, "code")
                kenshin_xml.SetNodeAttribute(koumokuTable, "code", JLAC10Code)

                '検査結果

                NodeValue = kenshin_xml.CreateNode(obsValue, "value")
                kenshin_xml.SetNodeAttribute(NodeValue, "xsi:type", dataType)

                ' For CD the raw Data1 value becomes the code attribute and the code system comes
                ' from the コード表OID column of the XMLhg08tab row read above. Any other type,
                ' including ST from the free-text branch, puts the name in the element's text.
                If dataType = "CD" Then '検査結果コード化対象なら
                    kenshin_xml.SetNodeAttribute(NodeValue, "code", todokedeKoumokuName)
                    kenshin_xml.SetNodeAttribute(NodeValue, "codeSystem", shidoutableRecord("コード表OID"))
                Else 'テキストタイプならテキストだけ入れる
                    NodeValue.text = shidouKoumokuName
                End If

            Next
        Finally
            ' Disposal runs even when a query or the XML calls throw.
            If Not DB Is Nothing Then
                DB.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds section code 90070 with an empty text element, then fills it according to kubun. The
    ''' two tests are independent; a kubun equal to neither constant leaves the section with only
    ''' its code and text.
    ''' </summary>
    Public Sub AddSyukeiJouhou(ByVal kanjanum As String,
                               ByVal SIMONTH As String,
                               ByVal kubun As String)
        Dim NodeList, NodeObject
        Dim specific_Disease_Section
        Dim obsCod
        Dim coordination

        NodeList = kenshin_xml.GetSingleNode("/ClinicalDocument/component/structuredBody")
        NodeObject = kenshin_xml.CreateNode(NodeList, "component")
        specific_Disease_Section = kenshin_xml.CreateNode(NodeObject, "section")
        obsCod = kenshin_xml.CreateNode(specific_Disease_Section, "code")
        coordination = kenshin_xml.CreateNode(specific_Disease_Section, "text")
        kenshin_xml.SetNodeAttribute(obsCod, "code", "90070")
        kenshin_xml.SetNodeAttribute(obsCod, "codeSystem", "1.2.392.200119.6.1010")
        If kubun = SHIDOU_KAISHIJI_WARIAI Then
            AddKeikakuSyukei(kanjanum, SIMONTH, specific_Disease_Section)
        End If
        If kubun = SHIDOU_SEIKYU Then
            AddJisshiSyukei(kanjanum, SIMONTH, specific_Disease_Section)
        End If
    End Sub
    ''' <summary>
    ''' Adds one act with moodCode INT to the given section. Rows whose 10-character code starts
    ''' with 1041 and exists in XMLhg08tab become observations, also with moodCode INT.
    ''' </summary>
    Public Sub AddKeikakuSyukei(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal section As Object)

        Dim evn
        Dim itm
        Dim observation
        Dim obsValue

        Dim todokedeKoumokuCode As String
        Dim todokedeKoumokuName As String
        Dim obsCod
        Dim koumokuTable
        Dim DB As OleDbRecdn2kh
        Dim shidoutableRecord As OleDb.OleDbDataReader

        Dim NodeValue
        Dim JLAC10Code As String

        itm = kenshin_xml.CreateNode(section, "entry")
        evn = kenshin_xml.CreateNode(itm, "act")
        kenshin_xml.SetNodeAttribute(evn, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(evn, "moodCode", "INT")
        obsCod = kenshin_xml.CreateNode(evn, "code")
        kenshin_xml.SetNodeAttribute(obsCod, "nullFlavor", "NA")
        ' The connection is disposed in Finally after all rows are processed.
        DB = New OleDbRecdn2kh(RECDN2KH_PATH)
        Try


            'クエリの発行
            Dim kensakekkaTable As System.Data.DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)

            shidoutableRecord = DB.OpenRecordSet(shidouTableName)

            For Each row As DataRow In kensakekkaTable.Rows
                todokedeKoumokuCode = row.Item("data0")
                todokedeKoumokuName = row.Item("Data1")

                JLAC10Code = kenshin_util.GetJLAC10codeFromKusuridbf(todokedeKoumokuCode)
                JLAC10Code = Left(JLAC10Code, 10)
                ' An empty code is reported and then falls through. It fails the length test
                ' below, so no observation is written for it.
                If JLAC10Code = "" Then
                    kenshin_PrintErrorRecord("異常なid3ncode : " & todokedeKoumokuCode, "", kanjanum, SIMONTH)
                End If

                ' A fresh XMLhg08tab query is made for every row. Codes not in the table are
                ' skipped silently, unlike in AddShidoKyotsu, which reports them.
                If Not shidoutableRecord Is Nothing Then shidoutableRecord.Close()
                shidoutableRecord = DB.OpenQuery("SELECT * FROM XMLhg08tab WHERE XML用項目コード = '" & Replace(JLAC10Code, "'", "''") & "'")
                If shidoutableRecord.HasRows = False Then
                    Continue For
                End If
                ' Only 10-character codes with prefix 1041 pass; "1041000001" is accepted, while a
                ' 9-character code or one starting 1042 is not.
                If Len(JLAC10Code) = 10 And Left(JLAC10Code, 4) = "1041" Then
                    observation = kenshin_xml.CreateNode(evn, "entryRelationship")
                    kenshin_xml.SetNodeAttribute(observation, "typeCode", "COMP")
                    obsValue = kenshin_xml.CreateNode(observation, "observation")
                    kenshin_xml.SetNodeAttribute(obsValue, "classCode", "OBS")
                    kenshin_xml.SetNodeAttribute(obsValue, "moodCode", "INT")
                    '検査項目コード
                    koumokuTable = kenshin_xml.CreateNode(obsValue, "code")
                    kenshin_xml.SetNodeAttribute(koumokuTable, "code", JLAC10Code)

                    '検査結果
                    NodeValue = kenshin_xml.CreateNode(obsValue, "value")
                    ' The value's shape follows the table's type. INT writes only the value, PQ
                    ' adds the unit from XML単位, and any other type writes xsi:type PQ without a
                    ' value attribute.
                    shidoutableRecord.Read()
                    If shidoutableRecord("XMLデータ型") = "INT" Then
                        kenshin_xml.SetNodeAttribute(NodeValue, "xsi:type", "INT")
                        kenshin_xml.SetNodeAttribute(NodeValue, "value", todokedeKoumokuName)
                    ElseIf shidoutableRecord("XMLデータ型") = "PQ" Then
                        kenshin_xml.SetNodeAttribute(NodeValue, "xsi:type", "PQ")
                        kenshin_xml.SetNodeAttribute(NodeValue, "value", todokedeKoumokuName)
                        kenshin_xml.SetNodeAttribute(NodeValue, "unit", shidoutableRecord("XML単位"))
                    Else
                        kenshin_xml.SetNodeAttribute(NodeValue, "xsi:type", "PQ")
                    End If
                End If


            Next

        Finally
            If Not DB Is Nothing Then
                DB.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Same flow as AddKeikakuSyukei, but for codes with prefix 1042. The act and observations use
    ''' moodCode EVN instead of INT.
    ''' </summary>
    Public Sub AddJisshiSyukei(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal section As Object)

        Dim evn
        Dim itm
        Dim observation
        Dim obsValue

        Dim todokedeKoumokuCode As String
        Dim todokedeKoumokuName As String
        Dim obsCod
        Dim koumokuTable
        Dim DB As OleDbRecdn2kh
        Dim shidoutableRecord As OleDb.OleDbDataReader

        Dim NodeValue
        Dim JLAC10Code As String

        itm = kenshin_xml.CreateNode(section, "entry")
        evn = kenshin_xml.CreateNode(itm, "act")
        kenshin_xml.SetNodeAttribute(evn, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(evn, "moodCode", "EVN")
        obsCod = kenshin_xml.CreateNode(evn, "code")
        kenshin_xml.SetNodeAttribute(obsCod, "nullFlavor", "NA")
        ' Disposed in Finally, as in the other Subs.
        DB = New OleDbRecdn2kh(RECDN2KH_PATH)
        Try


            'クエリの発行
            Dim kensakekkaTable As System.Data.DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)

            shidoutableRecord = DB.OpenRecordSet(shidouTableName)

            For Each row As DataRow In kensakekkaTable.Rows
                todokedeKoumokuCode = row.Item("data0")
                todokedeKoumokuName = row.Item("Data1")

                JLAC10Code = kenshin_util.GetJLAC10codeFromKusuridbf(todokedeKoumokuCode)
                JLAC10Code = Left(JLAC10Code, 10)
                If JLAC10Code = "" Then
                    kenshin_PrintErrorRecord("異常なid3ncode : " & todokedeKoumokuCode, "", kanjanum, SIMONTH)
                End If

                ' As in AddKeikakuSyukei, each row gets its own lookup, and codes missing from
                ' XMLhg08tab are skipped without an error.
                If Not shidoutableRecord Is Nothing Then shidoutableRecord.Close()
                shidoutableRecord = DB.OpenQuery("SELECT * FROM XMLhg08tab WHERE XML用項目コード = '" & Replace(JLAC10Code, "'", "''") & "'")
                If shidoutableRecord.HasRows = False Then
                    Continue For
                End If
                ' A code must be 10 characters, start with 1042 and differ from 1042000081. For
                ' example, 1042000081 is left out even when XMLhg08tab lists it.
                If Len(JLAC10Code) = 10 And Left(JLAC10Code, 4) = "1042" _
                    And JLAC10Code <> "1042000081" _
                    And JLAC10Code <> "1042000081" _
                    And JLAC10Code <> "1042000081" Then
                    observation = kenshin_xml.CreateNode(evn, "entryRelationship")
                    kenshin_xml.SetNodeAttribute(observation, "typeCode", "COMP")
                    obsValue = kenshin_xml.CreateNode(observation, "observation")
                    kenshin_xml.SetNodeAttribute(obsValue, "classCode", "OBS")
                    kenshin_xml.SetNodeAttribute(obsValue, "moodCode", "EVN")
                    '検査項目コード
                    koumokuTable = kenshin_xml.CreateNode(obsValue, "code")
                    kenshin_xml.SetNodeAttribute(koumokuTable, "code", JLAC10Code)

                    '検査結果
                    NodeValue = kenshin_xml.CreateNode(obsValue, "value")
                    ' Only the first table row for the code decides the type and unit.
                    shidoutableRecord.Read()
                    If shidoutableRecord("XMLデータ型") = "INT" Then
                        kenshin_xml.SetNodeAttribute(NodeValue, "xsi:type", "INT")
                        kenshin_xml.SetNodeAttribute(NodeValue, "value", todokedeKoumokuName)
                    ElseIf shidoutableRecord("XMLデータ型") = "PQ" Then
                        kenshin_xml.SetNodeAttribute(NodeValue, "xsi:type", "PQ")
                        kenshin_xml.SetNodeAttribute(NodeValue, "value", todokedeKoumokuName)
                        kenshin_xml.SetNodeAttribute(NodeValue, "unit", shidoutableRecord("XML単位"))
                    Else
                        kenshin_xml.SetNodeAttribute(NodeValue, "xsi:type", "PQ")
                    End If
                End If


            Next
        Finally
            If Not DB Is Nothing Then
                DB.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds section code 90030 with an empty text element, then lets two helpers append their
    ''' content into that same section.
    ''' </summary>
    Public Sub AddShoKai(ByVal kanjanum As String, ByVal SIMONTH As String)

        Dim NodeList
        Dim NodeObject
        Dim specific_Disease_Section
        Dim obsCod
        Dim coordination
        NodeList = kenshin_xml.GetSingleNode("/ClinicalDocument/component/structuredBody")
        NodeObject = kenshin_xml.CreateNode(NodeList, "component")
        specific_Disease_Section = kenshin_xml.CreateNode(NodeObject, "section")
        obsCod = kenshin_xml.CreateNode(specific_Disease_Section, "code")
        coordination = kenshin_xml.CreateNode(specific_Disease_Section, "text")
        kenshin_xml.SetNodeAttribute(obsCod, "code", "90030")
        kenshin_xml.SetNodeAttribute(obsCod, "codeSystem", "1.2.392.200119.6.1010")


        ' The call order decides the order of their content inside the section:
        ' AddShoKaiMensetsu's nodes come before AddShidouKeikaku's.
        AddShoKaiMensetsu(kanjanum, SIMONTH, specific_Disease_Section)
        AddShidouKeikaku(kanjanum, SIMONTH, specific_Disease_Section)



    End Sub

End Module
