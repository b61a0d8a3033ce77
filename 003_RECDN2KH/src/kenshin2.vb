' Builds per-receiver output folders and XML files for checkup submission data, taken from the
' intermediate table named by chuukanTableName. CreateXMLFiles resets the shared collections and
' sets the template paths. It then walks the distinct patient and month rows whose PAPERID matches
' kubun, and calls ProcessPersonData for each row that MakeRecordSet.SearchReceiptFromSeisan
' accepts. ProcessPersonData picks the receiver code (agent code, else insurer number), updates
' the per-receiver type and count collections, gets a folder from MakeKenshinFolders and writes a
' data file and a claims file into it. After the loop it writes summary files and schema-checks
' every folder made in the run. The ini wrappers switch the working directory to the program
' folder for the length of each native call.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Module kenshin2
    Public Const RECORD_TYPE_FIELD As String = "RECORD"

    ' CHUKEN
    Private Const hoban As String = "0"
    ' KANA
    Private Const HIHOKI As String = "1"
    Private Const HIHOBAN As String = "2"
    Private Const JADDR As String = "3"
    Private Const JPOST As String = "4"
    Private Const JNAME As String = "5"
    Private Const JSEX As String = "6"
    Private Const JBIRTHTIME As String = "7"
    Private Const KIBAN As String = "8"
    Private Const KINAME As String = "9"
    Private Const KITEL As String = "10"
    Private Const KIADDR As String = "11"
    Private Const KIPOST As String = "12"
    ' SBT
    Private Const JKHIGHTIME As String = "13"
    Private Const JKBAN As String = "14"
    Private Const KETIME As String = "15"
    ' RECORD
    Private Const DAIKOUBAN As String = "16"
    Private Const KIHON_ITAKURYO As String = "17"
    Private Const KENSHIN_MADOGUCHIFUTAN As String = "18"
    ' SHIDOU
    Private Const SHIDOU_ITAKURYO As String = "19"
    Private Const SHIDOU_FUTANKIN As String = "20"
    Private Const SHIDOU_KAISHIJI_WARIAI As String = "21"
    Private Const SHIDOU_SEIKYU As String = "22"
    Private Const SHIDOU_TOCYU_WARIAI As String = "23"
    Private Const SHIDOU_JISSHI_POINT As String = "24"
    Private Const SHIDOU_KEIKAKU_POINT As String = "25"
    'RECORD
    Private Const RYOKEN_NUMBER As String = "26"
    Private Const RYOKEN_YUKOUKIGEN As String = "27"
    Private Const MADOGUCHI_FUTAN_CODE As String = "28"
    Private Const HOKEN_OPTION As String = "29"
    Private Const MADOGUCHI_CHOSHU_CODE As String = "30"

    Public Const KENSA_KEKKA As String = "KK"
    Private Const KENSA_ITAKURYO As String = "KI"
    Private Const KENSA_MADOGUCHIFUTAN As String = "KM"

    'zenkan
    Public Const ID3NCODE_FIELD As String = "DATA0"
    Public Const RESULT_FIELD As String = "DATA1"
    Public Const SEX_FIELD As String = "DATA2"
    Public Const CVISIT_FIELD As String = "DATA3"
    Public Const NAME_FIELD As String = "EXTRA"
    Public Const KENSAKEKKA_FIELD As String = "KENSAKEKKA"
    ''' <summary>
    ''' Passed to OleDbRecdn2kh without a drive, while CreateXMLFiles builds its template folder
    ''' from drivepath plus this same relative path.
    ''' </summary>
    Public Const RECDN2KH_PATH As String = "\drs\win3\recdn2kh.mdb"
    ''' <summary>
    ''' The six template paths are set only by CreateXMLFiles, all in the folder holding
    ''' recdn2kh.mdb, and are Nothing until it has run.
    ''' </summary>
    Private pathTemplate As String
    Private pathTemplateKessai As String
    Private pathTemplateKoukanyo As String
    Private pathTemplateShukei As String
    Private pathTemplateShidouJoho As String
    Private pathTemplateShidouKessai As String

    Public Const kenshinTableName As String = "XMLhc08tab"
    Public Const shidouTableName As String = "XMLhg08tab"
    Public Const CodeValueTableName As String = "XMLCodeValue"
    Public Const ITEMBasicInfo As String = "ITEMBasicInfo"
    ''' <summary>
    ''' Values stored in receiverTypes: 1 when the person has a DAIKOUBAN value, 2 when the receiver
    ''' code came from hoban.
    ''' </summary>
    Private Const TypeDaikoukikan As Integer = 1
    Private Const TypeHokensha As Integer = 2
    ''' <summary>
    ''' CreateXMLFiles replaces allHokensha, createdFolders, hokenshaListSelectedItems and
    ''' countHokenshagoto with new collections. It does not replace receiverTypes, so a receiver
    ''' keeps its first recorded type across runs in the same process.
    ''' </summary>
    Public allHokensha As Collection = New Collection
    ''' <summary>
    ''' Holds each output folder path made in the current run, keyed by receiver code, "_" and
    ''' kubun. It drives the delete-once logic in MakeKenshinFolders and the schema checks at the
    ''' end of CreateXMLFiles.
    ''' </summary>
    Public createdFolders As Collection = New Collection
    Public hokenshaListSelectedItems As Collection = New Collection
    ''' <summary>
    ''' Per-receiver count of processed persons, keyed by receiver code; ProcessPersonData replaces
    ''' the entry with the old count plus one on each call.
    ''' </summary>
    Private countHokenshagoto As Collection = New Collection
    Private receiverTypes As Collection = New Collection
    Public Const erlogtbl_kenshin As String = "kenshin_ErrorLogTbl"
    Public m_age As Integer

    ''' <summary>
    ''' Set from the tablename argument at the start of CreateXMLFiles.
    ''' </summary>
    Public chuukanTableName As String

    ''' <summary>
    ''' Reached only through the DRS wrappers below, which set the working directory around each
    ''' call.
    ''' </summary>
    Private Declare Function GetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" _
            (ByVal FileName As String, _
             ByVal AppName As String, _
             ByVal KeyName As String, _
             ByVal Def As Integer) As Integer

    Private Declare Function GetProfileString Lib "cdrs_ini.dll" Alias "DRS_GetProfileString" _
            (ByVal FileName As String, _
             ByVal AppName As String, _
             ByVal KeyName As String, _
             ByVal Def As String, _
             ByVal Gstr As String, _
             ByVal size As Integer) As Integer

    Public Function DRSGetProfileInt(ByVal FileName As String, _
                               ByVal AppName As String, _
                               ByVal KeyName As String, _
                               ByVal Def As Integer) As Integer
        ' The native call runs with the current directory switched to the executing assembly's
        ' folder and then restored, so relative paths used during the call resolve against the
        ' program folder, while the caller's directory is the same on return.
        Dim curDir As String = System.IO.Directory.GetCurrentDirectory()

        System.IO.Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName( _
            (System.Reflection.Assembly.GetExecutingAssembly().Location)))
        DRSGetProfileInt = GetProfileInt(FileName, AppName, KeyName, Def)
        System.IO.Directory.SetCurrentDirectory(curDir)

    End Function

    Public Function DRSGetProfileString(ByVal FileName As String, _
                                    ByVal AppName As String, _
                                    ByVal KeyName As String, _
                                    ByVal Def As String, _
                                    ByVal Gstr As String, _
                                    ByVal size As Integer) As Integer
        Dim curDir As String = System.IO.Directory.GetCurrentDirectory()

        System.IO.Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName( _
            (System.Reflection.Assembly.GetExecutingAssembly().Location)))
        ' The returned length is what LoadTokuteiKenshinSeikyusaki uses to cut the buffer down to
        ' the text actually read.
        DRSGetProfileString = GetProfileString(FileName, AppName, KeyName, Def, Gstr, size)
        System.IO.Directory.SetCurrentDirectory(curDir)
    End Function

    ''' <summary>
    ''' Parallel arrays: entry i of each holds one parsed name and its value. The slots past the
    ''' last parsed pair stay Nothing.
    ''' </summary>
    Private TKSeikyusakiName() As String
    Private TKSeikyusakiVal() As String
    ''' <summary>
    ''' Set True once at least one pair has been parsed; CreateXMLFiles clears it along with the
    ''' arrays.
    ''' </summary>
    Private TKSokikae As Boolean
    ''' <summary>
    ''' Parses the ini value as pairs of "name value" separated by commas. Either part may be
    ''' wrapped in double quotes to allow spaces, e.g. "A B" 1,C 2 gives the pairs ("A B", "1") and
    ''' ("C", "2").
    ''' </summary>
    Public Sub LoadTokuteiKenshinSeikyusaki()
        Dim sybname As String
        Dim syblen As Integer
        Dim sybbuf As String
        Dim nConIpt As Integer
        Dim p1 As String

        ' The buffer is filled with 5120 spaces so the native call has room to write into; at most
        ' 5120 characters are read.
        sybbuf = Space(5120)
        syblen = DRSGetProfileString("drs.ini", "getu", "TokuteiKenshin_Kokuho_Seikyusaki", "", sybbuf, 5120)
        sybbuf = Left(sybbuf, syblen)
        nConIpt = 0
        Trim(sybbuf)
        ' The trailing comma lets the last value end the same way as the others, e.g. "A 1,B 2"
        ' becomes "A 1,B 2," so B's value is found by the comma search.
        sybbuf = sybbuf + ","
        ' An empty ini value leaves just "," of length 1, so parsing is skipped and the arrays are
        ' not redimensioned here.
        If Len(sybbuf) >= 2 Then
            Dim delimiter As Integer = 1
            Dim p2 As Integer = 0
            ' Redimensioning without Preserve drops any pairs loaded by an earlier call.
            ReDim TKSeikyusakiName(10)
            ReDim TKSeikyusakiVal(10)
            Do While (Len(sybbuf) >= 2)
                Dim ch As String
                ch = Left(sybbuf, 1)
                ' A quoted name ends at a quote followed by a space, and delimiter 1 skips the
                ' opening quote; otherwise the name ends at the first space.
                If ch = """" Then
                    delimiter = 1
                    p2 = InStr(1 + delimiter, sybbuf, """ ")
                Else
                    delimiter = 0
                    p2 = InStr(1 + delimiter, sybbuf, " ")
                End If
                If p2 > 0 Then
                    ' Trace for "A 1,": p2 = 2, so the name is Mid(s, 1, 1) = "A" and the rest
                    ' becomes Mid(s, 3) = "1,". For a quoted "A B" 1, the search gives p2 = 5 and
                    ' the name is Mid(s, 2, 3) = "A B".
                    sybname = Mid(sybbuf, 1 + delimiter, p2 - delimiter - 1)
                    ' If nothing follows the name, parsing stops and that name is dropped without
                    ' a value.
                    If Len(sybbuf) > p2 + delimiter + 1 Then
                        sybbuf = Mid(sybbuf, p2 + delimiter + 1)
                        ch = Left(sybbuf, 1)
                        If ch = """" Then
                            delimiter = 1
                            p2 = InStr(1 + delimiter, sybbuf, """,")
                        Else
                            delimiter = 0
                            p2 = InStr(1 + delimiter, sybbuf, ",")
                        End If
                        If p2 > 0 Then
                            p1 = Mid(sybbuf, 1 + delimiter, p2 - delimiter - 1)
                            ' The arrays grow ten slots at a time when the next index reaches the
                            ' upper bound.
                            If UBound(TKSeikyusakiName) <= nConIpt Then
                                ReDim Preserve TKSeikyusakiName(nConIpt + 10)
                                ReDim Preserve TKSeikyusakiVal(nConIpt + 10)
                            End If
                            TKSokikae = True
                            TKSeikyusakiName(nConIpt) = sybname
                            TKSeikyusakiVal(nConIpt) = p1
                            nConIpt = nConIpt + 1
                            ' When the value's comma is the last character, nothing is left to
                            ' parse and the loop ends.
                            If (Len(sybbuf) > p2 + delimiter + 1) Then
                                sybbuf = Mid(sybbuf, p2 + delimiter + 1)
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If
    End Sub

    ' XMLファイルを作成する
    Public Sub ProcessPersonData(ByVal kanjanum As String, ByVal SIMONTH As String, _
                            ByVal drivepath As String, ByVal teishutubi As String, ByVal sousinkaisuu As Integer, _
                            ByVal count As Integer, ByVal kubun As Integer)
        Dim xmlRecord As String
        Dim xmlfilename As String
        Dim absoluteKenshinFolderpath As String
        Dim hokensha As String
        ' The receiver code is the agent code when present, else the insurer number; it keys both
        ' per-receiver collections.
        hokensha = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, DAIKOUBAN)
        If hokensha = "" Then
            hokensha = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, hoban)
        End If
        Dim receiverType As Object
        AddHokensha(hokensha)
        ' Collection.Item on a missing key raises error 5, which is caught here to add the
        ' receiver's type the first time it is seen.
        On Error Resume Next
        receiverType = receiverTypes.Item(hokensha)
        If Err.Number = 5 Then
            If GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, DAIKOUBAN) <> "" Then
                receiverTypes.Add(TypeDaikoukikan, hokensha)
            Else
                receiverTypes.Add(TypeHokensha, hokensha)
            End If
        End If
        On Error GoTo 0
        Dim kaisuu As Integer
        On Error Resume Next
        ' Read, remove and re-add with count plus one. A missing key makes both Item and Remove
        ' fail with error 5, so the count starts from 0.
        kaisuu = countHokenshagoto.Item(hokensha)
        countHokenshagoto.Remove(hokensha)
        If Err.Number = 5 Then
            kaisuu = 0
        End If
        countHokenshagoto.Add(kaisuu + 1, hokensha)
        On Error GoTo 0
        absoluteKenshinFolderpath = MakeKenshinFolders(kanjanum, SIMONTH, drivepath, teishutubi, sousinkaisuu, kubun)
        ' With count 7 the suffix is "_000007.xml". Right keeps only six digits, so counts above
        ' 999999 lose leading digits.
        xmlfilename = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIBAN) & "_" & teishutubi & "_" & sousinkaisuu & "_" & kubun & "_" & Right("000000" & count, 6) & ".xml"
        ' Each person gets two files with the same base name: an "h" file under DATA and a "c"
        ' file under CLAIMS, written by the checkup or the guidance writers depending on kubun.
        If kubun = RECDN2KH.Master.HS_OR_SK.KENSHIN Then
            xmlRecord = absoluteKenshinFolderpath & "DATA\" & "h" & xmlfilename
            CreateKenshinJohoXMLFile(kanjanum, SIMONTH, xmlRecord)

            xmlRecord = absoluteKenshinFolderpath & "CLAIMS\" & "c" & xmlfilename
            CreateKenshinKessaiJohoXMLFile(kanjanum, SIMONTH, xmlRecord)
        Else
            xmlRecord = absoluteKenshinFolderpath & "DATA\" & "h" & xmlfilename
            CreateShidouJohoXMLFile(kanjanum, SIMONTH, xmlRecord)

            xmlRecord = absoluteKenshinFolderpath & "CLAIMS\" & "c" & xmlfilename
            CreateShidouKessaiXMLFile(kanjanum, SIMONTH, xmlRecord)
        End If
    End Sub

    ' フォルダを作成する
    Public Function MakeKenshinFolders(ByVal kanjanum As String, ByVal SIMONTH As String, _
                        ByVal drivepath As String, ByVal teishutubi As String, _
                        ByVal kaisuu As Integer, ByVal kubun As Integer) As String
        Dim folderSyonyuInfo As String
        Dim folderSyonyuName As String
        Dim folderElement As Object
        Dim alreadyInCollection As Boolean
        Dim hokenshaCode As String
        If GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, DAIKOUBAN) <> "" Then
            hokenshaCode = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, DAIKOUBAN)
        Else
            hokenshaCode = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, hoban)
        End If
        ' No separator is placed between teishutubi and kaisuu; e.g. KIBAN "K", code "H",
        ' teishutubi "T", kaisuu 2 and kubun 1 give "K_H_T2_1".
        folderSyonyuName = _
             GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, KIBAN) & "_" _
             & hokenshaCode & "_" _
             & teishutubi & kaisuu & "_" & kubun
        ' drivepath must already end with a path separator, since "drs\" is appended directly.
        folderSyonyuInfo = (drivepath & "drs\" & folderSyonyuName & "\")

        ' A path is in createdFolders only if it was made earlier in this same run.
        alreadyInCollection = False
        For Each folderElement In createdFolders
            If folderElement = folderSyonyuInfo Then
                alreadyInCollection = True
            End If
        Next

        ' On the first use of a folder in a run, any folder of that name left from an earlier run
        ' is deleted with all its contents. Later calls for the same receiver reuse the folder.
        If alreadyInCollection = False Then
            Dim fso As Object
            fso = CreateObject("Scripting.FileSystemObject")
            ' フォルダーが存在するかをチェック
            If fso.FolderExists(fso.GetAbsolutePathName(folderSyonyuInfo)) Then
                ' 存在する場合、フォルダーを削除
                fso.DeleteFolder(fso.GetAbsolutePathName(folderSyonyuInfo), True)
            End If
            fso = Nothing
        End If

        ' 指定したフォルダが存在していないなら作る
        If Dir(folderSyonyuInfo, FileAttribute.Directory) = "" Then
            Dim sentaku As String
            sentaku = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, DAIKOUBAN)
            If sentaku = "" Then
                sentaku = GetDataExceptKensaFromChuukanTable(kanjanum, SIMONTH, hoban)
            End If
            ' The key is the agent or insurer code with the kubun, not the folder name. Collection.Add
            ' raises an error if that key is already present.
            createdFolders.Add(folderSyonyuInfo, sentaku & "_" & kubun)
            MkDir(folderSyonyuInfo)
            MkDir(folderSyonyuInfo & "DATA")
            MkDir(folderSyonyuInfo & "CLAIMS")
            MkDir(folderSyonyuInfo & "XSD")
            MkDir(folderSyonyuInfo & "XSD\" & "coreschemas")
            Dim i As Integer
            Dim strFileXSDFiles() As String
            Dim strArrFileDestination() As String
            ' Indexes 0 to 10 hold eleven schema files. The first four go under XSD\coreschemas
            ' and the rest directly under XSD.
            ReDim strFileXSDFiles(10)
            ReDim strArrFileDestination(10)

            strFileXSDFiles(0) = "datatypes-base_hcgv08.xsd"
            strArrFileDestination(0) = folderSyonyuInfo & "XSD\coreschemas\" & strFileXSDFiles(0)

            strFileXSDFiles(1) = "datatypes_hcgv08.xsd"
            strArrFileDestination(1) = folderSyonyuInfo & "XSD\coreschemas\" & strFileXSDFiles(1)

            strFileXSDFiles(2) = "voc_hcgv08.xsd"
            strArrFileDestination(2) = folderSyonyuInfo & "XSD\coreschemas\" & strFileXSDFiles(2)

            strFileXSDFiles(3) = "narrativeBlock_hcgv08.xsd"
            strArrFileDestination(3) = folderSyonyuInfo & "XSD\coreschemas\" & strFileXSDFiles(3)

            strFileXSDFiles(4) = "ix08_V08.xsd"
            strArrFileDestination(4) = folderSyonyuInfo & "XSD\" & strFileXSDFiles(4)

            strFileXSDFiles(5) = "su08_V08.xsd"
            strArrFileDestination(5) = folderSyonyuInfo & "XSD\" & strFileXSDFiles(5)

            strFileXSDFiles(6) = "cc08_V08.xsd"
            strArrFileDestination(6) = folderSyonyuInfo & "XSD\" & strFileXSDFiles(6)

            strFileXSDFiles(7) = "co08_V08.xsd"
            strArrFileDestination(7) = folderSyonyuInfo & "XSD\" & strFileXSDFiles(7)

            strFileXSDFiles(8) = "hc08_V08.xsd"
            strArrFileDestination(8) = folderSyonyuInfo & "XSD\" & strFileXSDFiles(8)

            strFileXSDFiles(9) = "gc08_V08.xsd"
            strArrFileDestination(9) = folderSyonyuInfo & "XSD\" & strFileXSDFiles(9)

            strFileXSDFiles(10) = "hg08_V08.xsd"
            strArrFileDestination(10) = folderSyonyuInfo & "XSD\" & strFileXSDFiles(10)

            ' A missing source schema is logged and skipped, so the folder is still used without
            ' that file.
            For i = 0 To UBound(strFileXSDFiles)
                If Dir(drivepath & "drs\win3\" & strFileXSDFiles(i), FileAttribute.Normal) = "" Then
                    kenshin_PrintErrorRecord("特定健診の提出データ用スキーマファイル(" + strFileXSDFiles(i) + ")が drs\win3\ の下にありません。", "", "", "")
                Else
                    FileCopy(drivepath & "drs\win3\" & strFileXSDFiles(i), strArrFileDestination(i))
                End If
            Next
        End If

        ' The returned path ends with a backslash, which callers rely on when appending "DATA\"
        ' and "CLAIMS\".
        MakeKenshinFolders = folderSyonyuInfo
    End Function
    Public Function CreateXMLFiles(ByVal tablename As String, _
                                ByVal drivepath As String, ByVal teishutubi As String, _
                                ByVal sousinkaisuu As Integer, ByVal seikyumonth As String, ByVal kubun As Integer) As Integer
        allHokensha = New Collection
        createdFolders = New Collection
        hokenshaListSelectedItems = New Collection
        countHokenshagoto = New Collection
        ' The ini-derived arrays and flag are emptied for each run.
        ReDim TKSeikyusakiName(0)
        ReDim TKSeikyusakiVal(0)
        TKSokikae = False

        chuukanTableName = tablename
        '   color red 20150525　XML編集モジュールに値を渡す
        kenshin_util.InitPantbForKusuridbf()
        '   end 20150525

        Dim kazoe As Integer
        Dim strKanjaNamePath As String
        Dim strKanjaFull As String = drivepath & "drs\win3\recdn2kh.mdb"
        Dim strKanjaFullConnect As String = ""

        ' The loop relies on ImportFromDB.CutString shortening strKanjaFull on each call. It joins
        ' only the pieces that contain a backslash, and that result is the base for the template
        ' paths below.
        While strKanjaFull <> ""
            strKanjaNamePath = ImportFromDB.CutString(strKanjaFull, "\")

            If InStr(1, strKanjaNamePath, "\", vbTextCompare) Then
                strKanjaFullConnect = strKanjaFullConnect + strKanjaNamePath
            End If
        End While

        pathTemplate = strKanjaFullConnect & "drs_kenshin_kekka.xml"
        pathTemplateKessai = strKanjaFullConnect & "drs_kenshin_kessai.xml"
        pathTemplateKoukanyo = strKanjaFullConnect & "drs_kenshin_koukan.xml"
        pathTemplateShukei = strKanjaFullConnect & "drs_kenshin_shukei.xml"
        pathTemplateShidouJoho = strKanjaFullConnect & "drs_shidou_data.xml"
        pathTemplateShidouKessai = strKanjaFullConnect & "drs_shidou_kessai.xml"

        Dim strSelect As String = "SELECT KANJA, SIMONTH, SEMONTH, PAPERID, HOHDL, KO1HDL FROM " & _
                                    chuukanTableName & _
                                    " GROUP BY KANJA, SIMONTH, SEMONTH, PAPERID, HOHDL, KO1HDL ORDER BY KANJA"
        Using odrHdkDB As OleDbRecdn2kh = New OleDbRecdn2kh(RECDN2KH_PATH)
            Dim connection As OleDbConnection = odrHdkDB.GetConnection()
            Dim dtadrs As OleDbCommand = connection.CreateCommand()

            dtadrs.CommandText = strSelect

            ' Rows come from tyukanDataTable filtered to PAPERID = 134 + kubun (kubun 1 gives
            ' 135), sorted by KANJA and made distinct over the six listed columns.
            Dim reader As DataTableReader = New DataView(tyukanDataTable, "PAPERID = " & (134 + kubun), "KANJA", DataViewRowState.CurrentRows).ToTable(True, "KANJA", "SIMONTH", "SEMONTH", "PAPERID", "HOHDL", "KO1HDL").CreateDataReader()
            kazoe = 0
            While reader.Read()
                ' 指定した請求対象月のデータのみ処理を行う
                If (seikyumonth = "") Or (reader.Item("semonth") = seikyumonth) Then
                    Dim shuhoken As String = MakeRecordSet.GetShuhoken(reader.Item("hohdl"), reader.Item("ko1hdl"))
                    Dim ret As Integer = MakeRecordSet.SearchReceiptFromSeisan(reader.Item("kanja"), _
                        reader.Item("semonth"), reader.Item("paperid"), shuhoken, "", reader.Item("SIMONTH"), 0)
                    ' Only patients that SearchReceiptFromSeisan reports as found (non-zero) are
                    ' written and counted.
                    If ret Then
                        Dim tempResult As String = GetDataExceptKensaFromChuukanTable(reader.Item("kanja"), reader.Item("SIMONTH"), DAIKOUBAN)
                        ' An "ERROR" lookup aborts the whole run with -1; folders and files
                        ' written for earlier patients stay on disk and no summary or schema check
                        ' is done.
                        If tempResult = "ERROR" Then
                            kenshin_util.UninitPantbForKusuridbf()
                            Return -1
                        End If
                        ' kazoe is both the zero-based file sequence number, so the first file
                        ' ends in "_000000.xml", and the count of written patients.
                        ProcessPersonData(reader.Item("kanja"), reader.Item("SIMONTH"), drivepath, teishutubi, sousinkaisuu, kazoe, kubun)
                        kazoe = kazoe + 1
                    End If

                End If

            End While
            reader.Close()
            dtadrs.Dispose()
        End Using
        ' The summary files are written once, after all per-person files, so they can cover the
        ' whole run.
        CreateSoukatsuFiles(kubun)

        Dim folder As Object
        Dim strResult As Boolean = True

        ' The check log in the current directory is deleted first, so it is not carried over from
        ' an earlier run.
        If Dir("kenshin_XMLCheck.log", FileAttribute.Normal) <> "" Then
            Kill("kenshin_XMLCheck.log")
        End If
        ' Every folder made in this run is checked, and one failure is enough to show the warning.
        For Each folder In createdFolders
            If Not kenshin_xmlcheck.DoXmlCheck(folder, kubun) Then
                strResult = False
            End If
        Next


        ' With no patients the schema result is not reported; the user is only told to check the
        ' months.
        If kazoe = 0 Then
            MsgBox("指定された期間内に該当する患者が存在しませんでした。診療月と請求月を確認して出力しなおしてください")
        Else
            If strResult = False Then
                MsgBox("XMLファイルのスキーマチェックでエラーまたは警告が発生しました。サポートに連絡してください。")
            End If
        End If

        kenshin_util.UninitPantbForKusuridbf()
        ' Returns the number of patients written, 0 when none matched.
        Return kazoe
    End Function

End Module
