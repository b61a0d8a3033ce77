' Builds structured-item parts of a clinical XML document through kenshin_xml for one patient
' number and month, filling them from the rows MakeKensakekkaTable returns. Both routines first
' create a fixed node skeleton: an act with code, effectiveTime, and a performer that carries an
' organization id and name. Only then do they walk the rows, turning each row's data0 into a
' ten-character code with GetJLAC10codeFromKusuridbf and looking that code up in XMLhg08tab. A row
' with no match is skipped, and a matching row's Data1 is written into whichever node its code
' selects. AddShienB appends under an entry node supplied by its caller, while AddSaisyuHyoka adds
' its own section under the document's structuredBody, which must already exist.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module kenshin2


    ' 指導・医学管理料  （構造化項目）
    Public Sub AddShienB(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal entryNode As Object, ByVal number As Integer)

        ' Creates one act under entryNode and fills it from the patient's rows. The whole skeleton
        ' is built before any data is read, so every node exists even when no row matches. The
        ' node variables i, o, n, idNode, W, m, width, k and sSinryou are kept so the loop can
        ' fill them by code. number limits how many rows with code 1032200011 are accepted.
        Dim i As Object
        Dim sBun As String
        Dim sSyoukoudu As String
        Dim sSinryou As Object

        Dim k As Object
        Dim m As Object
        Dim n As Object
        Dim o As Object
        Dim W As Object

        Dim p As Object
        Dim q As Object
        Dim r As Object
        Dim s As Object
        Dim t As Object
        Dim idNode As Object

        Dim rel As Object
        Dim obs As Object

        'act
        p = kenshin_xml.CreateNode(entryNode, "act")
        kenshin_xml.SetNodeAttribute(p, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(p, "moodCode", "EVN")

        'code
        i = kenshin_xml.CreateNode(p, "code")
        kenshin_xml.SetNodeAttribute(i, "codeSystem", "1.2.392.200119.6.1113")
        'effectiveTime
        o = kenshin_xml.CreateNode(p, "effectiveTime")

        'performer
        q = kenshin_xml.CreateNode(p, "performer")
        ' The performer's person id is always marked nullFlavor NI; only the organization id and
        ' name receive data from the rows.
        s = kenshin_xml.CreateNode(q, "assignedEntity")
        t = kenshin_xml.CreateNode(s, "id")
        kenshin_xml.SetNodeAttribute(t, "nullFlavor", "NI")
        n = kenshin_xml.CreateNode(s, "code")
        kenshin_xml.SetNodeAttribute(n, "codeSystem", "1.2.392.200119.6.3020")

        r = kenshin_xml.CreateNode(s, "representedOrganization")
        idNode = kenshin_xml.CreateNode(r, "id")
        W = kenshin_xml.CreateNode(r, "name")
        kenshin_xml.SetNodeAttribute(idNode, "root", "1.2.392.200119.6.102")

        'entryRelationship
        rel = kenshin_xml.CreateNode(p, "entryRelationship")
        kenshin_xml.SetNodeAttribute(rel, "typeCode", "COMP")

        'Observation
        obs = kenshin_xml.CreateNode(rel, "observation")
        kenshin_xml.SetNodeAttribute(obs, "classCode", "OBS")
        kenshin_xml.SetNodeAttribute(obs, "moodCode", "EVN")

        m = kenshin_xml.CreateNode(obs, "code")

        'effectiveTime
        q = kenshin_xml.CreateNode(obs, "effectiveTime")

        Dim width As Object
        width = kenshin_xml.CreateNode(q, "width")

        'entryRelationship
        rel = kenshin_xml.CreateNode(p, "entryRelationship")
        kenshin_xml.SetNodeAttribute(rel, "typeCode", "COMP")

        'Observation
        obs = kenshin_xml.CreateNode(rel, "observation")
        kenshin_xml.SetNodeAttribute(obs, "classCode", "OBS")
        kenshin_xml.SetNodeAttribute(obs, "moodCode", "EVN")

        k = kenshin_xml.CreateNode(obs, "code")
        sSinryou = kenshin_xml.CreateNode(obs, "value")

        Dim cmd1 As OleDbRecdn2kh
        Dim rs As System.Data.OleDb.OleDbDataReader
        Dim dt As DataTable
        Dim dtrow As DataRow

        Dim sid As String
        Dim sShukei As String
        Dim code As String
        ' The connection is disposed in Finally, so it is also released on the early Exit Sub
        ' inside the loop.
        cmd1 = New OleDbRecdn2kh(RECDN2KH_PATH)

        Try
            ' Each row must provide a data0 column, which is mapped to a code, and a Data1 column,
            ' which is the value written into the XML.
            dt = MakeKensakekkaTable(kanjanum, SIMONTH)
            ' 単位の取得のためのQuery
            rs = cmd1.OpenRecordSet(shidouTableName)

            For Each dtrow In dt.Rows
                sBun = dtrow.Item("data0")
                sShukei = dtrow.Item("Data1")

                '内容（sid1）からコードを取得する
                code = kenshin_util.GetJLAC10codeFromKusuridbf(sBun)

                ' Longer codes are cut to ten characters so they can be compared with the fixed
                ' codes below; shorter codes pass through unchanged.
                code = Left(code, 10)

                ' An empty code is logged but not skipped here; the row is dropped only if the
                ' lookup below finds no match for it.
                If code = "" Then
                    '(XMLhg08tab)の同じコードがない、エラー
                    Call kenshin_PrintErrorRecord("異常なid3ncode : " + sBun, "", kanjanum, SIMONTH)
                End If

                ' Quotes inside the code are doubled so the value stays within the SQL string
                ' literal.
                rs = cmd1.OpenQuery("SELECT * FROM XMLhg08tab WHERE XML用項目コード = '" & Replace(code, "'", "''") & "'")
                ' Only codes listed in XMLhg08tab are used; any other row is ignored without an
                ' error.
                If Not rs.HasRows Then
                    Continue For
                End If

                If code = "1032200012" Then
                    kenshin_xml.SetNodeAttribute(i, "code", sShukei)
                End If

                If code = "1032200011" Then
                    ' number is passed ByVal, so it counts down only within this call. With number
                    ' = 1, the first 1032200011 row writes the effectiveTime value and drops
                    ' number to 0. A second such row makes the Sub return at once, so no row after
                    ' it is processed.
                    If number = 0 Then
                        Exit Sub
                    End If
                    kenshin_xml.SetNodeAttribute(o, "value", sShukei)
                    number = number - 1
                End If

                If code = "1032200015" Then 'コード項目の出力（コード体系区分）
                    kenshin_xml.SetNodeAttribute(n, "code", sShukei)
                End If

                If code = "1032200013" Then '実数値項目の出力（項目コード）
                    kenshin_xml.SetNodeAttribute(m, "code", code)
                    kenshin_xml.SetNodeAttribute(width, "value", sShukei)
                    ' Read moves the reader onto the matched XMLhg08tab row; without it Item
                    ' cannot be read. That row's XML単位 column supplies the width unit.
                    rs.Read()

                    kenshin_xml.SetNodeAttribute(width, "unit", CStr(rs.Item("XML単位")))

                End If

                If code = "1032200014" Then 'コード項目の出力（項目コード）
                    kenshin_xml.SetNodeAttribute(k, "code", code)
                    ' The value here is always typed INT, whereas AddSaisyuHyoka takes the type
                    ' from the table.
                    kenshin_xml.SetNodeAttribute(sSinryou, "xsi:type", "INT")
                    kenshin_xml.SetNodeAttribute(sSinryou, "value", sShukei)
                End If

                ' These two codes fill the organization id extension and name text, and
                ' AddSaisyuHyoka checks the same two codes for the same purpose.
                If code = "1042000081" Then
                    kenshin_xml.SetNodeAttribute(idNode, "extension", sShukei)
                End If
                If code = "1042000082" Then
                    kenshin_xml.SetNodeText(W, sShukei)
                End If
            Next
        Finally
            cmd1.Dispose()
        End Try


    End Sub


    ' 最終評価及び計画等の内容－指導・医学管理等（構造化項目）
    Public Sub AddSaisyuHyoka(ByVal kanjanum As String, ByVal SIMONTH As String)

        ' Adds a new component/section with section code 90060 under structuredBody, then one
        ' entry/act whose code, effectiveTime and performer are filled from header codes. It has
        ' no row limit. For every matching row in the listed code range it creates a fresh
        ' entryRelationship/observation instead of filling prebuilt nodes.
        Dim sSyoukoudu As String
        Dim sBun As String


        Dim o As Object
        Dim p As Object
        Dim q As Object
        Dim r As Object
        Dim s As Object
        Dim t As Object
        Dim u As Object
        Dim v As Object
        Dim w As Object
        Dim x As Object
        Dim y As Object

        Dim a As Object
        Dim b As Object
        Dim c As Object
        Dim e As Object
        Dim i As Object
        Dim k As Object
        Dim m As Object
        Dim n As Object

        x = kenshin_xml.GetSingleNode("/ClinicalDocument/component/structuredBody")
        'component/section
        y = kenshin_xml.CreateNode(x, "component")
        y = kenshin_xml.CreateNode(y, "section")
        a = kenshin_xml.CreateNode(y, "code")
        ' The section text node is created here but never filled by this routine.
        e = kenshin_xml.CreateNode(y, "text")
        '区分コード	90060	最終評価及び計画等の内容－指導・医学管理等（構造化項目）
        kenshin_xml.SetNodeAttribute(a, "code", "90060")
        kenshin_xml.SetNodeAttribute(a, "codeSystem", "1.2.392.200119.6.1010")

        'Act コード
        p = kenshin_xml.CreateNode(y, "entry")
        'act
        c = kenshin_xml.CreateNode(p, "act")
        kenshin_xml.SetNodeAttribute(c, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(c, "moodCode", "EVN")
        'code
        i = kenshin_xml.CreateNode(c, "code")
        kenshin_xml.SetNodeAttribute(i, "codeSystem", "1.2.392.200119.6.3005")


        'effectiveTime
        k = kenshin_xml.CreateNode(c, "effectiveTime")
        'performer
        s = kenshin_xml.CreateNode(c, "performer")
        r = kenshin_xml.CreateNode(s, "assignedEntity")
        w = kenshin_xml.CreateNode(r, "id")
        ' The performer skeleton matches AddShienB's, but it uses the act code system set just
        ' above.
        kenshin_xml.SetNodeAttribute(w, "nullFlavor", "NI")

        m = kenshin_xml.CreateNode(r, "code")
        kenshin_xml.SetNodeAttribute(m, "codeSystem", "1.2.392.200119.6.3020")

        u = kenshin_xml.CreateNode(r, "representedOrganization")
        q = kenshin_xml.CreateNode(u, "id")
        v = kenshin_xml.CreateNode(u, "name")
        kenshin_xml.SetNodeAttribute(q, "root", "1.2.392.200119.6.102")

        Dim valueNode As Object
        Dim cmd1 As OleDbRecdn2kh
        Dim rs As System.Data.OleDb.OleDbDataReader
        Dim dt As DataTable

        Dim dtrow As DataRow

        Dim sid As String
        Dim sShukei As String
        Dim code As String
        cmd1 = New OleDbRecdn2kh(RECDN2KH_PATH)

        Try
            ' The rows come from the same source and have the same data0/Data1 shape as in
            ' AddShienB.
            dt = MakeKensakekkaTable(kanjanum, SIMONTH)
            ' 単位の取得のためのQuery
            rs = cmd1.OpenRecordSet(shidouTableName)

            For Each dtrow In dt.Rows
                sBun = dtrow.Item("data0")
                sShukei = dtrow.Item("Data1")

                '内容（sid1）からコードを取得する
                code = kenshin_util.GetJLAC10codeFromKusuridbf(sBun)

                code = Left(code, 10)

                ' An empty code is logged only; the row continues to the lookup below.
                If code = "" Then
                    '(XMLhg08tab)の同じコードがない、エラー
                    Call kenshin_PrintErrorRecord("異常なid3ncode : " + sBun, "", kanjanum, SIMONTH)
                End If

                rs = cmd1.OpenQuery("SELECT * FROM XMLhg08tab WHERE XML用項目コード = '" & Replace(code, "'", "''") & "'")
                If Not rs.HasRows Then
                    Continue For
                End If

                ' Header codes set attributes on nodes created before the loop. Each code equals
                ' at most one of these constants and none of them falls in the range below, so
                ' each row touches one target at most.
                If code = "1042000012" Then
                    kenshin_xml.SetNodeAttribute(i, "code", sShukei)
                End If
                If code = "1042000011" Then
                    kenshin_xml.SetNodeAttribute(k, "value", sShukei)
                End If
                If code = "1042000015" Then 'コード項目の出力（コード体系区分）
                    kenshin_xml.SetNodeAttribute(m, "code", sShukei)
                End If
                If code = "1042000081" Then
                    kenshin_xml.SetNodeAttribute(q, "extension", sShukei)
                End If
                If code = "1042000082" Then
                    kenshin_xml.SetNodeText(v, sShukei)
                End If

                ' The test accepts every code from 1032001031 through 1032001043 inclusive, plus
                ' 1032000014. For example, 1032001035 converts to a number inside that range and
                ' gets its own observation. Each qualifying row appends a new entryRelationship,
                ' so three such rows yield three observations under the act.
                If code = "1032000014" _
                   Or (CLng(code) >= 1032001031 And CLng(code) <= 1032001043) Then
                    ' 肺がん患者に対する療養管理　生活指導　1032001031～1032001032
                    ' 急性気道感染症に対するマクロライド系抗生物質の投与　生活指導　1032001041～1032001043
                    'entryRelationship
                    n = kenshin_xml.CreateNode(c, "entryRelationship")
                    kenshin_xml.SetNodeAttribute(n, "typeCode", "COMP")

                    'observation
                    t = kenshin_xml.CreateNode(n, "observation")
                    kenshin_xml.SetNodeAttribute(t, "classCode", "OBS")
                    kenshin_xml.SetNodeAttribute(t, "moodCode", "EVN")

                    'code
                    b = kenshin_xml.CreateNode(t, "code")
                    kenshin_xml.SetNodeAttribute(b, "code", code)

                    'value
                    valueNode = kenshin_xml.CreateNode(t, "value")
                    ' Read positions the reader on the matched XMLhg08tab row so that its XMLデータ型
                    ' decides the value shape. INT and PQ put Data1 in value, and PQ adds the
                    ' table's unit. CD puts Data1 in code, with the table's code system OID. Any
                    ' other type leaves the value element without attributes.
                    rs.Read()
                    If rs.Item("XMLデータ型") = "INT" Then
                        kenshin_xml.SetNodeAttribute(valueNode, "xsi:type", "INT")
                        kenshin_xml.SetNodeAttribute(valueNode, "value", sShukei)
                    ElseIf rs.Item("XMLデータ型") = "PQ" Then
                        kenshin_xml.SetNodeAttribute(valueNode, "xsi:type", "PQ")
                        kenshin_xml.SetNodeAttribute(valueNode, "value", sShukei)
                        kenshin_xml.SetNodeAttribute(valueNode, "unit", CStr(rs.Item("XML単位")))
                    ElseIf rs.Item("XMLデータ型") = "CD" Then
                        kenshin_xml.SetNodeAttribute(valueNode, "xsi:type", "CD")
                        kenshin_xml.SetNodeAttribute(valueNode, "code", sShukei)
                        kenshin_xml.SetNodeAttribute(valueNode, "codeSystem", CStr(rs.Item("コード表OID")))
                    End If

                End If
            Next
        Finally
            ' Disposes the connection whether the loop finishes normally or throws.
            cmd1.Dispose()
        End Try

    End Sub

End Module
