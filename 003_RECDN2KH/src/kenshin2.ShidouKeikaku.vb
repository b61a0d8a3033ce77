' Builds act and observation entries of an XML clinical document for one kanjanum and SIMONTH, and
' derives classification strings from the same data. Every method starts from MakeKensakekkaTable
' and turns each row's data0 into a ten-character code via GetJLAC10codeFromKusuridbf, then reacts
' only to specific codes. The Add methods first lay out an XML skeleton through kenshin_xml and
' then fill its attributes as matching rows turn up. A row counts only if its code is found in
' XMLhg08tab through an OleDbRecdn2kh connection, which also supplies units. The Get methods just
' scan the rows and call kenshin_PrintErrorRecord when the code they need is absent.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports RECDN2KH.kenshin_t
Imports RECDN2KH.kenshin_util
Partial Module kenshin2

    ''' <summary>
    ''' Appends one entry to section: an act with an effectiveTime, a performer, and a nested
    ''' observation whose effectiveTime holds a width. Rows whose codes are 1022000011, 1022000012,
    ''' 1022000013 and 1022000015 fill these nodes' attributes.
    ''' </summary>
    Public Sub AddShoKaiMensetsu(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal section As Object)
        Dim entryNode, actNode, kensakekkaNode, codeNode, nameNode, clinicalstart, code As Object
        Dim effectiveTime As Object
        Dim value, valueNode, entryRelationship, observation, typeNode As Object
        Dim KensakekkaTable As DataTable

        ' The whole skeleton is created before any row is read, so nodes whose code never appears
        ' stay in the output with only their fixed attributes.
        entryNode = kenshin_xml.CreateNode(section, "entry")
        actNode = kenshin_xml.CreateNode(entryNode, "act")
        kenshin_xml.SetNodeAttribute(actNode, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(actNode, "moodCode", "EVN")
        codeNode = kenshin_xml.CreateNode(actNode, "code")
        kenshin_xml.SetNodeAttribute(codeNode, "codeSystem", "1.2.392.200119.6.3003")

        clinicalstart = kenshin_xml.CreateNode(actNode, "effectiveTime")

        nameNode = kenshin_xml.CreateNode(actNode, "performer")
        kensakekkaNode = kenshin_xml.CreateNode(nameNode, "assignedEntity")
        Dim id = kenshin_xml.CreateNode(kensakekkaNode, "id")
        kenshin_xml.SetNodeAttribute(id, "nullFlavor", "NI")
        code = kenshin_xml.CreateNode(kensakekkaNode, "code")
        kenshin_xml.SetNodeAttribute(code, "codeSystem", "1.2.392.200119.6.3020")

        entryRelationship = kenshin_xml.CreateNode(actNode, "entryRelationship")
        kenshin_xml.SetNodeAttribute(entryRelationship, "typeCode", "COMP")
        observation = kenshin_xml.CreateNode(entryRelationship, "observation")
        kenshin_xml.SetNodeAttribute(observation, "classCode", "OBS")
        kenshin_xml.SetNodeAttribute(observation, "moodCode", "EVN")
        value = kenshin_xml.CreateNode(observation, "code")
        effectiveTime = kenshin_xml.CreateNode(observation, "effectiveTime")
        valueNode = kenshin_xml.CreateNode(effectiveTime, "width")


        ' The connection is disposed by Using when the loop ends; each row's lookup reader is
        ' opened on it.
        Using recd As New OleDbRecdn2kh(RECDN2KH_PATH)

            Dim Data0 As String
            Dim Data1 As String
            Dim codeinkusuridbf As String
            Dim treeTable As DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)
            Dim recdr As System.Data.OleDb.OleDbDataReader = recd.OpenRecordSet(shidouTableName)
            '検索結果件数回ループ

            For Each row As DataRow In treeTable.Rows
                Data0 = row.Item("data0") '検索結果の項目を1項目ずつ取得（JLAC10も）
                Data1 = row.Item("Data1")
                codeinkusuridbf = kenshin_util.GetJLAC10codeFromKusuridbf(Data0)
                ' Left keeps at most the first ten characters, so a longer mapped code is compared
                ' by its ten-character prefix, and a shorter one is kept whole.
                codeinkusuridbf = Left(codeinkusuridbf, 10)
                ' An empty code is only logged, and the row still goes on to the lookup below,
                ' where it is matched against an empty item code.
                If codeinkusuridbf = "" Then
                    kenshin_PrintErrorRecord("異常なid3ncode : " & Data0, "", kanjanum, SIMONTH)
                End If

                ' Doubling single quotes keeps the code inside the SQL string literal; recdr is
                ' replaced by this reader on every row.
                recdr = recd.OpenQuery("SELECT * FROM XMLhg08tab WHERE XML用項目コード = '" & Replace(codeinkusuridbf, "'", "''") & "'")
                ' A code with no XMLhg08tab row is skipped here, even if it is one of the codes
                ' tested below.
                If recdr.HasRows = False Then
                Else
                    ' These tests are independent Ifs, so when a code appears in several rows, the
                    ' last such row's Data1 is what stays in the attribute.
                    If codeinkusuridbf = "1022000012" Then
                        Dim Name As String
                        Name = Data1
                        kenshin_xml.SetNodeAttribute(codeNode, "code", Name)

                    End If
                    If codeinkusuridbf = "1022000011" Then
                        kenshin_xml.SetNodeAttribute(clinicalstart, "value", Data1)

                    End If
                    If codeinkusuridbf = "1022000015" Then
                        kenshin_xml.SetNodeAttribute(code, "code", Data1)
                    End If
                    If codeinkusuridbf = "1022000013" Then
                        'レコード検索結果から拾ってきた項目に関して処理
                        'XMLタグ属性追加

                        Call kenshin_xml.SetNodeAttribute(value, "code", codeinkusuridbf)
                        Call kenshin_xml.SetNodeAttribute(valueNode, "value", Data1)
                        ' The reader starts before its first row, so Read must run before the
                        ' XML単位 column can be read; HasRows above guarantees that a row exists.
                        recdr.Read()
                        Call kenshin_xml.SetNodeAttribute(valueNode, "unit", recdr("XML単位"))

                    End If

                End If
            Next

            '検索結果分繰り返し end
        End Using

    End Sub

    ''' <summary>
    ''' Appends an intent-mood act with no code value and adds one goal observation for each
    ''' looked-up row whose code falls in the numeric range below. The act therefore gets zero or
    ''' more entryRelationship children, in row order.
    ''' </summary>
    Public Sub AddShidouKeikaku(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal section As Object)

        Dim entryNode, actNode, kensakekkaNode, codeNode, nameNode, clinicalstart, code As Object
        Dim effectiveTime As Object
        Dim value, entryRelationship, observation, typeNode As Object
        Dim diagnosisNode As Object
        Dim DIAG As String
        Dim KensakekkaTable As DataTable

        entryNode = kenshin_xml.CreateNode(section, "entry")
        actNode = kenshin_xml.CreateNode(entryNode, "act")
        kenshin_xml.SetNodeAttribute(actNode, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(actNode, "moodCode", "INT")
        codeNode = kenshin_xml.CreateNode(actNode, "code")
        kenshin_xml.SetNodeAttribute(codeNode, "nullFlavor", "NA")

        Using recd As New OleDbRecdn2kh(RECDN2KH_PATH)

            Dim Data0 As String
            Dim Data1 As String
            Dim codeinkusuridbf As String
            Dim treeTable As DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)
            Dim recdr As System.Data.OleDb.OleDbDataReader = recd.OpenRecordSet(shidouTableName)
            '検索結果件数回ループ

            For Each row As DataRow In treeTable.Rows
                Data0 = row.Item("data0") '検索結果の項目を1項目ずつ取得（JLAC10も）
                Data1 = row.Item("Data1")
                codeinkusuridbf = kenshin_util.GetJLAC10codeFromKusuridbf(Data0)
                codeinkusuridbf = Left(codeinkusuridbf, 10)
                If codeinkusuridbf = "" Then
                    kenshin_PrintErrorRecord("異常なid3ncode : " & Data0, "", kanjanum, SIMONTH)
                End If

                ' This is the same lookup as in AddShoKaiMensetsu; here it decides whether the
                ' range test runs at all.
                recdr = recd.OpenQuery("SELECT * FROM XMLhg08tab WHERE XML用項目コード = '" & Replace(codeinkusuridbf, "'", "''") & "'")
                If recdr.HasRows = False Then
                ElseIf (CLng(codeinkusuridbf) >= 1021000020 And CLng(codeinkusuridbf) <= 1021001052) Then

                    ' CLng runs only after the lookup found rows. For example, 1021000500 lies
                    ' between 1021000020 and 1021001052 and gets an observation, while 1021001053
                    ' gets none.
                    entryRelationship = kenshin_xml.CreateNode(actNode, "entryRelationship")
                    kenshin_xml.SetNodeAttribute(entryRelationship, "typeCode", "COMP")
                    observation = kenshin_xml.CreateNode(entryRelationship, "observation")
                    kenshin_xml.SetNodeAttribute(observation, "classCode", "OBS")
                    ' GOL marks the observation as a goal, unlike the EVN observations built
                    ' elsewhere in this module.
                    kenshin_xml.SetNodeAttribute(observation, "moodCode", "GOL")
                    value = kenshin_xml.CreateNode(observation, "code")
                    kenshin_xml.SetNodeAttribute(value, "code", codeinkusuridbf)
                    Dim valueNode As Object
                    valueNode = kenshin_xml.CreateNode(observation, "value")
                    ' PQ pairs the numeric value from Data1 with the unit read from XMLhg08tab
                    ' just below.
                    kenshin_xml.SetNodeAttribute(valueNode, "xsi:type", "PQ")
                    kenshin_xml.SetNodeAttribute(valueNode, "value", Data1)
                    recdr.Read()
                    kenshin_xml.SetNodeAttribute(valueNode, "unit", recdr("XML単位"))

                End If
            Next
            '検索結果分繰り返し end
        End Using
    End Sub

    ''' <summary>
    ''' Picks a report class from which of three codes occur anywhere in the rows. The connection
    ''' opened here is not used for the decision.
    ''' </summary>
    Public Function GetHoukokuKubun(ByVal kanjanum As String, ByVal SIMONTH As String) As String
        Dim row, Data0, kanjacd, shimeDate As String
        Dim codeinkusuridbf As String
        Dim shokai, kaishi, jisshi, seikyu As Boolean
        Using recd As New OleDbRecdn2kh(RECDN2KH_PATH)

            Dim recdr As System.Data.OleDb.OleDbDataReader = recd.OpenRecordSet(kenshinTableName)
            Dim treeTable As DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)

            For Each row1 As DataRow In treeTable.Rows
                Data0 = row1.Item("data0") '検索結果の項目を1項目ずつ取得（JLAC10も）
                codeinkusuridbf = kenshin_util.GetJLAC10codeFromKusuridbf(Data0)
                codeinkusuridbf = Left(codeinkusuridbf, 10)

                ' Each flag only records that its code appeared at least once; all other codes are
                ' ignored.
                Select Case codeinkusuridbf
                    Case "1022000011"
                        kaishi = True
                    Case "1032000011"
                        jisshi = True
                    Case "1042000011"
                        seikyu = True

                End Select

            Next
            Dim ret As String
            ' Priority runs from seikyu through jisshi to kaishi. Rows holding both 1022000011 and
            ' 1032000011, for example, give SHIDOU_JISSHI_POINT.
            If seikyu Then
                ret = SHIDOU_SEIKYU
            ElseIf jisshi Then
                ret = SHIDOU_JISSHI_POINT
            ElseIf kaishi Then
                ret = SHIDOU_KAISHIJI_WARIAI
            Else
                ' When none of the three codes appears, the error is logged and ret is returned
                ' still Nothing.
                kenshin_PrintErrorRecord("保健指導報告区分がありません。", "報告区分を決めてください。", kanjanum, SIMONTH)
            End If
            Return ret
        End Using
    End Function

    ''' <summary>
    ''' Returns Data1 of the first row whose code is 1020000001; later rows with that code are not
    ''' read.
    ''' </summary>
    Public Function GetHokenShidouLevel(ByVal kanjanum As String, ByVal SIMONTH As String) As String

        Dim Data0 As String
        Dim Data1 As String
        Dim codeinkusuridbf As String
        Dim treeTable As DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)
        Dim ret As String = ""
        For Each row As DataRow In treeTable.Rows
            Data0 = row.Item("data0") '検索結果の項目を1項目ずつ取得（JLAC10も）
            Data1 = row.Item("Data1")
            codeinkusuridbf = kenshin_util.GetJLAC10codeFromKusuridbf(Data0)
            codeinkusuridbf = Left(codeinkusuridbf, 10)
            If codeinkusuridbf = "1020000001" Then
                ret = Data1
                Return ret
            End If
        Next

        ' Reached only when no row matched; the caller then gets an empty string after the error
        ' is logged.
        kenshin_PrintErrorRecord("保健指導レベルがありません。", "保健指導レベルを入力してください。", kanjanum, SIMONTH)
        Return ret
    End Function

    ''' <summary>
    ''' Uses the same three-code scan as GetHoukokuKubun with the same priority, but returns fixed
    ''' digits instead of named constants.
    ''' </summary>
    Public Function GetJisshiJiten(ByVal kanjanum As String, ByVal SIMONTH As String) As String
        Dim row, Data0, Data1, kensanum, shimeDate As String
        Dim codeinkusuridbf As String
        Dim shokai, kaishi, jisshi, seikyu As Boolean
        Using recd As New OleDbRecdn2kh(RECDN2KH_PATH)

            Dim recdr As System.Data.OleDb.OleDbDataReader = recd.OpenRecordSet(shidouTableName)
            Dim treeTable As DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)

            For Each row1 As DataRow In treeTable.Rows
                Data0 = row1.Item("data0") '検索結果の項目を1項目ずつ取得（JLAC10も）
                codeinkusuridbf = kenshin_util.GetJLAC10codeFromKusuridbf(Data0)
                codeinkusuridbf = Left(codeinkusuridbf, 10)

                Select Case codeinkusuridbf
                    Case "1022000011"
                        kaishi = True
                    Case "1032000011"
                        jisshi = True
                    Case "1042000011"
                        seikyu = True

                End Select

            Next
            Dim ret As String
            ' The mapping is seikyu to "2", jisshi to "3" and kaishi to "1". If all three codes
            ' are present, the result is "2"; if none is, ret stays Nothing.
            If seikyu Then
                ret = "2"
            ElseIf jisshi Then
                ret = "3"
            ElseIf kaishi Then
                ret = "1"
            Else
                kenshin_PrintErrorRecord("保健指導報実施時点を特定できません。", "", kanjanum, SIMONTH)
            End If
            Return ret

        End Using
    End Function

    ''' <summary>
    ''' Adds a new section with a fixed code under structuredBody. It then appends one entry per
    ''' loop step, filled by AddShienA and then AddShienB.
    ''' </summary>
    Public Sub AddKeizokuShien(ByVal kanjanum As String, ByVal SIMONTH As String)

        Dim entryNode As Object
        Dim structuredBodyNode, componentNode, sectionNode, sectionCode, sectionText As Object
        Dim diagnosisNode As Object
        Dim DIAG As String
        Dim csvline As String
        Dim number As Integer
        Dim aRowCount, bRowCount As Integer
        Dim KensakekkaTable As DataTable

        ' The XPath expects ClinicalDocument/component/structuredBody to exist already; the new
        ' component is appended after any existing children.
        structuredBodyNode = kenshin_xml.GetSingleNode("/ClinicalDocument/component/structuredBody")
        componentNode = kenshin_xml.CreateNode(structuredBodyNode, "component")
        sectionNode = kenshin_xml.CreateNode(componentNode, "section")
        sectionCode = kenshin_xml.CreateNode(sectionNode, "code")
        sectionText = kenshin_xml.CreateNode(sectionNode, "text")
        kenshin_xml.SetNodeAttribute(sectionCode, "code", "90040")
        kenshin_xml.SetNodeAttribute(sectionCode, "codeSystem", "1.2.392.200119.6.1010")
        ' aRowCount and bRowCount start at zero, so the loops below run only as far as the values
        ' GetShienAKaisuu leaves in them.
        GetShienAKaisuu(kanjanum, SIMONTH, aRowCount, bRowCount)
        ' Step 2 visits odd numbers only. An aRowCount of 4 yields entries for numbers 1 and 3,
        ' and a count of 0 yields none.
        For number = 1 To aRowCount Step 2
            entryNode = kenshin_xml.CreateNode(sectionNode, "entry")
            AddShienA(kanjanum, SIMONTH, entryNode, number)
        Next
        For number = 1 To bRowCount Step 2
            entryNode = kenshin_xml.CreateNode(sectionNode, "entry")
            AddShienB(kanjanum, SIMONTH, entryNode, number)
        Next
    End Sub

    ''' <summary>
    ''' Fills entryNode with an act that has a performer, the performer's organization, a duration
    ''' observation and an integer observation. number selects which occurrence of code 1032100011
    ''' becomes the act's effectiveTime.
    ''' </summary>
    Public Sub AddShienA(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal entryNode As Object, ByVal number As Integer)

        Dim actNode, kensakekkaNode, codeNode, nameNode, clinicalstart, code As Object
        Dim effectiveTime As Object
        Dim value, entryRelationship, observation, typeNode As Object
        Dim diagnosisNode As Object
        Dim DIAG As String
        Dim KensakekkaTable As DataTable

        actNode = kenshin_xml.CreateNode(entryNode, "act")
        kenshin_xml.SetNodeAttribute(actNode, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(actNode, "moodCode", "EVN")
        codeNode = kenshin_xml.CreateNode(actNode, "code")
        kenshin_xml.SetNodeAttribute(codeNode, "codeSystem", "1.2.392.200119.6.1113")

        clinicalstart = kenshin_xml.CreateNode(actNode, "effectiveTime")

        nameNode = kenshin_xml.CreateNode(actNode, "performer")
        kensakekkaNode = kenshin_xml.CreateNode(nameNode, "assignedEntity")
        Dim id = kenshin_xml.CreateNode(kensakekkaNode, "id")
        kenshin_xml.SetNodeAttribute(id, "nullFlavor", "NI")
        code = kenshin_xml.CreateNode(kensakekkaNode, "code")
        kenshin_xml.SetNodeAttribute(code, "codeSystem", "1.2.392.200119.6.3020")

        'representedOrganization
        Dim representedOrganization As Object
        ' The organization id carries a fixed root; its extension and the name text come from rows
        ' with codes 1042000081 and 1042000082.
        representedOrganization = kenshin_xml.CreateNode(kensakekkaNode, "representedOrganization")
        Dim id1 As Object
        Dim name As Object
        id1 = kenshin_xml.CreateNode(representedOrganization, "id")
        name = kenshin_xml.CreateNode(representedOrganization, "name")
        kenshin_xml.SetNodeAttribute(id1, "root", "1.2.392.200119.6.102")

        entryRelationship = kenshin_xml.CreateNode(actNode, "entryRelationship")
        kenshin_xml.SetNodeAttribute(entryRelationship, "typeCode", "COMP")
        observation = kenshin_xml.CreateNode(entryRelationship, "observation")
        kenshin_xml.SetNodeAttribute(observation, "classCode", "OBS")
        kenshin_xml.SetNodeAttribute(observation, "moodCode", "EVN")
        value = kenshin_xml.CreateNode(observation, "code")
        effectiveTime = kenshin_xml.CreateNode(observation, "effectiveTime")
        Dim valueNode As Object
        valueNode = kenshin_xml.CreateNode(effectiveTime, "width")

        '面接等支援A
        Dim typeNode2 As Object
        ' This second observation holds the integer value from code 1032100014, separate from the
        ' width observation built just above.
        typeNode2 = kenshin_xml.CreateNode(actNode, "entryRelationship")
        kenshin_xml.SetNodeAttribute(typeNode2, "typeCode", "COMP")
        observation = kenshin_xml.CreateNode(typeNode2, "observation")
        kenshin_xml.SetNodeAttribute(observation, "classCode", "OBS")
        kenshin_xml.SetNodeAttribute(observation, "moodCode", "EVN")
        Dim value2 As Object
        value2 = kenshin_xml.CreateNode(observation, "code")
        Dim valueNode2 As Object
        valueNode2 = kenshin_xml.CreateNode(observation, "value")
        Using recd As New OleDbRecdn2kh(RECDN2KH_PATH)

            Dim Data0 As String
            Dim Data1 As String
            Dim codeinkusuridbf As String
            Dim treeTable As DataTable = MakeKensakekkaTable(kanjanum, SIMONTH)
            Dim recdr As System.Data.OleDb.OleDbDataReader = recd.OpenRecordSet(shidouTableName)
            '検索結果件数回ループ

            For Each row As DataRow In treeTable.Rows
                Data0 = row.Item("data0") '検索結果の項目を1項目ずつ取得（JLAC10も）
                Data1 = row.Item("Data1")
                codeinkusuridbf = kenshin_util.GetJLAC10codeFromKusuridbf(Data0)
                codeinkusuridbf = Left(codeinkusuridbf, 10)
                If codeinkusuridbf = "" Then
                    kenshin_PrintErrorRecord("異常なid3ncode : " & Data0, "", kanjanum, SIMONTH)
                End If

                recdr = recd.OpenQuery("SELECT * FROM XMLhg08tab WHERE XML用項目コード = '" & Replace(codeinkusuridbf, "'", "''") & "'")
                If recdr.HasRows = False Then
                Else

                    If codeinkusuridbf = "1032100012" Then
                        Dim performerName As String
                        performerName = Data1
                        kenshin_xml.SetNodeAttribute(codeNode, "code", performerName)

                    End If
                    If codeinkusuridbf = "1032100011" Then
                        ' number counts down on each 1032100011 row. Starting at 3, the third such
                        ' row sets the value last, and the fourth row leaves the sub; rows after
                        ' that are never read for any code.
                        If number = 0 Then
                            Exit Sub
                        End If
                        kenshin_xml.SetNodeAttribute(clinicalstart, "value", Data1)
                        number = number - 1

                    End If

                    If codeinkusuridbf = "1032100015" Then
                        kenshin_xml.SetNodeAttribute(code, "code", Data1)
                    End If
                    If codeinkusuridbf = "1032100013" Then
                        'レコード検索結果から拾ってきた項目に関して処理
                        'XMLタグ属性追加

                        Call kenshin_xml.SetNodeAttribute(value, "code", codeinkusuridbf)
                        Call kenshin_xml.SetNodeAttribute(valueNode, "value", Data1)
                        recdr.Read()
                        Call kenshin_xml.SetNodeAttribute(valueNode, "unit", recdr("XML単位"))

                    End If
                    If codeinkusuridbf = "1032100014" Then
                        'レコード検索結果から拾ってきた項目に関して処理
                        'XMLタグ属性追加

                        Call kenshin_xml.SetNodeAttribute(value2, "code", codeinkusuridbf)
                        ' INT declares the value as a whole number, unlike the PQ value used for
                        ' the goal observations.
                        Call kenshin_xml.SetNodeAttribute(valueNode2, "xsi:type", "INT")
                        Call kenshin_xml.SetNodeAttribute(valueNode2, "value", Data1)

                    End If
                    If codeinkusuridbf = "1042000081" Then

                        ' The organization id's extension takes the row value as is.
                        Call kenshin_xml.SetNodeAttribute(id1, "extension", Data1)


                    End If
                    If codeinkusuridbf = "1042000082" Then

                        ' The organization name goes into the element text rather than an
                        ' attribute.
                        Call kenshin_xml.SetNodeText(name, Data1)


                    End If


                End If

            Next

        End Using

    End Sub


End Module
