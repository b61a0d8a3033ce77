' Builds two XML files for one patient and month from templates, filling each node with a value
' fetched from the intermediate table by patient number, month and a field key, then saving to the
' given path. The calls after XML_Load take no document argument, so they all act on the document
' it loaded, and it must be loaded before any node is set and saved last. The first sub builds the
' guidance claim with its copayment and settlement amounts. The second builds the clinical
' document, adjusts its patient ids, and adds sections chosen by the report category.
Imports System.IO

Partial Module kenshin2



    ''' <summary>
    ''' Fills the guidance claim template for one patient and month. Several values read early (the
    ''' level, the timing and the copayment) also decide which nodes are created later.
    ''' </summary>
    Public Sub CreateShidouKessaiXMLFile(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal path As String)

        ' Loads the template first; every XPath below must already exist in it, except the nodes
        ' this sub creates itself.
        XML_Load(pathTemplateShidouKessai)

        ' 10 == 健診サービスコード　諸元の保健指導レベル
        SetXmlTextData("/healthGuidanceClaim/encounter/serviceEventType/@code", "2")

        Dim shidou_level As String
        Dim shidou_jiten As String
        ' The level and timing codes are kept in variables because they later choose the payment
        ' rate field and whether point count nodes are added.
        shidou_level = GetHokenShidouLevel(kanjanum, SIMONTH)
        shidou_jiten = GetJisshiJiten(kanjanum, SIMONTH)

        SetXmlTextData("/healthGuidanceClaim/encounter/guidanceLevel/@code", shidou_level)
        SetXmlTextData("/healthGuidanceClaim/encounter/guidanceTiming/@code", shidou_jiten)

        ' 医療機関
        SetXmlTextData("/healthGuidanceClaim/subjectPerson/performerOrganization/id/@extension", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "8"))

        ' 保険者番号　画面で入力・・・
        SetXmlTextData("/healthGuidanceClaim/subjectPerson/insuranceCard/insurerNumber/@extension", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0"))
        ' 被保険者証・組合
        SetXmlTextData("/healthGuidanceClaim/subjectPerson/insuranceCard/symbol/@extension", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "1"))

        Dim idNode, nodeKigou As Object
        idNode = GetSingleNode("/healthGuidanceClaim/subjectPerson/insuranceCard")
        nodeKigou = GetSingleNode("/healthGuidanceClaim/subjectPerson/insuranceCard/symbol")

        SetXmlTextData("/healthGuidanceClaim/subjectPerson/insuranceCard/number/@extension", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "2"))

        SetXmlTextData("/healthGuidanceClaim/subjectPerson/name/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "5"))
        SetXmlTextData("/healthGuidanceClaim/subjectPerson/addr/postalCode/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "4"))
        SetXmlTextData("/healthGuidanceClaim/subjectPerson/birthTime/@value", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "7"))
        SetXmlTextData("/healthGuidanceClaim/subjectPerson/administrativeGender/@code", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "6"))

        SetXmlTextData("/healthGuidanceClaim/healthGuidanceCard/id/@extension", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, RYOKEN_NUMBER))
        SetXmlTextData("/healthGuidanceClaim/healthGuidanceCard/checkupCardId/@extension", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, JKBAN))
        SetXmlTextData("/healthGuidanceClaim/healthGuidanceCard/effectiveTime/high/@value", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, JKHIGHTIME))


        ' copayment

        Dim futankin As Integer
        Dim Node, cpNode As Object

        ' Val turns empty or non-numeric text into 0, so a missing copayment takes the
        ' no-copayment branch below.
        futankin = Val(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, SHIDOU_FUTANKIN))

        Node = GetSingleNode("/healthGuidanceClaim/healthGuidanceCard")

        ' A zero copayment gives a copayment element with code "1" and no amount. Otherwise code
        ' "2" gets a child amount padded to six digits, e.g. 1500 gives "0000001500" and then
        ' "001500".
        If (futankin = 0) Then

            cpNode = CreateNode(Node, "copayment")
            SetNodeAttribute(cpNode, "code", "1")

        Else

            cpNode = CreateNode(Node, "copayment")
            SetNodeAttribute(cpNode, "code", "2")
            ' cpNode is reassigned to the new amount child, so the value attribute lands on amount
            ' and not on copayment.
            cpNode = CreateNode(cpNode, "amount")
            SetNodeAttribute(cpNode, "value", Microsoft.VisualBasic.Right("000000" & futankin, 6))

        End If

        SetXmlTextData("/healthGuidanceClaim/settlement/unitPrice/amount/@value", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, SHIDOU_ITAKURYO))
        SetXmlTextData("/healthGuidanceClaim/settlement/payment/amount/@value", _
            futankin)

        ' Timing "1" takes its rate from the SHIDOU_KAISHIJI_WARIAI field; every other timing uses
        ' SHIDOU_TOCYU_WARIAI. CInt throws if the field is empty or not numeric.
        If (shidou_jiten = "1") Then
            SetXmlTextData("/healthGuidanceClaim/settlement/paymentRate/@value", _
                CInt(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, SHIDOU_KAISHIJI_WARIAI)))
        Else
            SetXmlTextData("/healthGuidanceClaim/settlement/paymentRate/@value", _
                CInt(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, SHIDOU_TOCYU_WARIAI)))
        End If

        ' For level "1", any timing other than "1" adds pointCountCompleted right after
        ' paymentRate, using the first four characters of the field.
        If (shidou_level = "1") And (shidou_jiten <> "1") Then

            Node = GetSingleNode("/healthGuidanceClaim/settlement/paymentRate")
            cpNode = CreateNodeAfter(Node, "pointCountCompleted")
            SetNodeAttribute(cpNode, "value", Left(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, SHIDOU_JISSHI_POINT), 4))

        End If

        ' Level "1" with timing "3" also inserts pointCountIntended before calculatedAmount, so
        ' that case gets both point nodes.
        If (shidou_level = "1") And (shidou_jiten = "3") Then

            Node = GetSingleNode("/healthGuidanceClaim/settlement/calculatedAmount")
            cpNode = CreateNodeBefore(Node, "pointCountIntended")
            SetNodeAttribute(cpNode, "value", Left(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, SHIDOU_KEIKAKU_POINT), 4))

        End If

        Dim kinyu As Integer
        Dim tempKanja As String

        ' kinyu stays 0 when the claim field is empty, so the total below falls back to the
        ' copayment alone.
        kinyu = 0
        tempKanja = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, SHIDOU_SEIKYU)
        If tempKanja <> "" Then
            kinyu = CLng(tempKanja)
        End If

        '　ファイルへシート保存

        SetXmlTextData("/healthGuidanceClaim/settlement/calculatedAmount/@value", _
            Left(CStr(futankin + kinyu), 9))

        Dim tempMadoguchiShuCode As String
        tempMadoguchiShuCode = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, MADOGUCHI_CHOSHU_CODE)

        ' Only a window collection code of 2 gives status "2"; any other number gives "1". CLng
        ' throws on an empty field.
        If CLng(tempMadoguchiShuCode) <> 2 Then
            SetXmlTextData("/healthGuidanceClaim/settlement/payment/status/@code", "1")
        Else
            SetXmlTextData("/healthGuidanceClaim/settlement/payment/status/@code", "2")
        End If

        ' Replaces the payment amount written earlier with the same copayment, now cut to nine
        ' characters.
        SetXmlTextData("/healthGuidanceClaim/settlement/payment/amount/@value", _
            Left(CStr(futankin), 9))
        SetXmlTextData("/healthGuidanceClaim/settlement/claimAmount/@value", _
            Left(CStr(kinyu), 9))

        XML_Save(path)

    End Sub

    ''' <summary>
    ''' Fills the clinical document template for one patient and month. The report category read
    ''' first is written to the document and also picks which sections are added at the end.
    ''' </summary>
    Public Sub CreateShidouJohoXMLFile(ByVal kanjanum As String, ByVal SIMONTH As String, ByVal path As String)

        XML_Load(pathTemplateShidouJoho)

        ' 報告区分
        Dim houkoku As String
        houkoku = GetHoukokuKubun(kanjanum, SIMONTH)
        SetXmlTextData("/ClinicalDocument/code/@code", houkoku)
        ' The document and author times use the date of the run, not a stored date, so output
        ' depends on when it is made.
        SetXmlTextData("/ClinicalDocument/effectiveTime/@value", Date.Today.ToString("yyyyMMdd"))

        '　保護関連

        Dim idNodes, idElements, NodeObject, highNode As Object
        Dim t_line As Integer
        ' The patient ids are filled only when gMSXMLVersion equals IE5. The IE4 case has an empty
        ' body and any other value matches no case, so in those cases the template's id nodes are
        ' left as they are.
        Select Case gMSXMLVersion

            Case IE4
            Case IE5

                ' The template is expected to hold three patient id elements in this order:
                ' insurer number, symbol, then number.
                idNodes = GetNodes("/ClinicalDocument/recordTarget/patientRole/id/@extension")
                idNodes.item(0).text = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0")
                idNodes.item(1).text = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "1")
                idNodes.item(2).text = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "2")

                idElements = GetNodes("/ClinicalDocument/recordTarget/patientRole/id")
                For t_line = 0 To 2
                    ' An empty value removes only the extension attribute, for ids 0 and 2; id 1
                    ' is skipped here because an empty id 1 is handled below.
                    If (idNodes.item(t_line).text = "") And (t_line <> "1") Then
                        idElements.item(t_line).removeAttribute("extension")
                    End If
                Next

                ' When the symbol is empty, its whole id element is removed from patientRole and
                ' not just its attribute; the list is fetched again first.
                If idNodes.item(1).text = "" Then
                    idElements = GetNodes("/ClinicalDocument/recordTarget/patientRole/id")
                    NodeObject = GetSingleNode("/ClinicalDocument/recordTarget/patientRole")
                    NodeObject.removeChild(idElements.item(1))
                End If

        End Select

        ' A postal code that is not exactly eight characters only prints an error record.
        ' Processing goes on and the value is still written below.
        If (GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "4") = "") Or _
            (Len(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "4")) <> 8) Then
            kenshin_PrintErrorRecord("患者の郵便番号が入力されていません。", _
                                     "カルテで患者の郵便番号を入力してから再計算、XMLファイル出力をしてください。", _
                                     kanjanum, SIMONTH)
        End If

        SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/addr/postalCode/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "4"))
        SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/patient/name/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "5"))
        SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/patient/administrativeGenderCode/@code", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "6"))
        SetXmlTextData("/ClinicalDocument/recordTarget/patientRole/patient/birthTime/@value", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "7"))

        SetXmlTextData("/ClinicalDocument/author/time/@value", Date.Today.ToString("yyyyMMdd"))
        SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/id/@extension", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "8"))
        SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/name/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "9"))
        SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/telecom/@value", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KITEL))
        SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/addr/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIADDR))
        SetXmlTextData("/ClinicalDocument/author/assignedAuthor/representedOrganization/addr/postalCode/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIPOST))

        highNode = GetSingleNode("/ClinicalDocument/participant/time/high/@value")
        highNode.text = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, JKHIGHTIME)

        ' The two participant ids are filled in reverse order: the second gets RYOKEN_NUMBER and
        ' the first gets JKBAN.
        idNodes = GetNodes("/ClinicalDocument/participant/associatedEntity/id/@extension")
        idNodes.item(1).text = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, RYOKEN_NUMBER)
        idNodes.item(0).text = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, JKBAN)

        idNodes = GetNodes("/ClinicalDocument/participant/associatedEntity/id/@root")
        ' Each root is a fixed prefix with the insurer number (field "0") appended, so the two
        ' roots differ only by their prefixes.
        idNodes.item(0).text = "1.2.392.200119.6.209.1" & GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0")
        idNodes.item(1).text = "1.2.392.200119.6.210.1" & GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0")

        idNodes = GetNodes("/ClinicalDocument/participant/associatedEntity/scopingOrganization/id/@extension")
        ' Both scoping organization ids get the same insurer number.
        idNodes.item(0).text = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0")
        idNodes.item(1).text = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0")


        '-----------------------　サ　業　の　指　定

        SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/code/@code", "100")
        SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/effectiveTime/@value", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KETIME))

        SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/id/@extension", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "8"))
        SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/name/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "9"))
        SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/telecom/@value", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KITEL))
        SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/addr/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIADDR))
        SetXmlTextData("/ClinicalDocument/documentationOf/serviceEvent/performer/assignedEntity/representedOrganization/addr/postalCode/text()", _
            GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIPOST))

        m_age = 0
        ' m_age is not declared in this sub. It is set from the KETIME date and the birth date
        ' (field "7") before the section helpers run.
        m_age = GetAge(GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KETIME), GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "7"))


        ' ----------------------------　保　健　指　導

        ' --------------------------　支　援　　　指　導　　　　情　報　　　N
        ' --------------------------　動機づけ支援

        AddShidoKyotsu(kanjanum, SIMONTH)
        ' ------------------------------　初　回　面　談
        If (houkoku = SHIDOU_KAISHIJI_WARIAI) Then
            ' AddShidoKyotsu and AddSyukeiJouhou run for every report. This initial interview
            ' section and the three below are each added only when houkoku equals the matching
            ' constant, and each test is checked on its own.
            AddShoKai(kanjanum, SIMONTH)
        End If

        ' -----------------------------------　　集　計　　情　報
        AddSyukeiJouhou(kanjanum, SIMONTH, houkoku)

        ' -----------------------------------------　継　続　支　援　　情　報
        ' --------------------------------------------　計　画　時　点

        If (houkoku = SHIDOU_KEIKAKU_POINT) Then
            ' Adds the continuing support section when the report category equals
            ' SHIDOU_KEIKAKU_POINT.
            AddKeizokuShien(kanjanum, SIMONTH)
        End If

        ' ----------------------------------　実　績　時　点　　情　報
        If (houkoku = SHIDOU_JISSHI_POINT) Then
            ' Adds the midway evaluation section when the report category equals
            ' SHIDOU_JISSHI_POINT.
            AddCyukanHyoka(kanjanum, SIMONTH)
        End If

        ' ----------------------　最　終　評　価　　情　報　　N
        If (houkoku = SHIDOU_SEIKYU) Then
            ' Adds the final evaluation section when the report category equals SHIDOU_SEIKYU.
            AddSaisyuHyoka(kanjanum, SIMONTH)
        End If

        ' Saves only after all sections are added, since each helper changes the loaded document.
        XML_Save(path)

    End Sub

End Module
