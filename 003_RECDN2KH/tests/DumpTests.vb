Imports System.Reflection

''' <summary>
''' The jobs that read a claim file back: マルチボリューム化 (FDConvMV), レセプト内容表示 (FDdump, its 国保 and
''' 社保 condition screens and the detail report) and 未入力箇所表示 (ReseShosaiOut), on claim files, masters and a
''' database that the tests make in /drs/win3. Drive A is the folder /drs/win3/A:.
''' The program's message boxes are answered as a user would.
''' </summary>
Public Class DumpTests
    Implements IDisposable

    Private Const Win3 As String = "/drs/win3"
    ''' <summary>
    ''' The claim files are written to this folder, and the screens are given drive letter A to read
    ''' them back.
    ''' </summary>
    Private ReadOnly driveA As String = Path.Combine(Win3, "A:")
    ''' <summary>
    ''' Captured when the test class is constructed, before the constructor changes directory, so
    ''' that Dispose can restore it.
    ''' </summary>
    Private ReadOnly oldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly folder As New Win3Folder
    ''' <summary>
    ''' Used for both writing and reading claim files, so Japanese names round-trip unchanged
    ''' between WriteUke and ReadUke.
    ''' </summary>
    Private ReadOnly sjis As Encoding = Encoding.GetEncoding(932)

    Public Sub New()
        Directory.CreateDirectory(driveA)
        ' Relative table names, such as those passed to MakeTable, now resolve inside /drs/win3.
        Directory.SetCurrentDirectory(Win3)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The open forms are copied to a list first, because closing a form removes it from
        ' Application.OpenForms while it is being enumerated.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Close()
            f.Dispose()
        Next
        OleDbRecdn2kh.CloseDB()
        Directory.SetCurrentDirectory(oldDir)
        folder.Dispose()
    End Sub

    ''' <summary>
    ''' Answers the program's message boxes while it runs: each text is kept, then a rule gives the button (the
    ''' default: はい where the box asks よろしいですか, キャンセル where it asks for another disk, else OK).
    ''' </summary>
    Private Class Answers
        Implements IDisposable

        Public ReadOnly Texts As New List(Of String)
        ''' <summary>
        ''' May be Nothing; a rule that returns DialogResult.None also falls back to the default
        ''' choice in Answer.
        ''' </summary>
        Private ReadOnly rule As Func(Of String, DialogResult)
        ''' <summary>
        ''' The Tick handler has the WinForms signature, so it runs only while a message loop is
        ''' pumping: inside a modal box's own loop or during Application.DoEvents.
        ''' </summary>
        Private ReadOnly timer As New Timer With {.Interval = 50}

        Public Sub New(Optional ByVal rule As Func(Of String, DialogResult) = Nothing)
            Me.rule = rule
            AddHandler timer.Tick, AddressOf Answer
            timer.Start()
        End Sub

        ''' <summary>
        ''' Handles at most one box per tick (Exit For), which also avoids enumerating OpenForms
        ''' while a box that was just answered closes.
        ''' </summary>
        Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
            For Each box As Form In Application.OpenForms
                ' A box whose DialogResult is already set was answered on an earlier tick but has
                ' not closed yet; skipping it keeps its text from being recorded twice.
                If box.GetType().Name <> "MessageBoxForm" OrElse box.DialogResult <> DialogResult.None Then Continue For
                ' The text is read from the non-public field msgbox_text, and the form is
                ' recognised only by its type name.
                Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                Texts.Add(text)
                Dim result As DialogResult = If(rule Is Nothing, DialogResult.None, rule(text))
                If result = DialogResult.None Then
                    ' The よろしいですか check comes first, so a text that contains both phrases is
                    ' answered Yes; otherwise, for example, 2枚目のディスクを挿入 gets Cancel.
                    result = If(text.Contains("よろしいですか"), DialogResult.Yes, If(text.Contains("挿入"), DialogResult.Cancel, DialogResult.OK))
                End If
                ' Setting DialogResult on a modal form ends its ShowDialog with that result.
                box.DialogResult = result
                Exit For
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    Private Sub WriteUke(ByVal file As String, ByVal ParamArray lines() As String)
        ' Lines are joined with CRLF and the last line also gets a CRLF, so the file ends with a
        ' line break.
        System.IO.File.WriteAllText(file, String.Join(vbCrLf, lines) & vbCrLf, sjis)
    End Sub

    Private Function ReadUke(ByVal file As String) As String()
        ' ReadAllLines drops the CRLFs, so reading back a file made by WriteUke gives the same
        ' lines.
        Return System.IO.File.ReadAllLines(file, sjis)
    End Function

    ''' <summary>An RE line of 38 fields: number, kind, treatment month, name, sex, birth date and chart number.</summary>
    Private Shared Function RE(ByVal no As Integer, ByVal kind As String, ByVal name As String, ByVal chart As String) As String
        ' Indexes 0 to 37 give 38 fields; slots that are never set are Nothing, which String.Join
        ' writes as empty.
        Dim f(37) As String
        f(0) = "RE" : f(1) = CStr(no) : f(2) = kind : f(3) = "50605" : f(4) = name : f(5) = "1" : f(6) = "3500101" : f(13) = chart
        Return String.Join(",", f)
    End Function

    ''' <summary>An HO line of 15 fields: insurer, symbol, number, days, points and the patient's share.</summary>
    Private Shared Function HO(ByVal insurer As String, ByVal days As Integer, ByVal points As Integer, ByVal share As Integer) As String
        ' Example: HO("01130012", 1, 850, 2550) gives "HO,01130012,記号,12,1,850,,,,,,2550,,,", with
        ' the share in field 11 and 15 fields in all.
        Return "HO," & insurer & ",記号,12," & days & "," & points & ",,,,,," & share & ",,,"
    End Function

    Private Shared Function IR(ByVal kikan As String) As String
        ' The submission destination is field 1. Field 8 is "00" here, while the second disk of
        ' the multi-volume test expects "01" in that place.
        Return "IR," & kikan & ",13,1,1312345,,テスト医院,202406,00,03-1234-5678"
    End Function

    Private Function Open(Of T As Form)() As T
        ' Pumps messages first so that forms shown by the last click are open. Single fails the
        ' test if the screen is missing or open twice.
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    Private Shared Sub Click(ByVal form As Form, ByVal button As String)
        ' Find searches nested controls; indexing (0) throws when no control has that name.
        CType(form.Controls.Find(button, True)(0), Button).PerformClick()
        Application.DoEvents()
    End Sub

    Private Function DumpRows() As List(Of String)
        Dim names As New List(Of String)
        Using db As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            For Each row As DataRow In db.OpenDataTable("SELECT * FROM FDContents ORDER BY レセプト通し番号", "FDContents").Rows
                names.Add(row("患者番号") & " " & row("患者氏名") & " " & row("提出先") & " " & row("総請求点"))
            Next
        End Using
        Return names
    End Function

    ''' <summary>Reads the file on drive A with the dump screen and opens the detail report from the condition screen.</summary>
    Private Function DumpAndShowReport(Of TConditions As Form)() As DataGridView
        ' The Using block disposes the dump screen before the answerer. The condition screen is
        ' looked up afterwards, so it must be a separate form that is still open.
        Using answers As New Answers, dump As New FDdump
            dump.Show()
            dump.Controls.Find("TxtBoxDrive", True)(0).Text = "A"
            Click(dump, "FDprev")
        End Using
        ' TConditions picks which condition screen the file is expected to lead to; Open fails if
        ' the other screen opened instead.
        Dim conditions As TConditions = Open(Of TConditions)()
        Click(conditions, "btnMeisai")
        Return Open(Of DumpRptView)().Controls.Find("DataGridView1", True).OfType(Of DataGridView)().Single()
    End Function

    Private Shared Function Column(ByVal grid As DataGridView, ByVal header As String) As List(Of String)
        ' Single throws if no column, or more than one column, has this header text.
        Dim index As Integer = grid.Columns.Cast(Of DataGridViewColumn)().Single(Function(c) c.HeaderText = header).Index
        ' DBNull cells become "", so a claim without a value compares as an empty string.
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) If(IsDBNull(r.Cells(index).Value), "", CStr(r.Cells(index).Value))).ToList()
    End Function

    <Fact>
    Public Sub MultiVolumeNumbersTheDisksAndTheClaimsAcrossThemAndTotalsOnTheLastDisk()
        ' Both disks use the same file name: the rule saves disk 1 and writes disk 2's contents
        ' when the program asks for the second disk.
        Dim uke As String = Path.Combine(driveA, "RECEIPTC.UKE")
        Dim disk1() As String = Nothing
        WriteUke(uke, IR("1"), RE(1, "1112", "ヤマダ　タロウ", "1001"), HO("01130012", 1, 850, 2550), "SI,11,1,111000110,,288,1",
                 RE(2, "1116", "ヤマダ　ハナコ", "1002"), HO("06139998", 2, 500, 1500), "GO,2,1350,99")
        Using answers As New Answers(Function(text)
                                       If text.Contains("2枚目のディスクを挿入") Then
                                           disk1 = ReadUke(uke)
                                           WriteUke(uke, IR("1"), RE(1, "1122", "スズキ　ジロウ", "1003"), HO("01130012", 1, 300, 900),
                                                    "KO,51136018,1234567,,1,300,0,,,,,", "GO,1,300,99")
                                           ' Returning OK after the swap lets the program read
                                           ' disk 2. Every other box returns None and gets the
                                           ' default answer.
                                           Return DialogResult.OK
                                       End If
                                       Return DialogResult.None
                                   End Function)
            Using form As New FDConvMV
                form.Show()
                form.Controls.Find("TxtBoxDrive", True)(0).Text = "A"
                ' The number of disks the run spans.
                form.Controls.Find("TxtBoxMaisu", True)(0).Text = "2"
                Click(form, "Multi_Submit")
                Assert.Equal("マルチボリューム処理が終了しました。", form.Controls.Find("label_statusConvMV", True)(0).Text)
            End Using
        End Using
        Dim disk2() As String = ReadUke(uke)

        ' disk1 holds IR, RE 1, HO, SI and then RE 2, so the second claim's RE is at index 4.
        Assert.Equal(IR("1"), disk1(0))
        Assert.StartsWith("RE,1,1112,", disk1(1))
        Assert.StartsWith("RE,2,1116,", disk1(4))
        Assert.Equal("GO,,,01", disk1.Last())
        ' Disk 2's RE continues the claim numbering at 3, after the two claims on disk 1.
        Assert.Equal("IR,1,13,1,1312345,,テスト医院,202406,01,03-1234-5678", disk2(0))
        Assert.StartsWith("RE,3,1122,50605,スズキ　ジロウ,", disk2(1))
        ' 総件数 counts the HO/RO/KO lines of both disks, 総合計点数 the claims' points
        Assert.Equal("GO,4,1650,99", disk2.Last())
    End Sub

    <Fact>
    Public Sub DumpOfAShahoFileFillsFDContentsAndTheShahoReportShowsEachPatient()
        WriteUke(Path.Combine(driveA, "RECEIPTC.UKE"), IR("1"),
                 RE(1, "1112", "ヤマダ　タロウ", "1001"), HO("01130012", 1, 850, 2550), "SI,11,1,111000110,,288,1",
                 RE(2, "1116", "ヤマダ　ハナコ", "1002"), HO("06139998", 2, 500, 1500),
                 RE(3, "1122", "スズキ　ジロウ", "1003"), HO("01130012", 1, 300, 900), "KO,51136018,1234567,,1,300,0,,,,,",
                 "GO,4,1650,99")

        Dim grid As DataGridView = DumpAndShowReport(Of FDdump_Exp_Shaho)()

        ' 提出先 is 1, taken from IR("1"); 総請求点 is the points field of each HO line.
        Assert.Equal({"1001 ヤマダ　タロウ 1 850", "1002 ヤマダ　ハナコ 1 500", "1003 スズキ　ジロウ 1 300"}, DumpRows())
        Assert.Equal({"ヤマダ　タロウ", "ヤマダ　ハナコ", "スズキ　ジロウ"}, Column(grid, "患者氏名"))
        ' a claim with 公費 makes it the report with the 公費 columns
        Assert.Equal({"", "", "51136018"}, Column(grid, "公費1負担者番号"))
        ' The column is looked up by its name here, while Column looks it up by header text.
        Assert.True(grid.Columns("col公費1負担者番号").Visible)
        Assert.Equal("レセプト内容表示 明細(社保･外来)", Open(Of DumpRptView)().Controls.Find("labelTitle", True)(0).Text)
    End Sub

    <Fact>
    Public Sub DumpOfAKokuhoFileShowsEachPatientOfTheHospitalsPrefectureInTheKokuhoReport()
        ' 138016: a 国保 number of prefecture 13 (home.dat home_str9), which SM_GetMatomeNo places in the prefecture;
        ' 39136012: 後期高齢者 with the prefecture in digits 3-4
        WriteUke(Path.Combine(driveA, "RECEIPTC.UKE"), IR("2"),
                 RE(1, "1112", "コクホ　イチロウ", "2001"), HO("138016", 1, 700, 2100),
                 RE(2, "1316", "コウキ　ウメ", "2002"), HO("39136012", 3, 400, 400),
                 "GO,2,1100,99")

        Dim grid As DataGridView = DumpAndShowReport(Of FDdump_Exp_Kokuho)()

        ' 提出先 follows IR("2") for both claims.
        Assert.Equal({"2001 コクホ　イチロウ 2 700", "2002 コウキ　ウメ 2 400"}, DumpRows())
        Assert.Equal({"コクホ　イチロウ", "コウキ　ウメ"}, Column(grid, "患者氏名"))
        ' With no KO line in this file, the 公費 column stays hidden.
        Assert.False(grid.Columns("col公費1負担者番号").Visible)
    End Sub

    <Fact>
    Public Sub KokuhoReportOfInsurersOutsideThePrefectureLeavesOutThoseOfThePrefecture()
        WriteUke(Path.Combine(driveA, "RECEIPTC.UKE"), IR("2"),
                 RE(1, "1112", "コクホ　イチロウ", "2001"), HO("138016", 1, 700, 2100),
                 RE(2, "1112", "オオサカ　サブロウ", "2003"), HO("273011", 1, 600, 1800),
                 "GO,2,1300,99")
        Using answers As New Answers, dump As New FDdump
            dump.Show()
            dump.Controls.Find("TxtBoxDrive", True)(0).Text = "A"
            Click(dump, "FDprev")
        End Using
        Dim conditions As FDdump_Exp_Kokuho = Open(Of FDdump_Exp_Kokuho)()
        ' Chooses the outside-prefecture report; the expected result keeps only the second
        ' patient's claim.
        CType(conditions.Controls.Find("rb_kengai", True)(0), RadioButton).Checked = True

        Click(conditions, "btnMeisai")

        Dim grid As DataGridView = Open(Of DumpRptView)().Controls.Find("DataGridView1", True).OfType(Of DataGridView)().Single()
        Assert.Equal({"オオサカ　サブロウ"}, Column(grid, "患者氏名"))
        Assert.Equal("レセプト内容表示 明細(国保･都道府県外)", Open(Of DumpRptView)().Controls.Find("labelTitle", True)(0).Text)
    End Sub

    <Fact>
    Public Sub ASecondImportReplacesTheFirstAndReshowingOpensItsConditionsAgain()
        WriteUke(Path.Combine(driveA, "RECEIPTC.UKE"), IR("1"), RE(1, "1112", "ヤマダ　タロウ", "1001"), HO("01130012", 1, 850, 2550), "GO,1,850,99")
        DumpAndShowReport(Of FDdump_Exp_Shaho)()
        ' All forms are closed between imports, so the next Open(Of ...) finds exactly one
        ' condition screen.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Close()
        Next
        WriteUke(Path.Combine(driveA, "RECEIPTC.UKE"), IR("2"), RE(1, "1112", "コクホ　イチロウ", "2001"), HO("138016", 1, 700, 2100), "GO,1,700,99")

        DumpAndShowReport(Of FDdump_Exp_Kokuho)()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Close()
        Next
        Using answers As New Answers, dump As New FDdump
            dump.Show()
            ' No drive is entered here: re-showing works from the data of the last import.
            Click(dump, "FD_re_prev")
            Assert.Equal({"明細出力画面に移ります。条件を指定してレポート出力が出来ます。"}, answers.Texts)
        End Using

        ' FDContents holds only the second file's claim, not the first one's.
        Assert.Equal({"2001 コクホ　イチロウ 2 700"}, DumpRows())
        ' The second import was a 国保 file, so re-showing brings back the 国保 condition screen.
        Open(Of FDdump_Exp_Kokuho)()
    End Sub

    ''' <summary>A dBASE table made through the pantb stand-in, with one record per line of "NAME value,...".</summary>
    Private Shared Sub MakeTable(ByVal dbf As String, ByVal fields As String, ByVal ParamArray records() As String)
        Dim table As New PantbObject
        ' A relative dbf name lands in /drs/win3 because the constructor changed the current
        ' directory there.
        table.CreateTable(dbf, fields)
        table.OpenDB(dbf, "")
        For Each record As String In records
            ' Each record goes through the same Add, SetFields, StoreToDB(0) sequence as
            ' ClaimTables.Store.
            table.Add()
            table.SetFields(record)
            table.StoreToDB(0)
        Next
        table.CloseDB()
    End Sub

    <Fact>
    Public Sub DetailCsvGivesEachLineItsMasterNameAndUnits()
        MakeTable("ku_maste.dbf", "KU_ID B 1,KU_NCODE I 2,KU_NAME C 50,KU_TANNI B 2,KU_DENCD C 9",
                  "KU_NCODE 1,KU_NAME ""初診料"",KU_TANNI 0x0000,KU_DENCD ""111000110""",
                  "KU_NCODE 2,KU_NAME ""テスト錠１０ｍｇ"",KU_TANNI 0x1000,KU_DENCD ""620000001""")
        MakeTable("by_maste.dbf", "BY_NCODE I 2,BY_NAME C 60,BY_DENCD C 7,BY_KIGEN I 4",
                  "BY_NCODE 1,BY_NAME ""かぜ"",BY_DENCD ""8831091""")
        WriteUke(Path.Combine(driveA, "RECEIPTC.UKE"), IR("1"),
                 RE(1, "1112", "ヤマダ　タロウ", "1001"), HO("01130012", 1, 358, 1070), "SY,8831091,20240601,1,,,,",
                 "SI,11,1,111000110,,288,1", "IY,21,1,620000001,3,10,7", "IY,,1,620000001,1,2,7", "GO,1,358,99")

        Using answers As New Answers, form As New ReseShosaiOut
            form.Show()
            ' The path is given in drive-letter form; the output CSV is then read from the same
            ' folder.
            form.Controls.Find("text1", True)(0).Text = "A:\RECEIPTC.UKE"
            Click(form, "shosaiok")
        End Using

        ' The output sits next to the input as RECEIPTC_SHOSAI.csv, and its rows keep the input's
        ' line indexes: csv(3) to csv(6) are the SY, SI and two IY lines.
        Dim csv() As String = ReadUke(Path.Combine(driveA, "RECEIPTC_SHOSAI.csv"))
        ' Each row starts with the master name and unit columns and ends with the original claim
        ' line unchanged.
        Assert.Equal("かぜ,,,,,,,SY,8831091,20240601,1,,,,", csv(3))
        Assert.Equal("初診料,288点,,1回,SI,11,1,111000110,,288,1", csv(4))
        ' the quantity unit from the drug master's KU_TANNI (0x10 = 錠), the count unit of 投薬（内服） from InterpretFieldMeaning
        Assert.Equal("テスト錠１０ｍｇ,10点,3錠,7日分,IY,21,1,620000001,3,10,7", csv(5))
        ' a continuation line (empty 診療識別) keeps the last one's units and starts with a blank print zone
        Assert.Equal(Space(14) & "テスト錠１０ｍｇ,2点,1錠,7日分,IY,,1,620000001,1,2,7", csv(6))
    End Sub
End Class
