Option Strict Off
Option Explicit On

Partial Module kenshin2

    ''' <summary>
    ''' 特定保健指導の実績時点（中間評価）の情報を XML に加える（AddSaisyuHyoka と同じ作り）。
    ''' 区分コード 90050 のセクションにひとつの act を置き、その見出しを 1032000011（実施日）、
    ''' 1032000012（支援形態）、1032000015（実施者の職種）、1042000081/82（実施機関の番号・名称）から、
    ''' 中身をほかの 10320000xx 項目（XMLhg08tab のデータ型で）から作る。
    ''' </summary>
    Public Sub AddCyukanHyoka(ByVal kanjanum As String, ByVal SIMONTH As String)
        Dim section, act, actCode, effectiveTime, entity, entityCode, orgId, orgName As Object

        ' Each call appends a new component and section under structuredBody, so calling this
        ' twice for one document yields two 90050 sections.
        section = kenshin_xml.CreateNode(kenshin_xml.CreateNode(kenshin_xml.GetSingleNode("/ClinicalDocument/component/structuredBody"), "component"), "section")
        Dim sectionCode As Object = kenshin_xml.CreateNode(section, "code")
        kenshin_xml.CreateNode(section, "text")
        kenshin_xml.SetNodeAttribute(sectionCode, "code", "90050")
        kenshin_xml.SetNodeAttribute(sectionCode, "codeSystem", "1.2.392.200119.6.1010")

        ' Every row fills this single act, so when a header code such as 1032000011 appears in
        ' more than one row, the later row's value overwrites the earlier one.
        act = kenshin_xml.CreateNode(kenshin_xml.CreateNode(section, "entry"), "act")
        kenshin_xml.SetNodeAttribute(act, "classCode", "ACT")
        kenshin_xml.SetNodeAttribute(act, "moodCode", "EVN")
        actCode = kenshin_xml.CreateNode(act, "code")
        kenshin_xml.SetNodeAttribute(actCode, "codeSystem", "1.2.392.200119.6.3004")
        effectiveTime = kenshin_xml.CreateNode(act, "effectiveTime")
        entity = kenshin_xml.CreateNode(kenshin_xml.CreateNode(act, "performer"), "assignedEntity")
        ' The performer's own id is always nullFlavor NI, and the organization id below is the one
        ' that carries a value, taken from code 1042000081.
        kenshin_xml.SetNodeAttribute(kenshin_xml.CreateNode(entity, "id"), "nullFlavor", "NI")
        entityCode = kenshin_xml.CreateNode(entity, "code")
        kenshin_xml.SetNodeAttribute(entityCode, "codeSystem", "1.2.392.200119.6.3020")
        Dim org As Object = kenshin_xml.CreateNode(entity, "representedOrganization")
        orgId = kenshin_xml.CreateNode(org, "id")
        orgName = kenshin_xml.CreateNode(org, "name")
        kenshin_xml.SetNodeAttribute(orgId, "root", "1.2.392.200119.6.102")

        ' One connection serves the lookups for all rows and is released by Using when the loop
        ' ends.
        Using db As New OleDbRecdn2kh(RECDN2KH_PATH)
            For Each row As DataRow In MakeKensakekkaTable(kanjanum, SIMONTH).Rows
                ' The looked-up code is cut to 10 characters. An empty result is logged but not
                ' skipped, so the query still runs with an empty code.
                Dim code As String = Left(kenshin_util.GetJLAC10codeFromKusuridbf(row("data0")), 10)
                Dim data As String = row("Data1")
                If code = "" Then
                    kenshin_PrintErrorRecord("異常なid3ncode : " & row("data0"), "", kanjanum, SIMONTH)
                End If
                ' A fresh command and reader are made for each row, and the reader is only used to
                ' test for a match and to read the data-type columns.
                Dim cmd As OleDb.OleDbCommand = db.GetConnection().CreateCommand()
                cmd.CommandText = "SELECT * FROM XMLhg08tab WHERE XML用項目コード = ?"
                cmd.Parameters.AddWithValue("@XML用項目コード", code)
                Dim rs As OleDb.OleDbDataReader = cmd.ExecuteReader()
                ' Codes with no XMLhg08tab row are dropped silently, header codes included, so an
                ' unlisted 1032000011 leaves effectiveTime without a value.
                If Not rs.Read() Then Continue For

                ' The five codes below fill fixed attributes of the act. All other codes fall to
                ' Case Else.
                Select Case code
                    Case "1032000011"
                        kenshin_xml.SetNodeAttribute(effectiveTime, "value", data)
                    Case "1032000012"
                        kenshin_xml.SetNodeAttribute(actCode, "code", data)
                    Case "1032000015"
                        kenshin_xml.SetNodeAttribute(entityCode, "code", data)
                    Case "1042000081"
                        kenshin_xml.SetNodeAttribute(orgId, "extension", data)
                    Case "1042000082"
                        kenshin_xml.SetNodeText(orgName, data)
                    Case Else
                        ' Only codes starting with 10320000 become observations: for example,
                        ' 1032000013 is kept and 1042000083 is dropped.
                        If Left(code, 8) <> "10320000" Then Continue For
                        Dim observation As Object = kenshin_xml.CreateNode(kenshin_xml.CreateNode(act, "entryRelationship"), "observation")
                        ' observation.parentNode is the entryRelationship created on the line
                        ' above, so typeCode lands on that wrapper.
                        kenshin_xml.SetNodeAttribute(observation.parentNode, "typeCode", "COMP")
                        kenshin_xml.SetNodeAttribute(observation, "classCode", "OBS")
                        kenshin_xml.SetNodeAttribute(observation, "moodCode", "EVN")
                        kenshin_xml.SetNodeAttribute(kenshin_xml.CreateNode(observation, "code"), "code", code)
                        Dim value As Object = kenshin_xml.CreateNode(observation, "value")
                        Dim dataType As String = rs("XMLデータ型").ToString
                        ' Only INT, PQ and CD get an xsi:type and the data. CD stores the data in
                        ' the code attribute, and INT and PQ store it in value. Any other type
                        ' leaves an empty value element.
                        If dataType = "INT" Or dataType = "PQ" Or dataType = "CD" Then
                            kenshin_xml.SetNodeAttribute(value, "xsi:type", dataType)
                            kenshin_xml.SetNodeAttribute(value, If(dataType = "CD", "code", "value"), data)
                        End If
                        ' PQ also takes its unit from XML単位, and CD takes its codeSystem from
                        ' コード表OID.
                        If dataType = "PQ" Then kenshin_xml.SetNodeAttribute(value, "unit", rs("XML単位").ToString)
                        If dataType = "CD" Then kenshin_xml.SetNodeAttribute(value, "codeSystem", rs("コード表OID").ToString)
                End Select
            Next
        End Using
    End Sub

    ''' <summary>
    ''' 支援 A の実施日（1032100011）の行数を aRowCount に、支援 B の実施日（1032200011）の行数を
    ''' bRowCount に返す。
    ''' </summary>
    Public Sub GetShienAKaisuu(ByVal kanjanum As String, ByVal SIMONTH As String, ByRef aRowCount As Integer, ByRef bRowCount As Integer)
        ' Both ByRef counts are reset first, so values the caller passed in never carry over.
        aRowCount = 0
        bRowCount = 0
        For Each row As DataRow In MakeKensakekkaTable(kanjanum, SIMONTH).Rows
            ' The same 10-character trimming is used as in AddCyukanHyoka, so a row whose code
            ' matches neither case, or is empty, adds to no count.
            Select Case Left(kenshin_util.GetJLAC10codeFromKusuridbf(row("data0")), 10)
                Case "1032100011"
                    aRowCount += 1
                Case "1032200011"
                    bRowCount += 1
            End Select
        Next
    End Sub
End Module
