Imports System.IO.Compression
Imports System.Xml

''' <summary>
''' 特定健診・特定保健指導の XML 出力：メニューのコマンド32（KenshinFDOutMonths）とコマンド36（ShidouFDOutMonths）の
''' 「書き込み開始」を、テストが作った中間テーブル（kenshin*.dbf）、kenmas.dbf、kusuri.dbf、seisan.dbf の上で動かす。
''' 利用者の入力（ドライブ、送信回数、保険者の選択、確認）には画面の部品を操作して答える。ドライブ D は
''' drs\win3 に雛形を置いたフォルダ、ドライブ A は zip の出力先（どちらも /drs/win3 の下のフォルダ）。
''' </summary>
Public Class KenshinXmlTests
    Implements IDisposable

    Private Const Win3 As String = "/drs/win3"
    Private Const DriveD As String = Win3 & "/D:"
    Private Const DriveA As String = Win3 & "/A:"
    ''' <summary>
    ''' The institution number, written as record "8" of each patient and used as the first part of
    ''' every output folder and file name.
    ''' </summary>
    Private Const Kikan As String = "1312345678"
    Private ReadOnly oldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly win3Folder As New Win3Folder
    ''' <summary>
    ''' Source of the drs_*.xml templates, which the constructor copies into drive D's drs/win3.
    ''' </summary>
    Private ReadOnly shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "win3")
    ''' <summary>
    ''' Entries of /drs taken at construction; Dispose deletes only entries that are not in this
    ''' list.
    ''' </summary>
    Private ReadOnly before As New List(Of String)
    ''' <summary>
    ''' Taken once per test instance, and the expected folder and file names below are built with
    ''' this date.
    ''' </summary>
    Private ReadOnly today As String = Date.Today.ToString("yyyyMMdd")

    Public Sub New()
        ' the system folder (GetSystemDirectoryA) is /drs/win3, where the start command puts MSXML3.dll
        System.IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MSXML3.dll"), Path.Combine(Win3, "MSXML3.dll"))
        before.AddRange(Directory.GetFileSystemEntries("/drs"))
        Directory.CreateDirectory(DriveA)
        ' The input box for the drive that holds drs is answered "D", so the templates are laid
        ' out as drs/win3 inside that folder.
        Directory.CreateDirectory(DriveD & "/drs/win3")
        For Each template As String In Directory.GetFiles(shipped, "drs_*.xml")
            System.IO.File.Copy(template, DriveD & "/drs/win3/" & Path.GetFileName(template))
        Next
        MakeMasters()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        OleDbRecdn2kh.CloseDB()
        Directory.SetCurrentDirectory(oldDir)
        For Each entry As String In Directory.GetFileSystemEntries("/drs")
            ' Reparse points are skipped, so a link under /drs is neither removed nor followed by
            ' the recursive delete.
            If before.Contains(entry) OrElse (System.IO.File.GetAttributes(entry) And FileAttributes.ReparsePoint) <> 0 Then Continue For
            If Directory.Exists(entry) Then Directory.Delete(entry, True) Else System.IO.File.Delete(entry)
        Next
        ' The win3 folder is disposed last, after the forms and the database connection are
        ' closed.
        win3Folder.Dispose()
    End Sub

    ''' <summary>A .dbf made through the pantb table engine: field list "NAME T S,...", rows "NAME value,...".</summary>
    Private Shared Sub MakeTable(ByVal name As String, ByVal fields As String, ByVal rows As IEnumerable(Of String),
                                 Optional ByVal ndx As String = Nothing, Optional ByVal key As String = Nothing)
        Dim pantb As New PantbObject
        ' The table is created and then opened; each row is added, filled from its text and stored
        ' before the next one is added.
        pantb.CreateTable(Path.Combine(Win3, name), fields)
        pantb.OpenDB(Path.Combine(Win3, name), "")
        For Each row As String In rows
            pantb.Add()
            pantb.SetFields(row)
            pantb.StoreToDB(0)
        Next
        ' When an index is asked for, it is built only after all rows are stored.
        If ndx IsNot Nothing Then pantb.CreateIndex(ndx, key)
        pantb.CloseDB()
    End Sub

    ''' <summary>
    ''' kusuri.dbf (id3ncode → JLAC10 code of the items in recdn2kh.sql), kenmas.dbf (体重's reference range) and
    ''' an empty seisan.dbf.
    ''' </summary>
    Private Sub MakeMasters()
        ' Each key is two hex digits for KU_ID and four hex digits for KU_NCODE, and each JLAC10
        ' code is split after five characters. For "020003" this gives KU_ID 0x02, KU_NCODE 3,
        ' KU_KCODE "10320" and KU_KMAS "00012".
        Dim codes As New Dictionary(Of String, String) From {
            {"010001", "9N0010000000000"}, {"010002", "9N0060000000000"}, {"010003", "9N5110000000000"},
            {"010004", "9N5160000000000"}, {"020001", "1020000001"}, {"020002", "1032000011"}, {"020003", "1032000012"},
            {"020004", "1032000013"}, {"020005", "1032000014"}, {"020006", "1032000015"}, {"020007", "1042000081"},
            {"020008", "1042000082"}}
        MakeTable("kusuri.dbf", "KU_ID B 1,KU_NCODE I 2,KU_KCODE C 5,KU_KMAS C 10",
                  codes.Select(Function(c) String.Format("KU_ID 0x{0},KU_NCODE {1},KU_KCODE ""{2}"",KU_KMAS ""{3}""",
                      c.Key.Substring(0, 2), Convert.ToInt32(c.Key.Substring(2), 16), c.Value.Substring(0, 5), c.Value.Substring(5))),
                  "ku_idcod.ndx", "KU_ID KU_NCODE")
        ' A single range row with MK_ID 0x01 and MK_NCODE 2, the same id and number as the 体重 code
        ' 010002. The tests read back 80.0 as its high end and see -5 marked L.
        MakeTable("kenmas.dbf", "MK_ID B 1,MK_NCODE I 4,MK_SEX B 1,MK_START I 4,MK_LOW C 10,MK_HIGH C 10",
                  {"MK_ID 0x01,MK_NCODE 2,MK_SEX 0x00,MK_START 20000101,MK_LOW ""40.0"",MK_HIGH ""80.0"""})
        ' seisan collects the receipt rows that Patient builds and MakeIntermediate writes to
        ' seisan.dbf; clearing it here starts each test with none.
        seisan.Clear()
    End Sub

    ''' <summary>
    ''' VB runs field initializers before the constructor body, so this list already exists when the
    ''' constructor calls MakeMasters, although it is declared below it.
    ''' </summary>
    Private ReadOnly seisan As New List(Of String)

    ''' <summary>
    ''' One patient of the intermediate table: header records "0"-"30" (insurer, card, name, institution, amounts)
    ''' and one KK record per result (id3ncode, value); also the patient's receipt in seisan.dbf for claim month
    ''' 43205 (H32.5) and treatment month 43204.
    ''' </summary>
    Private Function Patient(ByVal kanja As Integer, ByVal paper As Integer, ByVal insurer As String, ByVal name As String,
                             ByVal extra As Dictionary(Of String, String), ByVal results As String(,),
                             Optional ByVal claimMonth As String = "43205") As IEnumerable(Of String)
        ' Header records "0" to "16" start with default values; extra entries such as "17" and
        ' "18" overwrite or add to them before any row is built.
        Dim records As New Dictionary(Of String, String) From {
            {"0", insurer}, {"1", "12"}, {"2", CStr(3400 + kanja)}, {"3", "東京都千代田区１－１"}, {"4", "100-0001"},
            {"5", name}, {"6", "2"}, {"7", "19600315"}, {"8", Kikan}, {"9", "ドレミ診療所"}, {"10", "03-1234-5678"},
            {"11", "東京都港区２－２"}, {"12", "105-0001"}, {"13", "20210331"}, {"14", "2000000" & kanja}, {"15", "20200410"},
            {"16", ""}}
        For Each e In extra
            records(e.Key) = e.Value
        Next
        Dim rows As New List(Of String)
        ' The placeholders are not in field order: {2} fills SEMONTH with the claim month and {1}
        ' fills PAPERID.
        Dim head As String = String.Format("KANJA {0},SIMONTH 43204,SEMONTH {2},PAPERID {1},HOHDL 1,KO1HDL 0,", kanja, paper, claimMonth)
        For Each r In records
            ' NUMBER is the row count so far, so header rows get 0, 1, 2 and so on, and KK rows
            ' continue after them. With extra "17" and "18" there are 19 header rows, and the
            ' first KK row is numbered 19.
            rows.Add(head & String.Format("RECORD ""{0}"",NUMBER {1},DATA0 ""{2}""", r.Key, rows.Count, r.Value))
        Next
        For i As Integer = 0 To results.GetLength(0) - 1
            ' Each KK row holds the result code, its value, and the third column, which is the
            ' item name and may carry an <L>…</L> prefix.
            rows.Add(head & String.Format("RECORD ""KK"",NUMBER {0},DATA0 ""{1}"",DATA1 ""{2}"",DATA2 ""2"",DATA3 ""20200401"",EXTRA ""{3}""",
                                         rows.Count, results(i, 0), results(i, 1), results(i, 2)))
        Next
        ' 108543 = ((2020 - 1985) * 12 + 4 - 1) * 256 + 248 + 7: the month code of 43204 (treatment) and of 43205 = 50205 (claim)
        seisan.Add(String.Format("SE_SEI9BI 108543,SE_PIDNUM {0},SE_ORGSEI9 1,SE_KIND 0x{1:X2},SE_HOSP ""1"",SE_TO 108543", kanja, paper))
        Return rows
    End Function

    Private Sub MakeIntermediate(ByVal name As String, ByVal rows As IEnumerable(Of String))
        MakeTable(name, "KANJA N 8,SIMONTH N 5,SEMONTH N 5,PAPERID N 3,HOHDL N 3,KO1HDL N 3,RECORD C 2,NUMBER N 5," &
                  "DATA0 C 60,DATA1 C 60,DATA2 C 20,DATA3 C 20,EXTRA C 40", rows)
        ' Each call also rewrites seisan.dbf from every receipt row collected so far, indexed on
        ' SE_SEI9BI and then SE_PIDNUM.
        MakeTable("seisan.dbf", "SE_SEI9BI I 4,SE_PIDNUM I 4,SE_ORGSEI9 I 4,SE_KIND B 1,SE_HOSP C 10,SE_TO I 4," &
                  "SE_DATA B 20,SE_DATA2 B 63", seisan, "SEI9BI.NDX", "SE_SEI9BI SE_PIDNUM")
    End Sub

    Private Shared Function Checkup(ByVal height As String, ByVal weight As String) As String(,)
        ' Four results whose codes each have a kusuri.dbf entry: 身長 and 体重 take the given values,
        ' and the doctor's diagnosis and name are fixed.
        Return {{"010001", height, "身長"}, {"010002", weight, "体重"}, {"010003", "異常なし", "医師の診断"},
                              {"010004", "鈴木一郎", "医師の氏名"}}
    End Function

    ''' <summary>
    ''' Answers the dialogs of a run as the user would, from a timer on the test thread (it ticks inside their modal
    ''' loops): an input box by its title, the insurer choice by selecting every insurer, a message box with Yes or OK
    ''' (its text is kept), the zip-failure notice with its button.
    ''' </summary>
    Private Class User
        Implements IDisposable
        ''' <summary>
        ''' Every 50 ms the timer looks for an open dialog; a tick that finds none does nothing.
        ''' </summary>
        Private ReadOnly timer As New Timer With {.Interval = 50}
        Private ReadOnly typed As Dictionary(Of String, String)
        Public ReadOnly Messages As New List(Of String)

        Public Sub New(ByVal typed As Dictionary(Of String, String))
            Me.typed = typed
            AddHandler timer.Tick, AddressOf Answer
            timer.Start()
        End Sub

        Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
            ' The last visible modal form in OpenForms is taken as the dialog on top.
            Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
            If dialog Is Nothing Then Exit Sub
            Dim buttons = dialog.Controls.OfType(Of Button)()
            ' A form type with a private instance field msgbox_text is treated as the program's
            ' message box: its text is recorded, and the first button of its private buttons array
            ' is pressed.
            Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(dialog)))
                CType(dialog.GetType().GetField("buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog), Button())(0).PerformClick()
            ElseIf typed.ContainsKey(dialog.Text) Then
                ' Input boxes are recognised by their title. Each must hold exactly one TextBox,
                ' which gets the answer kept for that title before OK is pressed.
                dialog.Controls.OfType(Of TextBox)().Single().Text = typed(dialog.Text)
                buttons.First(Function(b) b.DialogResult = DialogResult.OK).PerformClick()
            ElseIf dialog.Name = "KenshinSelectZip" Then
                Dim list = CType(dialog.Controls.Find("HokenshaList", True)(0), ListBox)
                ' Every insurer is selected, so each insurer gets its own output and zip, as the
                ' first test checks with two insurers.
                For i As Integer = 0 To list.Items.Count - 1
                    list.SetSelected(i, True)
                Next
                CType(dialog.Controls.Find("Out", True)(0), Button).PerformClick()
            Else
                ' Any other modal dialog is answered as the zip-failure notice: its label text is
                ' recorded and its button is pressed.
                Messages.Add(dialog.Controls.Find("ラベル63", True)(0).Text)
                CType(dialog.Controls.Find("コマンド62", True)(0), Button).PerformClick()
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposing the timer stops the answers; a dialog still open afterwards is left for
            ' the test's Dispose to close.
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>Registers calculation month 2020/04 with claim month 2020/05 and presses 書き込み開始.</summary>
    Private Shared Sub Run(ByVal screen As Form)
        ' The screen is shown first, so its buttons are visible when PerformClick is called.
        screen.Show()
        screen.Controls.Find("Kyear", True)(0).Text = "2020"
        screen.Controls.Find("Kmonth", True)(0).Text = "4"
        screen.Controls.Find("Syear", True)(0).Text = "2020"
        screen.Controls.Find("Smonth", True)(0).Text = "5"
        CType(screen.Controls.Find("btnAddMonth", True)(0), Button).PerformClick()
        ' FDout runs to the end inside this call, and the dialogs it opens on the way are answered
        ' by the User timer.
        CType(screen.Controls.Find("FDout", True)(0), Button).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Typed() As Dictionary(Of String, String)
        ' Answers keyed by dialog title. The drs drive is D and the output drive is A, which puts
        ' the output folders under DriveD and the zips under DriveA.
        Return New Dictionary(Of String, String) From {
            {"drsフォルダのあるドライブの指定", "D"}, {"送信回数の指定", "1"}, {"ドライブの指定", "A"}}
    End Function

    Private Shared Function Load(ByVal file As String) As XmlDocument
        Dim doc As New XmlDocument
        doc.Load(file)
        Return doc
    End Function

    Private Shared Function Value(ByVal doc As XmlDocument, ByVal path As String) As String
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("h", "urn:hl7-org:v3")
        ns.AddNamespace("t", "http://tokuteikenshin.jp/checkup/2007")
        ' The null-conditional returns Nothing when no node matches, so a failed lookup shows up
        ' as an assertion mismatch instead of an exception.
        Return doc.SelectSingleNode(path, ns)?.Value
    End Function

    Private Function Folder(ByVal insurer As String, ByVal kubun As Integer) As String
        ' The insurer is expected zero-padded to eight digits ("6132013" in the tables gives
        ' "06132013"), kubun is 1 for checkup and 2 for guidance output, and the date is followed
        ' by a 0.
        Return DriveD & "/drs/" & Kikan & "_" & insurer & "_" & today & "0_" & kubun & "/"
    End Function

    Private Function Entries(ByVal zip As String) As List(Of String)
        Using archive As ZipArchive = ZipFile.OpenRead(zip)
            ' ToList copies the names before End Using closes the archive.
            Return archive.Entries.Select(Function(e) e.FullName).ToList()
        End Using
    End Function

    <Fact>
    Public Sub CheckupScreenWritesEachInsurersFolderIndexSummaryAndZip()
        Dim rows As New List(Of String)
        rows.AddRange(Patient(1001, 135, "6132013", "山田　花子", New Dictionary(Of String, String) From {{"17", "7000"}, {"18", "1000"}}, Checkup("158.5", "52.0")))
        rows.AddRange(Patient(1003, 135, "6132013", "佐藤　一", New Dictionary(Of String, String) From {{"17", "8000"}, {"18", "500"}}, Checkup("170.0", "95.5")))
        ' Two patients share insurer 6132013 and one has 39131015. Record "17" is each patient's
        ' cost and "18" the amount paid, which are the figures the claim and summary amounts below
        ' are built from.
        rows.AddRange(Patient(1004, 135, "39131015", "田中　三郎", New Dictionary(Of String, String) From {{"17", "7000"}, {"18", "0"}}, Checkup("165.0", "60.0")))
        MakeIntermediate("kenshin.dbf", rows)

        Using user As New User(Typed()), screen As New KenshinFDOutMonths
            Run(screen)
            Assert.Contains("書き込みが無事終了しました。", user.Messages)
        End Using

        Dim a As String = Folder("06132013", 1)
        ' File numbers start at 000000 in each insurer folder: the DATA file below ends in 0 (山田)
        ' and the CLAIMS file ends in 1 (佐藤).
        Dim name As String = Kikan & "_" & today & "_0_1_00000"
        Dim data As XmlDocument = Load(a & "DATA/h" & name & "0.xml")
        Assert.Equal("06132013", Value(data, "/h:ClinicalDocument/h:recordTarget/h:patientRole/h:id[1]/@extension"))
        ' The full-width space between family name and given name is dropped in the XML.
        Assert.Equal("山田花子", data.SelectSingleNode("//*[local-name()='patient']/*[local-name()='name']").InnerText)
        Assert.Equal("158.5", Value(data, "//h:observation[h:code/@code='9N001000000000001']/h:value/@value"))
        Assert.Equal("cm", Value(data, "//h:observation[h:code/@code='9N001000000000001']/h:value/@unit"))
        Assert.Equal("80.0", Value(data, "//h:observation[h:code/@code='9N006000000000001']/h:referenceRange//h:high/@value"))
        Assert.Equal("鈴木一郎", data.SelectSingleNode("//*[local-name()='assignedPerson']/*[local-name()='name']").InnerText)
        Dim claim As XmlDocument = Load(a & "CLAIMS/c" & name & "1.xml")
        Assert.Equal("8000", Value(claim, "/t:checkupClaim/t:settlement/t:unitAmount/@value"))
        ' 7500 is 佐藤's 8000 minus his 500.
        Assert.Equal("7500", Value(claim, "/t:checkupClaim/t:settlement/t:claimAmount/@value"))

        Dim index As XmlDocument = Load(a & "ix08_V08.xml")
        ' Four records for two patients here, and two for the one patient of the guidance test:
        ' one DATA file and one CLAIMS file for each patient.
        Assert.Equal("4", Value(index, "/t:index/t:totalRecordCount/@value"))
        Assert.Equal("06132013", Value(index, "/t:index/t:receiver/t:id/@extension"))
        Dim summary As XmlDocument = Load(a & "su08_V08.xml")
        Assert.Equal("2", Value(summary, "/t:summary/t:totalSubjectCount/@value"))
        ' Over this insurer's two patients only (田中 belongs to the other folder): 15000 = 7000 +
        ' 8000, 1500 = 1000 + 500, and 13500 = 15000 − 1500.
        Assert.Equal("15000", Value(summary, "/t:summary/t:totalCostAmount/@value"))
        Assert.Equal("1500", Value(summary, "/t:summary/t:totalPaymentAmount/@value"))
        Assert.Equal("13500", Value(summary, "/t:summary/t:totalClaimAmount/@value"))

        Dim b As String = Folder("39131015", 1)
        Assert.Equal(1, Directory.GetFiles(b & "DATA").Length)
        ' There is one zip per insurer, and the second "_" field of each zip name is the insurer
        ' number.
        Assert.Equal({"06132013", "39131015"}, Directory.GetFiles(DriveA, "*.zip").Select(Function(z) Path.GetFileName(z).Split("_"c)(1)).OrderBy(Function(s) s))
        ' Entries inside the zip are prefixed with the folder name.
        Assert.Contains(Path.GetFileName(a.TrimEnd("/"c)) & "/su08_V08.xml", Entries(DriveA & "/" & Path.GetFileName(a.TrimEnd("/"c)) & ".zip"))
    End Sub

    <Fact>
    Public Sub GuidanceScreenWritesTheMidtermEvaluationAndTheGuidanceClaim()
        Dim extra As New Dictionary(Of String, String) From {
            {"19", "20000"}, {"20", "0"}, {"21", "40"}, {"22", "18000"}, {"23", "60"}, {"24", "180"}, {"25", "200"},
            {"26", "30000000001"}, {"27", "20210331"}, {"28", "1"}, {"30", "1"}}
        Dim results As String(,) = {{"020001", "1", "保健指導レベル"}, {"020002", "20201015", "中間評価日"}, {"020003", "1", "支援形態"},
            {"020004", "85.0", "腹囲"}, {"020005", "60.5", "体重"}, {"020006", "1", "実施者"}, {"020007", Kikan, "機関番号"},
            {"020008", "ドレミ診療所", "機関名"}}
        ' Paper id 136 goes into this patient's seisan row; the guidance screen reads
        ' kenshin2004.dbf, where the checkup tests use kenshin.dbf.
        MakeIntermediate("kenshin2004.dbf", Patient(1002, 136, "6132013", "山田　花子", extra, results))

        Using user As New User(Typed()), screen As New ShidouFDOutMonths
            Run(screen)
            Assert.Contains("書き込みが無事終了しました。", user.Messages)
        End Using

        Dim a As String = Folder("06132013", 2)
        ' Unlike the checkup test, name here already ends in 000000.xml and is used for both the
        ' DATA file and the CLAIMS file.
        Dim name As String = Kikan & "_" & today & "_0_2_000000.xml"
        Dim data As XmlDocument = Load(a & "DATA/h" & name)
        Assert.Equal("24", Value(data, "/h:ClinicalDocument/h:code/@code"))
        Dim midterm As String = "//h:section[h:code/@code='90050']/h:entry/h:act"
        Assert.Equal("20201015", Value(data, midterm & "/h:effectiveTime/@value"))
        Assert.Equal(Kikan, Value(data, midterm & "/h:performer/h:assignedEntity/h:representedOrganization/h:id/@extension"))
        ' 1032000013 is what kusuri.dbf gives for 020004, split as 10320 and 00013, so the 腹囲
        ' result is filed under that code.
        Assert.Equal("85.0", Value(data, midterm & "/h:entryRelationship/h:observation[h:code/@code='1032000013']/h:value/@value"))
        Assert.Equal("cm", Value(data, midterm & "/h:entryRelationship/h:observation[h:code/@code='1032000013']/h:value/@unit"))
        Dim claim As XmlDocument = Load(a & "CLAIMS/c" & name)
        Assert.Equal("3", Value(claim, "/t:healthGuidanceClaim/t:encounter/t:guidanceTiming/@code"))
        ' The values 60, 200 and 18000 are records "23", "25" and "22" of the patient.
        Assert.Equal("60", Value(claim, "/t:healthGuidanceClaim/t:settlement/t:paymentRate/@value"))
        Assert.Equal("200", Value(claim, "/t:healthGuidanceClaim/t:settlement/t:pointCountIntended/@value"))
        Assert.Equal("18000", Value(claim, "/t:healthGuidanceClaim/t:settlement/t:claimAmount/@value"))

        Assert.Equal("2", Value(Load(a & "ix08_V08.xml"), "/t:index/t:totalRecordCount/@value"))
        Assert.Equal("18000", Value(Load(a & "su08_V08.xml"), "/t:summary/t:totalCostAmount/@value"))
        Assert.Contains(Path.GetFileName(a.TrimEnd("/"c)) & "/DATA/h" & name, Entries(DriveA & "/" & Path.GetFileName(a.TrimEnd("/"c)) & ".zip"))
    End Sub

    <Fact>
    Public Sub CheckupScreenListsAResultOutOfItsRangeInTheErrorReport()
        ' The weight -5 lies below kenmas.dbf's range of 40.0 to 80.0.
        MakeIntermediate("kenshin.dbf", Patient(1001, 135, "6132013", "山田　花子", New Dictionary(Of String, String) From {{"17", "7000"}, {"18", "1000"}}, Checkup("158.5", "-5")))

        Using user As New User(Typed()), screen As New KenshinFDOutMonths
            Run(screen)
            Assert.Contains(user.Messages, Function(m) m.Contains("エラーが検出されました"))
        End Using

        Dim data As XmlDocument = Load(Folder("06132013", 1) & "DATA/h" & Kikan & "_" & today & "_0_1_000000.xml")
        ' The out-of-range value is marked with code L on the 体重 observation.
        Assert.Equal("L", Value(data, "//h:observation[h:code/@code='9N006000000000001']/h:value/@code"))
        Dim report As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) TypeOf f Is KenshinReportView)
        Dim grid = CType(report.Controls.Find("DataGridView1", True)(0), DataGridView)
        ' The report row is found by patient number, and its cells are read by the grid's column
        ' names.
        Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) "1001".Equals(r.Cells("患者番号DataGridViewTextBoxColumn").Value))
        Assert.Equal("検査「体重」の結果入力方法が正しくありません。", row.Cells("エラー内容DataGridViewTextBoxColumn").Value)
        Assert.Equal("06132013", row.Cells("保険者番号DataGridViewTextBoxColumn").Value)
    End Sub

    <Fact>
    Public Sub CheckupScreenWritesAdditionalItemsWhateverTheOrderOfTheResults()
        ' 体重 before 身長, both entered as additional items (<L>19089</L>); XMLhc08tab lists 身長 first
        Dim results As String(,) = {{"010002", "52.0", "<L>19089</L>体重"}, {"010001", "158.5", "<L>19089</L>身長"},
                                    {"010003", "異常なし", "医師の診断"}, {"010004", "鈴木一郎", "医師の氏名"}}
        MakeIntermediate("kenshin.dbf", Patient(1001, 135, "6132013", "山田　花子", New Dictionary(Of String, String) From {{"17", "7000"}, {"18", "1000"}}, results))

        Using user As New User(Typed()), screen As New KenshinFDOutMonths
            Run(screen)
            Assert.Contains("書き込みが無事終了しました。", user.Messages)
        End Using

        Dim data As XmlDocument = Load(Folder("06132013", 1) & "DATA/h" & Kikan & "_" & today & "_0_1_000000.xml")
        ' Each value is filed under its own code even though the results came in the other order.
        Assert.Equal("52.0", Value(data, "//h:observation[h:code/@code='9N006000000000001']/h:value/@value"))
        Assert.Equal("158.5", Value(data, "//h:observation[h:code/@code='9N001000000000001']/h:value/@value"))
    End Sub

    <Fact>
    Public Sub MonthScreensAnswerAnEmptyMonthWithTheRangeMessage()
        For Each screen As Form In New Form() {New KenshinFDOutMonths, New ShidouFDOutMonths, New FDoutMonths}
            Using user As New User(Typed())
                screen.Show()
                screen.Controls.Find("Kmonth", True)(0).Text = ""
                CType(screen.Controls.Find("btnAddMonth", True)(0), Button).PerformClick()
                Application.DoEvents()
                ' All three screens give the same message for an empty month.
                Assert.Equal({"計算月がになっています。" & vbCr & "計算月には、1～12のいずれかを入力してください。"}, user.Messages)
            End Using
            ' Each screen is disposed after its User, before the next screen is shown.
            screen.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub MonthScreensListAMonthTypedWithALeadingZeroAndDropADeletedOne()
        For Each screen As Form In New Form() {New KenshinFDOutMonths, New ShidouFDOutMonths, New FDoutMonths}
            Using user As New User(Typed())
                screen.Show()
                Dim list As ListBox = CType(screen.Controls.Find("lstMonths", True)(0), ListBox)
                screen.Controls.Find("Syear", True)(0).Text = "2020"
                screen.Controls.Find("Smonth", True)(0).Text = "06"
                For Each month As String In {"04", "05"}
                    screen.Controls.Find("Kyear", True)(0).Text = "2020"
                    screen.Controls.Find("Kmonth", True)(0).Text = month
                    CType(screen.Controls.Find("btnAddMonth", True)(0), Button).PerformClick()
                Next
                Assert.Equal({"2020年04月", "2020年05月"}, list.Items.Cast(Of ItemListData).Select(Function(i) CStr(i.ListData1)))
                ' ListData2 keeps the claim month, with the leading zero shown as well.
                Assert.Equal("2020年06月", CStr(list.Items.Cast(Of ItemListData).First().ListData2))
                list.SelectedIndex = 0
                CType(screen.Controls.Find("btnDeleteMonth", True)(0), Button).PerformClick()
                Assert.Equal({"2020年05月"}, list.Items.Cast(Of ItemListData).Select(Function(i) CStr(i.ListData1)))
                ' No message is raised: leading zeros are accepted without any prompt.
                Assert.Empty(user.Messages)
            End Using
            screen.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub ClaimProgramsCheckupOutputWritesTheClaimMonthsFolderAndZipAndShowsTheReport()
        ' 002 (GetuGamen) calls Recdn.OutputKenshin with the claim month (R2.5, in the table as 50205) and its output folder
        MakeIntermediate("kenshin.dbf", Patient(1001, 135, "6132013", "山田　花子", New Dictionary(Of String, String) From {{"17", "7000"}, {"18", "1000"}}, Checkup("158.5", "52.0"), "50205"))

        Using user As New User(Typed()), recdn As New Recdn
            recdn.OutputKenshin(2020, 5, True, False, "D:\")
            Assert.Equal(1, recdn.Kensuu)
        End Using

        Dim a As String = Folder("06132013", 1)
        ' The only patient's claim is file 000000, carrying the 7000 of record "17".
        Assert.Equal("7000", Value(Load(a & "CLAIMS/c" & Kikan & "_" & today & "_0_1_000000.xml"), "/t:checkupClaim/t:settlement/t:unitAmount/@value"))
        Assert.Equal("2", Value(Load(a & "ix08_V08.xml"), "/t:index/t:totalRecordCount/@value"))
        Assert.True(System.IO.File.Exists(DriveA & "/" & Path.GetFileName(a.TrimEnd("/"c)) & ".zip"))
        ' ReportForms is read through the class, and its first form is the checkup error report.
        Assert.IsType(Of KenshinReportView)(Recdn.ReportForms(0))
    End Sub
End Class
