' Adds the optional additional items section (code 01990) to the checkup XML document held by
' kenshin_xml, for one patient and month. AddEntryBlocks_kinou walks the patient's result rows and
' matches each one to a master row by its 15-digit item code. Only items in the 生活機能基本チェック
' category get output: a lone observation for an ungrouped item, or one container observation
' whose members are nested as entryRelationship children for a grouped item. AddObservation writes
' each observation's code, value and method, then calls SetReferenceRange, which reads bounds from
' kenmas and inserts an H or L interpretation. FormatKensaKekka is a standalone formatting helper.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Partial Module kenshin2


    '問診項目
    Public Function AddEntryBlocks_kinou(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer

        Dim SoapBlockNode, ComponentNode, SectionNode As Object
        Dim CodeNode, TextNode As Object
        ' ループカウンタ
        Dim idx As Integer
        Dim lngErrCode As Integer
        Dim xmlKensa As String

        Const INITIAL_ARRAY_SIZE = 20
        ' Holds the group identifiers whose container entry has already been written. Slot 0 is
        ' never used, because the search below starts at index 1.
        Dim arrKey() As String

        Dim ObservationNode, DataNode As Object

        '// 戻り値
        AddEntryBlocks_kinou = lngErrCode

        ' One new component/section is appended under structuredBody, and every entry this call
        ' writes goes into that single section.
        SoapBlockNode = kenshin_xml.GetSingleNode("/ClinicalDocument/component/structuredBody")
        ComponentNode = kenshin_xml.CreateNode(SoapBlockNode, "component")
        SectionNode = kenshin_xml.CreateNode(ComponentNode, "section")

        CodeNode = kenshin_xml.CreateNode(SectionNode, "code")
        TextNode = kenshin_xml.CreateNode(SectionNode, "text")

        kenshin_xml.SetNodeAttribute(CodeNode, "code", "01990")
        kenshin_xml.SetNodeAttribute(CodeNode, "codeSystem", "1.2.392.200119.6.1010")
        kenshin_xml.SetNodeAttribute(CodeNode, "displayName", "任意追加項目セクション")

        Dim dtKensakekka As DataTable

        Using rec As New OleDbRecdn2kh(RECDN2KH_PATH)

            ' Each row of this table is one test result. The code below reads its data0, extra and
            ' NAME_FIELD columns.
            dtKensakekka = MakeKensakekkaTable(kanjanum, SIMONTH)

            'グループ識別
            ReDim arrKey(INITIAL_ARRAY_SIZE)

            '必須項目チェック
            CheckHissuKensa(kanjanum, SIMONTH)

            Dim reader As OleDb.OleDbDataReader

            Dim strCommandText, kensaType As String
            Dim bFound As Boolean

            ' Opened here so that the first reader.Close inside the loop always has an open reader
            ' to close.
            reader = rec.OpenRecordSet(kenshinTableName)

            For Each kensaRow As DataRow In dtKensakekka.Rows

                ' Only rows whose type is "0" are handled, and rows of any other type produce
                ' nothing.
                kensaType = GetKensaType(kensaRow("data0"), kanjanum, SIMONTH, kensaRow("extra"))

                '標準的な検診項目
                If kensaType = "0" Then
                    xmlKensa = kensaRow("data0")

                    Dim stdItemcode As String
                    stdItemcode = kenshin_util.GetJLAC10codeFromKusuridbf(xmlKensa)

                    ' An empty code is reported but not skipped. The search below then looks for a
                    ' master row whose code is empty.
                    If stdItemcode = "" Then
                        kenshin_PrintErrorRecord("異常なid3ncode : " & xmlKensa, "", kanjanum, SIMONTH)
                    End If

                    '対象行を探す
                    bFound = False
                    ' The reader only moves forward, so it is opened afresh for each result row
                    ' and each search starts at the first master row.
                    reader.Close()
                    reader = rec.OpenRecordSet(kenshinTableName)
                    While reader.Read
                        If reader("項目コード１５桁") = stdItemcode Then
                            bFound = True
                            Exit While
                        End If
                    End While

                    If bFound = False Then


                        kenshin_PrintErrorRecord("検査項目「" & kensaRow(NAME_FIELD) & "」(id3ncode = " & xmlKensa & ")は特定健診用の項目ではありません。", _
                            "カルテを見直してください。", kanjanum, SIMONTH)
                        GoTo loop_Next_kekka
                    End If

                    'grouprecordの場合
                    If InStr(reader("区分名称"), "生活機能基本チェック") <> 0 Then
                        If CInt(reader("observation要素")) = 1 Then
                            ' With no group identifier, the item gets its own entry holding a
                            ' single observation.
                            If IsDBNull(reader("一連検査グループ識別")) Then
                                DataNode = kenshin_xml.CreateNode(SectionNode, "entry")
                                AddObservation(DataNode, kensaRow, kanjanum, SIMONTH, reader)
                            Else
                                Dim min_index As Integer
                                min_index = 1

                                ' Example: with arrKey(1)="A" and group "A" seen again, the row is
                                ' skipped, because the first member already wrote the whole group.
                                ' For a new group "B", the first empty slot takes it. An unset
                                ' slot is Nothing, and VB treats that as equal to "".
                                For idx = min_index To UBound(arrKey)
                                    If reader("一連検査グループ識別") = arrKey(idx) Then
                                        '同じ検査グループ識別が存在する場合
                                        GoTo loop_Next_kekka
                                    ElseIf "" = arrKey(idx) Then
                                        '新しい検査グループ識別の場合
                                        arrKey(idx) = reader("一連検査グループ識別")
                                        Exit For
                                    Else
                                        '新しい検査グループ識別の場合
                                        If idx = UBound(arrKey) Then
                                            ' When all slots up to the bound are taken, the array
                                            ' grows by ten. Example: with slots 1..20 full, a 21st
                                            ' group is stored at index 21 and the bound becomes
                                            ' 30.
                                            ReDim Preserve arrKey(idx + 10)
                                            arrKey(idx + 1) = reader("一連検査グループ識別")
                                            Exit For
                                        End If
                                    End If
                                Next

                                ' The group container observation has a code with nullFlavor NA.
                                ' The real results are added as its entryRelationship children.
                                DataNode = kenshin_xml.CreateNode(SectionNode, "entry")
                                ObservationNode = kenshin_xml.CreateNode(DataNode, "observation")

                                kenshin_xml.SetNodeAttribute(ObservationNode, "classCode", "OBS")
                                kenshin_xml.SetNodeAttribute(ObservationNode, "moodCode", "EVN")

                                Dim observationCode As Object
                                observationCode = kenshin_xml.CreateNode(ObservationNode, "code")
                                kenshin_xml.SetNodeAttribute(observationCode, "nullFlavor", "NA")

                                'grouprecord のcode
                                strCommandText = "SELECT * FROM XMLhc08tab"
                                Dim rs As OleDb.OleDbDataReader
                                Dim cmd As OleDb.OleDbCommand

                                cmd = rec.GetConnection.CreateCommand()
                                cmd.CommandText = strCommandText
                                rs = cmd.ExecuteReader()

                                ' Every result row, the current one included, is tested for
                                ' membership. IsGroupRecord opens its own connection and rescans
                                ' XMLhc08tab for each row.
                                For Each grouprecord As DataRow In dtKensakekka.Rows
                                    If IsGroupRecord(grouprecord, reader("一連検査グループ識別")) Then
                                        DataNode = kenshin_xml.CreateNode(ObservationNode, "entryRelationship")

                                        ' rs is reopened for each member, so each member's search
                                        ' starts at the first master row.
                                        rs.Close()
                                        rs = cmd.ExecuteReader()
                                        ' IsGroupRecord returned True only after finding this code
                                        ' in XMLhc08tab, so the scan stops on the member's master
                                        ' row.
                                        While rs.Read
                                            If rs("項目コード１５桁") = kenshin_util.GetJLAC10codeFromKusuridbf(grouprecord("data0")) Then
                                                Exit While
                                            End If
                                        End While

                                        ' The relationship type comes from the member's own master
                                        ' row, and rs then supplies that member's code and value
                                        ' to AddObservation.
                                        kenshin_xml.SetNodeAttribute(DataNode, "typeCode", rs("一連検査グループ関係コード"))
                                        AddObservation(DataNode, grouprecord, kanjanum, SIMONTH, rs)
                                    End If
                                Next
                                rs.Close()
                            End If
                        End If
                    End If
' Jump target for skipping the rest of the current result row.
loop_Next_kekka:
                End If

            Next

        End Using

    End Function

    ''' <summary>
    ''' Writes one observation under parentNode, with codes, value and method taken from the master
    ''' row rsKensaInfo and the result from kensaRow. rsKensaInfo must already sit on the matching
    ''' row.
    ''' </summary>
    Public Sub AddObservation(ByVal parentNode As Object, ByVal kensaRow As DataRow, _
                      ByVal kanjanum As String, ByVal SIMONTH As String, ByVal rsKensaInfo As OleDb.OleDbDataReader)
        '<entry>
        '<observation classCode="OBS" moodCode="EVN">
        '    <code code="XML用項目コード１７桁" displayName="XML表示名"/>
        '<value xsi:type="AAA_BBB" value="数値" unit="UCUMに定める単位コード"/>
        '<methodCode code="XML検査方法コード"/>
        '<interpretationCode code="H"/>
        '<referenceRange>
        '  <observationRange classCode="OBS" moodCode="EVN.CRT">
        '    <value xsi:type="IVL_PQ">
        '        <low value="下限値" unit="UCUMに定める単位コード"/>
        '        <high value="上限値" unit="UCUMに定める単位コード"/>
        '    </value>
        '  </observationRange>
        '</referenceRange>
        '</observation>
        '</entry>

        Dim xmlKensa As String

        xmlKensa = kensaRow("data0")

        Dim observationCode As Object
        Dim methodName As Object

        Dim ObservationNode As Object
        ObservationNode = kenshin_xml.CreateNode(parentNode, "observation")

        kenshin_xml.SetNodeAttribute(ObservationNode, "classCode", "OBS")
        kenshin_xml.SetNodeAttribute(ObservationNode, "moodCode", "EVN")

        observationCode = kenshin_xml.CreateNode(ObservationNode, "code")
        kenshin_xml.SetNodeAttribute(observationCode, "code", rsKensaInfo("XML用項目コード17桁"))
        kenshin_xml.SetNodeAttribute(observationCode, "displayName", rsKensaInfo("ＸＭＬ表示名"))

        ' SetValue must run before SetReferenceRange, because SetReferenceRange places
        ' interpretationCode relative to the value node.
        SetValue(ObservationNode, kensaRow, rsKensaInfo, kanjanum, SIMONTH)

        ' methodCode is written only when the master row has a method code.
        If Not IsDBNull(rsKensaInfo("XML検査方法コード")) Then
            methodName = kenshin_xml.CreateNode(ObservationNode, "methodCode")
            kenshin_xml.SetNodeAttribute(methodName, "code", rsKensaInfo("XML検査方法コード"))
        End If

        SetReferenceRange(ObservationNode, kensaRow, rsKensaInfo("UCUM単位コード"))

    End Sub

    ''' <summary>
    ''' Formats a result with a VB6 format string and pushes a trailing 5 just past the kept digits
    ''' up to 6 before formatting again.
    ''' </summary>
    Public Function FormatKensaKekka(ByVal value As String, ByVal FormatString As String) As String
        Dim res As String
        ' オーバーフロー発生
        Dim posPoint1, posPoint2 As Integer

        res = value

        res = VB6.Format(res, FormatString)

        '小数点第２位以下を切り捨てる場合、ユーザーは、入力フィールドの書式として
        '「#0.0」（つまり、小数点第一位までしか入力しない）ことを想定している。
        '但し、このフォーマットであると、0=>0.0、0.5=>0.5と表示される。
        '従って、小数点何位不要かの判断は、入力フィールドの書式にあるとすると、入力値が
        '「0.5」なのか、「5.2」なのか判断出来、表示値もそのまま
        '  入力値 0=>表示値0.0
        '  入力値 0.5=>表示値 0.5
        '  入力値 5.2=>表示値 5.2
        'と表示可能。

        'value = "5.5", format = "#0.0"の時に表示値が0.6となってしまう問題に対策
        If Len(value) > Len(res) AndAlso Mid(value, Len(res) + 1, 1) = "5" Then
            ' Example: value "1.25" with format "#0.0" gives a three-character res. The fourth
            ' character of value is "5", so res becomes "1.2" & "6" = "1.26", which formats with
            ' one decimal to "1.3".
            res = Left(value, Len(res)) & "6"
            res = VB6.Format(res, FormatString)
        End If

        posPoint1 = InStr(1, FormatString, ".")

        If posPoint1 = 0 Then
            posPoint1 = Len(FormatString)
        End If

        posPoint2 = InStr(1, res, ".")

        If posPoint2 = 0 Then
            posPoint2 = Len(res)
        End If

        If posPoint2 > posPoint1 Then
            'The input value has more digits after the decimal point than the specified format.
        End If

        FormatKensaKekka = res

    End Function
    ''' <summary>
    ''' Returns True when the master row for this result's item code carries the given group
    ''' identifier. It opens its own connection on each call.
    ''' </summary>
    Public Function IsGroupRecord(ByVal kensaRow As DataRow, ByVal xmlitem_bat As String) As Boolean

        Dim xmlKensa As String
        xmlKensa = kensaRow("data0")

        Dim bFound As Boolean
        Dim stdItemcode As String
        Dim rs As OleDb.OleDbDataReader

        stdItemcode = kenshin_util.GetJLAC10codeFromKusuridbf(xmlKensa)


        Using access As New OleDbRecdn2kh(RECDN2KH_PATH)

            Dim cmd As OleDb.OleDbCommand

            Dim adoCon2 As OleDb.OleDbConnection
            adoCon2 = access.GetConnection()
            Dim strCommandText = "SELECT * FROM XMLhc08tab"
            cmd = adoCon2.CreateCommand()
            cmd.CommandText = strCommandText
            rs = cmd.ExecuteReader

            '対象行を探す
            bFound = False
            While rs.Read
                If rs("項目コード１５桁") = stdItemcode Then
                    bFound = True
                    Exit While
                End If
            End While

            If bFound = True Then
                ' A null group identifier converts to "" through ToString, so an ungrouped item
                ' matches an empty identifier.
                IsGroupRecord = rs("一連検査グループ識別").ToString = xmlitem_bat
                Exit Function
            End If
            ' When the item code is missing from XMLhc08tab, the result is False.
            IsGroupRecord = False
        End Using
    End Function

    ''' <summary>
    ''' Looks up the normal range for the result in kenmas and appends a referenceRange with low and
    ''' high bounds. It then inserts an L or H interpretationCode when a numeric result falls
    ''' outside those bounds.
    ''' </summary>
    Public Sub SetReferenceRange(ByVal parent As Object, ByVal kensaRow As DataRow, ByVal unitcode As Object)

        Dim hight_value As String
        Dim low_value As String
        Dim startValue As String
        Dim mkId As String
        Dim high_node As Object
        Dim low_node As Object
        Dim xmlKensa As String
        Dim kensa_value As Double
        Dim codeNode As Object
        xmlKensa = kensaRow("data0")

        Dim mf As String
        ' Data2 is the patient's sex code. Master rows with MK_SEX '0x00' apply to both sexes and
        ' are also accepted by the query.
        mf = "0x0" & kensaRow("Data2")

        startValue = kensaRow("Data3")
        ' data0 is split into a two-character ID and a hexadecimal rest. Example: "0A1F" gives
        ' mkId "0x0A" and nCode = &H1F = 31.
        mkId = "0x" & Left(xmlKensa, 2)
        Dim nCode As String
        nCode = CStr(CLng("&H" & Mid(xmlKensa, 3)))

        Dim sqlstr As String
        ' Descending MK_START puts first the latest master row that starts no later than Data3,
        ' and only that row is read.
        sqlstr = "SELECT * FROM kenmas " & _
            "WHERE MK_ID = ? AND MK_NCODE = ?" _
            & " AND (MK_SEX = '0x00' OR MK_SEX = ?) AND MK_START <= ?" _
            & " ORDER BY MK_START DESC"


        Using con As New OleDb.OleDbConnection(ConnStr)
            con.Open()

            Dim cmd As OleDb.OleDbCommand
            cmd = con.CreateCommand
            cmd.CommandText = sqlstr
            ' OleDb binds ? placeholders by position, so these parameters must be added in this
            ' order; their names are ignored.
            cmd.Parameters.AddWithValue("@MK_ID", mkId)
            cmd.Parameters.AddWithValue("@MK_NCODE", CLng(nCode))
            cmd.Parameters.AddWithValue("@MK_SEX", mf)
            cmd.Parameters.AddWithValue("@MK_START", Val(startValue))

            Dim reader As OleDb.OleDbDataReader = cmd.ExecuteReader
            ' With no matching master row, neither a referenceRange nor an interpretationCode is
            ' written.
            If Not reader.HasRows Then
                Exit Sub
            End If
            reader.Read()

            ' A null bound leaves its variable unset, and the empty-string checks below then skip
            ' that comparison.
            If Not IsDBNull(reader("MK_LOW")) Then
                low_value = reader("MK_LOW")
            End If

            If Not IsDBNull(reader("MK_HIGH")) Then
                hight_value = reader("MK_HIGH")
            End If

        End Using


        Dim referenceRange, observationRange, value As Object

        referenceRange = kenshin_xml.CreateNode(parent, "referenceRange")

        observationRange = kenshin_xml.CreateNode(referenceRange, "observationRange")

        kenshin_xml.SetNodeAttribute(observationRange, "classCode", "OBS")
        kenshin_xml.SetNodeAttribute(observationRange, "moodCode", "EVN.CRT")

        value = kenshin_xml.CreateNode(observationRange, "value")

        kenshin_xml.SetNodeAttribute(value, "xsi:type", "IVL_PQ")

        low_node = kenshin_xml.CreateNode(value, "low")
        high_node = kenshin_xml.CreateNode(value, "high")

        kenshin_xml.SetNodeAttribute(low_node, "value", low_value)
        kenshin_xml.SetNodeAttribute(high_node, "value", hight_value)

        If Not IsDBNull(unitcode) Then
            kenshin_xml.SetNodeAttribute(low_node, "unit", unitcode)
            kenshin_xml.SetNodeAttribute(high_node, "unit", unitcode)
        End If

        kensa_value = Val(kensaRow(KENSAKEKKA_FIELD))
        Dim kensaNode As Object

        ' The anchor is the observation's value node, falling back to effectivetime, code, or the
        ' first child.
        kensaNode = parent.selectSingleNode("value")
        If kensaNode Is Nothing Then kensaNode = parent.selectSingleNode("effectivetime")
        If kensaNode Is Nothing Then kensaNode = parent.selectSingleNode("code")
        If kensaNode Is Nothing Then kensaNode = parent.firstchild()

        ' referenceRange has just been appended after every existing child, so the anchor always
        ' has a next sibling. interpretationCode is inserted directly after the anchor.
        kensaNode = kensaNode.NextSibling

        ' Val of an unset bound is 0 and a non-numeric result reads as 0, so neither is compared.
        If IsNumeric(kensaRow(KENSAKEKKA_FIELD)) AndAlso low_value <> "" AndAlso kensa_value < Val(low_value) Then
            ' Low is checked first. Example: with range 70 to 109, a result of 60 gets "L", 120
            ' gets "H", and 100 gets nothing.
            codeNode = kenshin_xml.CreateNodeBefore(kensaNode, "interpretationCode")
            kenshin_xml.SetNodeAttribute(codeNode, "code", "L")
        ElseIf IsNumeric(kensaRow(KENSAKEKKA_FIELD)) AndAlso hight_value <> "" AndAlso Val(hight_value) < kensa_value Then
            codeNode = kenshin_xml.CreateNodeBefore(kensaNode, "interpretationCode")
            kenshin_xml.SetNodeAttribute(codeNode, "code", "H")
        End If
    End Sub


End Module
