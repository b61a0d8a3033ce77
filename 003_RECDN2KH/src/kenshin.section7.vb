' Aggregates per-patient amounts from intermediate-table rows, pulls field values out of
' comma-separated record text, and writes per-folder summary XML files. The Get amount functions
' query rows by patient number and record kind, filter or collect them through helper functions,
' and sum the amounts. CreateSoukatsuFiles drives the output: for each created folder of the
' requested category it takes the sender and receiver from the folder name and fills two templates
' through the shared kenshin_xml document. The second template's totals are read from the CLAIMS
' XML files by CalcTotalAmount. AddHokensha keeps a list without duplicates, and
' kenshin_PrintErrorRecord appends one row to the error-log table.
Imports VB = Microsoft.VisualBasic

Partial Module kenshin2

    Function GetTuikaItakuryo(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer
        Dim wheres As String
        Dim recordsList As DataTable
        Dim rec As DataRow

        ' kanjanum is concatenated unquoted into the filter, so it must be a numeric string; only
        ' rows with RECORD 'KI' are considered.
        wheres = "KANJA = " & kanjanum & " AND RECORD = 'KI'"
        recordsList = MakeTableFromTyukanDataTable(wheres)

        Dim total As Integer = 0
        If recordsList.Rows.Count = 0 Then
            Return total
        End If

        For Each rec In recordsList.Rows
            ' Only rows whose GetKensaType result is "0" add their Data1 value; e.g. rows with
            ' Data1 100 and 250 where only the second qualifies give 250.
            If GetKensaType(rec("data0"), kanjanum, SIMONTH, rec("extra")) = "0" Then
                total += rec("Data1")
            End If
        Next

        Return total
    End Function

    Function GetPaymentForOther(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer
        Dim wheres As String
        Dim recordsList As DataTable
        Dim rec As DataRow

        ' Same filter-and-sum as GetTuikaItakuryo but over 'KM' rows and with no early exit; an
        ' empty table leaves the total at 0.
        wheres = "KANJA = " & kanjanum & " AND RECORD = 'KM'"
        recordsList = MakeTableFromTyukanDataTable(wheres)

        Dim total As Integer = 0
        For Each rec In recordsList.Rows
            If GetKensaType(rec("data0"), kanjanum, SIMONTH, rec("extra")) = "0" Then
                total += rec("Data1")
            End If
        Next

        Return total
    End Function

    Function GetShousaiItakuryo(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer
        Dim wheres As String
        Dim recordsList As DataTable
        Dim res As Object
        Dim reses As Collection

        wheres = "KANJA = " & kanjanum & " AND RECORD = 'KI'"
        recordsList = MakeTableFromTyukanDataTable(wheres)
        ' The collection built from the 'KI' rows may hold -1 entries, which the loop below skips,
        ' so entries 300, -1 and 200 sum to 500.
        reses = MakeShousaiItakuryoCollection(kanjanum, SIMONTH, recordsList)

        Dim total As Integer = 0
        For Each res In reses
            If res <> -1 Then
                total += res
            End If
        Next

        Return total
    End Function

    Function GetPaymentForDetail(ByVal kanjanum As String, ByVal SIMONTH As String) As Integer
        Dim res As Object
        Dim reses As Collection
        Dim total As Integer = 0

        ' Every entry in this collection is added, with no -1 check as in GetShousaiItakuryo.
        reses = MakeShousaiFutanCollection(kanjanum, SIMONTH)
        For Each res In reses
            total += res
        Next

        Return total
    End Function

    Function GetDataFromRecord(ByVal rec As String) As String
        Dim data As String

        data = ""
        ' Values are concatenated in the fixed order ID3NCODE, RESULT, SEX, CVISIT with no
        ' separator, so any caller splitting the result depends on each field's length.
        data = kenshin2.GetFieldData(rec, ID3NCODE_FIELD)
        data = data & kenshin2.GetFieldData(rec, RESULT_FIELD)
        data = data & kenshin2.GetFieldData(rec, SEX_FIELD)
        data = data & kenshin2.GetFieldData(rec, CVISIT_FIELD)

        GetDataFromRecord = data
    End Function

    Function GetFieldData(ByVal rec As String, ByVal field As String) As String
        Dim fromDB As String
        Dim buf As String

        fromDB = kenshin_GetFieldValueFromdbfrecord(rec, field)

        ' A value starting with a double quote is unwrapped with CutString and TrimChar on the
        ' quote character and then trimmed of spaces.
        If VB.Mid(fromDB, 1, 1) = """" Then
            buf = ImportFromDB.CutString(fromDB, """")
            fromDB = ImportFromDB.CutString(fromDB, """")
            fromDB = ImportFromDB.TrimChar(fromDB, """")
            GetFieldData = VB.Trim(fromDB)
            Exit Function
        End If

        ' Values beginning with 0x are returned unchanged, without numeric conversion.
        If VB.Mid(fromDB, 1, 2) = "0x" Then
            GetFieldData = fromDB
            Exit Function
        End If

        ' Any other value goes through CLng then CInt, which drops leading zeros (e.g. "0042"
        ' becomes "42") and throws for non-numeric text or values outside the Integer range.
        Dim lValue As Long = CLng(fromDB)
        GetFieldData = CStr(CInt(lValue))
    End Function

    Function GetId3ncodeFromKensaRecord(ByVal rec As String) As String
        Dim id3ncode As String

        id3ncode = GetFieldData(rec, ID3NCODE_FIELD)
        ' Only the first six characters of the ID3NCODE value are kept; shorter values come back
        ' whole.
        GetId3ncodeFromKensaRecord = VB.Left(id3ncode, 6)
    End Function


    Public Function kenshin_GetFieldValueFromdbfrecord(ByVal dbfrecord As String, fieldname As String) As String
        Dim buf As String
        Dim buf1 As String
        Dim pos As Integer
        Dim pos2 As Integer

        ' The field is located by the first occurrence of its name anywhere in the record text.
        pos = InStr(dbfrecord, fieldname)

        ' pos2 is the next comma after the field name; when none follows, InStr returns 0 and the
        ' slice runs to the end of the record.
        buf = dbfrecord: pos2 = InStr(pos, buf, ",")
        If pos2 > pos Then
            buf1 = Mid(buf, pos, pos2 - pos)
        Else
            buf1 = Mid(buf, pos)
        End If

        ' The function returns buf1 as it stands after the three CutString passes with a space
        ' delimiter, not the values assigned to buf.
        buf = ImportFromDB.CutString(buf1, " ")
        buf = ImportFromDB.CutString(buf1, " ")
        buf = ImportFromDB.CutString(buf1, " ")
        kenshin_GetFieldValueFromdbfrecord = buf1

        Exit Function
    End Function

    Sub CreateSoukatsuFiles(ByVal kubun As Integer)
        Dim fs As Object
        Dim folderItem As Object
        Dim folder As Object
        Dim fName As String
        Dim dpos As Integer
        Dim bpos As Integer
        Dim sender As String
        Dim receiver As String

        fs = CreateObject("Scripting.FileSystemObject")

        ' Only folders whose path ends with an underscore, the category number and a backslash are
        ' processed.
        For Each folderItem In createdFolders
            If Not folderItem.EndsWith("_" & kubun & "\") Then Continue For
            folder = fs.GetFolder(fs.GetAbsolutePathName(folderItem))
            fName = folder.name
            ' For a folder named "1111111111_2222222222_1", dpos is 11 and bpos is 22, giving
            ' sender Mid(1, 10) = "1111111111" and receiver Mid(12, 22 - 11 - 1) = "2222222222".
            dpos = InStr(1, fName, "_")
            bpos = InStr(dpos + 1, fName, "_")
            sender = VB.Mid(fName, 1, dpos - 1)
            receiver = VB.Mid(fName, dpos + 1, bpos - dpos - 1)

            ' Both files go into the same folder; each call loads its own template into
            ' kenshin_xml, so they must run one after the other.
            CreateKoukanyoJohoXMLFile(CStr(folderItem), sender, receiver, kubun)
            CreateShukeiJohoXMLFile(CStr(folderItem), sender, receiver, kubun)
        Next

    End Sub

    'XMLファイルを生成する関数
    Sub CreateKoukanyoJohoXMLFile(ByVal FolderPath As String,
                                  ByVal sender As String,
                                  ByVal receiver As String,
                                  ByVal kubun As Integer)

        Dim koukanyopath As String
        Dim folder_data As Object
        Dim folder_claims As Object
        Dim total As Integer

        ' FolderPath must end with a backslash, since file and subfolder names are appended to it
        ' directly.
        koukanyopath = FolderPath & "ix08_V08.xml"

        Dim fs As Object
        fs = CreateObject("Scripting.FileSystemObject")
        folder_data = fs.GetFolder(fs.GetAbsolutePathName(FolderPath & "DATA"))
        folder_claims = fs.GetFolder(fs.GetAbsolutePathName(FolderPath & "CLAIMS"))

        ' The exchange file's record count covers both the DATA and the CLAIMS files.
        total = folder_data.Files.count + folder_claims.Files.count

        ' kenshin_xml holds one document at a time, so it is loaded before the Set calls and saved
        ' last.
        kenshin_xml.XML_Load(pathTemplateKoukanyo)

        Dim receiverTypeStr As String
        Dim receiverCode As String

        ' receiverTypes maps the receiver number to its type; the interaction code here and the
        ' receiver id root below come from the same lookup.
        Select Case receiverTypes(receiver)
            Case TypeDaikoukikan
                receiverCode = "1"
            Case TypeHokensha
                receiverCode = "6"
        End Select

        'データ交換XMLの場合
        kenshin_xml.SetXmlTextData("index/interactionType/@code", receiverCode)
        ' The creation time is today's date formatted as yyyyMMdd.
        kenshin_xml.SetXmlTextData("index/creationTime/@value", Date.Today.ToString("yyyyMMdd"))
        kenshin_xml.SetXmlTextData("index/sender/id/@extension", sender)

        Select Case receiverTypes(receiver)
            Case TypeDaikoukikan
                receiverTypeStr = "1.2.392.200119.6.103"
            Case TypeHokensha
                receiverTypeStr = "1.2.392.200119.6.101"
        End Select

        kenshin_xml.SetXmlTextData("index/receiver/id/@root", receiverTypeStr)
        kenshin_xml.SetXmlTextData("index/receiver/id/@extension", receiver)

        kenshin_xml.SetXmlTextData("index/serviceEventType/@code", CStr(kubun))

        kenshin_xml.SetXmlTextData("index/totalRecordCount/@value", CStr(total))

        kenshin_xml.XML_Save(koukanyopath)
    End Sub


    'XMLファイルを生成する関数
    Sub CreateShukeiJohoXMLFile(ByVal FolderPath As String,
                                ByVal sender As String,
                                ByVal receiver As String,
                                ByVal kubun As Integer)

        Dim shukeipath As String

        shukeipath = FolderPath & "su08_V08.xml"

        Dim fs As Object
        fs = CreateObject("Scripting.FileSystemObject")
        Dim folder_data = fs.GetFolder(fs.GetAbsolutePathName(FolderPath & "DATA"))
        Dim folder_claims = fs.GetFolder(fs.GetAbsolutePathName(FolderPath & "CLAIMS"))


        Dim total As Integer


        ' The subject count uses DATA files only, while the amounts come from the CLAIMS files.
        total = folder_data.Files.count

        Dim cost As Integer
        Dim payment As Integer
        Dim claim As Integer


        ' CalcTotalAmount fills cost, payment and claim through its ByRef parameters.
        CalcTotalAmount(folder_claims, cost, payment, claim, kubun)

        Dim bd As String
        bd = receiver

        kenshin_xml.XML_Load(pathTemplateShukei)

        kenshin_xml.SetXmlTextData("summary/serviceEventType/@code", CStr(kubun))
        kenshin_xml.SetXmlTextData("summary/totalSubjectCount/@value", CStr(total))
        kenshin_xml.SetXmlTextData("summary/totalCostAmount/@value", CStr(cost))
        kenshin_xml.SetXmlTextData("summary/totalPaymentAmount/@value", CStr(payment))
        kenshin_xml.SetXmlTextData("summary/totalClaimAmount/@value", CStr(claim))

        kenshin_xml.XML_Save(shukeipath)
    End Sub


    Sub CalcTotalAmount(ByVal folder_claims As Object,
                        ByRef cost As Integer,
                        ByRef payment As Integer,
                        ByRef claim As Integer,
                        ByVal kubun As Integer)

        Dim file As Object
        Dim XmlDoc As Object
        Dim XmlNode As Object

        ' Totals are reset so they reflect only this folder's claim files; an empty CLAIMS folder
        ' yields three zeros.
        cost = 0
        payment = 0
        claim = 0

        ' One XMLDOM object is reused, and each Load replaces the previous file's content.
        XmlDoc = CreateObject("Microsoft.XMLDOM")

        For Each file In folder_claims.Files
            XmlDoc.Load(file.path)

            ' KENSHIN claims read unitAmount, paymentAmount and claimAmount under checkupClaim;
            ' every other category reads calculatedAmount, payment/amount and claimAmount under
            ' healthGuidanceClaim.
            If kubun = RECDN2KH.Master.HS_OR_SK.KENSHIN Then
                XmlNode = XmlDoc.selectSingleNode("/checkupClaim/settlement/unitAmount/@value")
            Else
                XmlNode = XmlDoc.selectSingleNode("/healthGuidanceClaim/settlement/calculatedAmount/@value")
            End If
            ' Each node's text is read without a Nothing check, so every claim file must contain
            ' all three attributes; values are parsed with CLng and added into Integer totals,
            ' e.g. unitAmount 8000 in two files gives cost 16000.
            cost += CLng(XmlNode.text)

            If kubun = RECDN2KH.Master.HS_OR_SK.KENSHIN Then
                XmlNode = XmlDoc.selectSingleNode("/checkupClaim/settlement/paymentAmount/@value")
            Else
                XmlNode = XmlDoc.selectSingleNode("/healthGuidanceClaim/settlement/payment/amount/@value")
            End If
            payment += CLng(XmlNode.text)

            If kubun = RECDN2KH.Master.HS_OR_SK.KENSHIN Then
                XmlNode = XmlDoc.selectSingleNode("/checkupClaim/settlement/claimAmount/@value")
            Else
                XmlNode = XmlDoc.selectSingleNode("/healthGuidanceClaim/settlement/claimAmount/@value")
            End If
            claim += CLng(XmlNode.text)

        Next  '特健XMLファイル（新規作成）を選択するくりかえし

        XmlDoc = Nothing

    End Sub

    Sub AddHokensha(ByVal hobanstr As String)
        Dim i As Integer
        Dim n As Integer

        n = allHokensha.Count

        ' allHokensha is a 1-based Collection scanned linearly; finding an equal string ends the
        ' sub, so each insurer number is stored once.
        For i = 1 To n
            If hobanstr = allHokensha(i) Then
                Exit Sub
            End If
        Next

        allHokensha.Add(hobanstr)
    End Sub
    ''' <summary>
    ''' No return value is ever assigned, so the function always returns 0.
    ''' </summary>
    Public Function kenshin_PrintErrorRecord(ByVal errstr As String,
                                             ByVal taisyostr As String, kanjanum As String, SIMONTH As String) As Integer

        ' The Using block disposes the connection wrapper once the row is written.
        Using rdb As New ADODBRecDn2kh(RECDN2KH_PATH)
            Dim cmd As ADODB.Command = rdb.CurrentDb
            cmd.CommandText = ("SELECT * FROM kenshin_ErrorLogTbl")

            Dim rs As New ADODB.Recordset
            ' The recordset runs its own SQL text over the command's connection; the static cursor
            ' with optimistic locking allows AddNew and Update.
            rs.Open("SELECT * FROM kenshin_ErrorLogTbl", cmd.ActiveConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic, ADODB.CommandTypeEnum.adCmdText)
            rs.AddNew()
            ' Insurer number and patient name come from intermediate-table items "0" and "5" for
            ' this patient and month; with an empty patient number these fields stay unset.
            If kanjanum <> "" Then
                rs.Fields("保険者番号").Value = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0")
                rs.Fields("患者番号").Value = kanjanum
                rs.Fields("患者氏名").Value = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "5")
            End If
            rs.Fields("エラー内容").Value = errstr
            If taisyostr <> "" Then
                rs.Fields("ユーザー対処方法").Value = taisyostr
            Else
                ' An empty handling text is stored as a single space.
                rs.Fields("ユーザー対処方法").Value = " "
            End If
            If kanjanum <> "" Then
            ' The submission number prefers the DAIKOUBAN item and falls back to the insurer
            ' number when that item is empty.
            If GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, DAIKOUBAN) <> "" Then
                rs.Fields("提出先番号").Value = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, DAIKOUBAN)
            Else
                rs.Fields("提出先番号").Value = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, "0")
            End If
            End If
            rs.Update()
            rs.Close()
        End Using
    End Function

End Module
