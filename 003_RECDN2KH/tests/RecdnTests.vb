''' <summary>
''' Recdn as GetuGamen (002) calls it: the claim files of one claim month (2024/06, treatment month 2024/05) written
''' from the month-end tables of two patients.
''' </summary>
Public Class RecdnTests
    Inherits ClaimTables

    ''' <summary>
    ''' Each test instance gets its own constructor run, so this folder is created fresh for every
    ''' test. The tests that compare Directory.GetFiles(OutDir) to an exact list rely on it holding
    ''' only what the call under test wrote.
    ''' </summary>
    Private ReadOnly OutDir As String = Path.Combine(Win3, "out")

    Public Sub New()
        Directory.CreateDirectory(OutDir)
    End Sub

    ''' <summary>
    ''' Writes one treatment month's tables and its 精算 data for the claim month 50606. That number
    ''' is Reiwa 6 month 06, i.e. 2024/06, which is why every OutputUKE call here passes 2024, 6. In
    ''' the same form, simonth 50605 is treatment month 2024/05.
    ''' </summary>
    Private Sub WriteMonth(ByVal suffix As String, ByVal simonth As Integer, ByVal kikan As Integer, ByVal patients As Patient(),
                           Optional ByVal withShinryoka As Boolean = False, Optional ByVal prefix As String = "kh")
        ' kikan selects the claim destination the tables are written for. Tables written for kikan
        ' 2 and read back for kikan 1 produce no file, as the last test shows.
        WriteClaims(suffix, 50606, simonth, kikan, patients, withShinryoka, prefix)
        WriteSeisan(50606, simonth, patients)
    End Sub

    ''' <summary>
    ''' Runs twice, with UseDao 1 and 0, and expects byte-for-byte the same file from both write
    ''' paths.
    ''' </summary>
    <Theory>
    <InlineData(1)>
    <InlineData(0)>
    Public Sub OneClaimMonthForTwoPatientsOnBothWritePaths(ByVal useDao As Integer)
        SetDrsIni("UseDao", useDao)
        WriteMonth("", 50605, 1, {Taro(), Hanako()})

        Dim r As New Recdn()
        Dim status As New Label
        r.LabelStatus = status
        ' The fourth argument is False, so no check runs after writing.
        ' TheCheckAfterWritingShowsTheFixesAndSavesThemAsCsv passes True and gets the check
        ' window.
        r.OutputUKE(2024, 6, 1, False, "A:\", False)

        ' The drive "A:\" lands as a folder named "A:" under Win3.
        Dim file As String = Path.Combine(Win3, "A:", "RECEIPTC.UKE")
        Dim lines() As String = ReadUke(file)
        ' IR heads the file and GO closes it. Each claim is an RE followed by its insurance line
        ' (HO for 太郎, KO for 花子), then SY and SI; only 花子's claim also has an IY.
        Assert.Equal({"IR", "RE", "HO", "SY", "SI", "RE", "KO", "SY", "SI", "IY", "GO"}, lines.Select(Function(l) l.Substring(0, 2)))
        Assert.Equal("IR,1,13,1,1312345,,テスト医院,50606,00,03-1234-5678", lines(0))
        Assert.StartsWith("RE,1,1112,50605,テスト　太郎,1,3560101,,,,,,,1001,", lines(1))
        ' The RE record has 38 fields, i.e. 37 commas, including the empty trailing ones.
        Assert.Equal(38, lines(1).Split(","c).Length)
        Assert.Equal("HO,06130013,１２３,４５,2,320,,,,,,960,,,", lines(2))
        Assert.StartsWith("RE,2,1212,50605,試験　花子,2,", lines(5))
        Assert.Equal("KO,12130012,1234567,,3,560,0,,,,,", lines(6))
        ' GO carries the claim count 2 and the total 880. That total is 320 from 太郎's HO plus 560
        ' from 花子's KO.
        Assert.Equal("GO,2,880,99", lines(10))
        ' Shift_JIS, lines ending CRLF, and the copy that the 副本 is made from
        Dim bytes() As Byte = System.IO.File.ReadAllBytes(file)
        ' The expected bytes are the Shift_JIS lines, each ended by CRLF, including the last. No
        ' byte-order mark is allowed.
        Assert.Equal(Sjis.GetBytes(String.Join(vbCrLf, lines) & vbCrLf), bytes)
        ' The copy left in Win3 must be identical to the file on the drive.
        Assert.Equal(bytes, System.IO.File.ReadAllBytes(Path.Combine(Win3, "copyRECEIPTC.UKE")))
        Assert.Equal(2, r.Kensuu)
        Assert.Equal("終了： 2件のレセプトをファイル「A:\RECEIPTC.UKE」に出力しました。", status.Text)
        ' A normal run must show no message box at all.
        Assert.Empty(Messages)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(0)>
    Public Sub ATargetListKeepsOnlyTheChosenPatientAndPaperOnBothWritePaths(ByVal useDao As Integer)
        SetDrsIni("UseDao", useDao)
        WriteMonth("", 50605, 1, {Taro(), Hanako()})

        Dim r As New Recdn()
        ' The target (2024, 5, 1002, 9) selects treatment month 2024/05 and patient 1002 (花子).
        ' Only her claim is written, with record numbering and the GO total counting just that one
        ' claim.
        r.OutputUKE_KanjaPaper(2024, 6, 1, False, OutDir, {New RecdnOutTarget(2024, 5, 1002, 9)}, False)

        Dim lines() As String = ReadUke(Path.Combine(OutDir, "RECEIPTC.UKE"))
        Assert.Equal({"IR", "RE", "KO", "SY", "SI", "IY", "GO"}, lines.Select(Function(l) l.Substring(0, 2)))
        ' 560 is 花子's KO amount alone.
        Assert.Equal("GO,1,560,99", lines.Last())
        Assert.Equal(1, r.Kensuu)
    End Sub

    <Fact>
    Public Sub TheFukuhonIsCopiedFromTheLastFileOnlyForARemovableDrive()
        WriteMonth("", 50605, 1, {Taro(), Hanako()})
        Directory.CreateDirectory(Path.Combine(Win3, "fukuhon"))
        ' FukuhonAnswer supplies the destination for the 副本, the fukuhon folder created just
        ' above.
        FukuhonAnswer = "\drs\win3\fukuhon"
        Dim r As New Recdn()
        r.OutputUKE(2024, 6, 1, False, "A:", False)

        ' The first call, with "A:", copies the last written file into fukuhon. The second call,
        ' with a fixed-disk path, only reports that it is neither an FD nor an MO drive. The two
        ' messages are expected in that order.
        r.OutputFukuhon("A:")
        r.OutputFukuhon("C:\drs\win3\out")

        Assert.Equal(System.IO.File.ReadAllBytes(Path.Combine(Win3, "A:", "RECEIPTC.UKE")), System.IO.File.ReadAllBytes(Path.Combine(Win3, "fukuhon", "RECEIPTC.UKE")))
        Assert.Equal({"副本の作成が完了しました。", "FDまたはMOドライブでないため、副本作成は行いません。"}, Messages)
    End Sub

    <Fact>
    Public Sub YamanashiKokuhoClaimsGoToJudoc8Csv()
        ' kikan 8 writes to JUDOC8.CSV instead of RECEIPTC.UKE, and nothing else appears in
        ' OutDir.
        WriteMonth("", 50605, 8, {Taro()})

        Dim r As New Recdn()
        r.OutputUKE(2024, 6, 8, False, OutDir, False)

        Assert.Equal({"JUDOC8.CSV"}, Directory.GetFiles(OutDir).Select(Function(f) Path.GetFileName(f)))
        Assert.Equal("GO,1,320,99", ReadUke(Path.Combine(OutDir, "JUDOC8.CSV")).Last())
    End Sub

    <Fact>
    Public Sub TheCheckAfterWritingShowsTheFixesAndSavesThemAsCsv()
        Dim p2 = Hanako()
        ' ① is outside JIS. Its furigana is set so the writer has something to put in its place.
        p2.Name = "試験　①子"
        p2.Yomi = "シケン　イチコ"
        WriteMonth("", 50605, 1, {Taro(), p2})

        Dim r As New Recdn()
        ' The fourth argument True runs the check after writing. The option bits are combined with
        ' Or: one suppresses the message box, the other saves the result grid as CSV, which is why
        ' Messages stays empty.
        r.OutputUKE(2024, 6, 1, True, OutDir, False, False, OutputUKEOption.BIT_BIKKURI_NO_MSSAGE Or OutputUKEOption.BIT_OUTPUT_DG_TO_CSV)

        ' ① is outside JIS: the name became its furigana, and the fix is listed in the window and in the CSV
        Assert.StartsWith("RE,2,1212,50605,シケン　イチコ,", ReadUke(Path.Combine(OutDir, "RECEIPTC.UKE"))(5))
        ' The shared list ReportForms keeps the result window, and it must be the only
        ' ReportViewMakeFD open.
        Assert.Same(Recdn.ReportForms(0), Application.OpenForms.OfType(Of ReportViewMakeFD)().Single())
        Dim csv() As String = System.IO.File.ReadAllLines(Path.Combine(OutDir, "ErrorReport_MakeFD.csv"), Sjis)
        ' The CSV holds a header and one row for the single fix. That row is serial number 1 under
        ' rule 6.
        Assert.Equal(2, csv.Length)
        Assert.StartsWith("1,6,患者番号：1002 の患者氏名「試験　①子」にJIS規格外文字「①」が含まれていました。", csv(1))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub LateClaimsOfPastTreatmentMonthsAreMergedIntoOneFile()
        ' no khhd.dbf: the claims billed in 2024/06 are in the tables of treatment months 2024/04 and 2024/03
        WriteMonth("2404", 50604, 1, {Taro()})
        ' The claims come from two month tables, distinguished by suffix, each with its own
        ' treatment month. Each RE keeps its own month (50604, 50603), and the claims are numbered
        ' 1 and 2 across the merged file.
        WriteMonth("2403", 50603, 1, {Hanako()})

        Dim r As New Recdn()
        r.OutputUKE(2024, 6, 1, False, OutDir, False)

        Dim lines() As String = ReadUke(Path.Combine(OutDir, "RECEIPTC.UKE"))
        Assert.Equal({"RE,1,1112,50604,テスト　太郎", "RE,2,1212,50603,試験　花子"},
                     lines.Where(Function(l) l.StartsWith("RE")).Select(Function(l) String.Join(",", l.Split(","c).Take(5))))
        Assert.Equal("GO,2,880,99", lines.Last())
    End Sub

    <Fact>
    Public Sub GeneralHospitalWritesTheClaimsGroupedByDepartment()
        ' With SOUGOU_BYOUIN set and departments written (withShinryoka True), claims are ordered
        ' by department. 花子 in department 1 comes before 太郎 in 13, yet there is still only one IR
        ' for the whole file.
        SetDrsIni("SOUGOU_BYOUIN", 1)
        Dim p1 = Taro(), p2 = Hanako()
        p1.ShinryoKa = 13
        p2.ShinryoKa = 1
        WriteMonth("", 50605, 1, {p1, p2}, True)

        Dim r As New Recdn()
        r.OutputUKE(2024, 6, 1, False, OutDir, False)

        Dim lines() As String = ReadUke(Path.Combine(OutDir, "RECEIPTC.UKE"))
        Assert.Equal(1, lines.Count(Function(l) l.StartsWith("IR")))
        Assert.Equal({"RE,1,1212,50605,試験　花子", "RE,2,1112,50605,テスト　太郎"},
                     lines.Where(Function(l) l.StartsWith("RE")).Select(Function(l) String.Join(",", l.Split(","c).Take(5))))
        Assert.Equal("GO,2,880,99", lines.Last())
    End Sub

    <Fact>
    Public Sub RousaiWritesOneRrecFilePerOffice()
        Dim p1 = Taro(), p2 = Hanako()
        p1.PaperId = 31
        p1.Teishutu = "東京労働局"
        p2.PaperId = 33
        ' 花子's claim is given an insurance handle and no first 公費.
        p2.HoHdl = 1
        p2.Ko1Hdl = 0
        p2.Teishutu = "神奈川労働局"
        ' kikan 3 writes one RREC file per 提出先, numbered RREC0100, RREC0200. Each file has its own
        ' IR, one RE, and a closing RS line.
        WriteMonth("", 50605, 3, {p1, p2})

        Dim r As New Recdn()
        r.OutputUKE(2024, 6, 3, False, OutDir, False)

        Dim files = Directory.GetFiles(OutDir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f)
        Assert.Equal({"RREC0100.UKE", "RREC0200.UKE"}, files)
        For Each f As String In files
            Dim lines() As String = ReadUke(Path.Combine(OutDir, f))
            Dim rs() As String = lines.Last().Split(","c)
            Assert.Equal("IR", lines(0).Substring(0, 2))
            Assert.Equal(1, lines.Count(Function(l) l.StartsWith("RE,")))
            ' Field 2 of RS is the creation date, so the expected value is today's date.
            Assert.Equal({"RS", Date.Today.ToString("yyyyMMdd")}, {rs(0), rs(2)})
            ' From field 10 on, RS holds the total (320 for 太郎, 560 for 花子), the claim count 1,
            ' and 99.
            Assert.Equal({If(lines(1).Contains("テスト"), "320", "560"), "1", "99"}, rs.Skip(10))
            Assert.True(System.IO.File.Exists(Path.Combine(Win3, "copy" & f)))
        Next
    End Sub

    <Fact>
    Public Sub DpcWritesTheDFileOfTheTreatmentMonth()
        Dim p1 = Taro()
        ' The patient's lines are replaced by one D record and one EF record, written with the
        ' "dd" prefix.
        p1.Lines.Clear()
        p1.Lines.Add("D|1312345,0000001001,20240531,20240501,11,1,,112007410,73,1")
        p1.Lines.Add("EF|1312345,0000001001,20240531,20240501,11,2,,620002525,10,5")
        WriteMonth("", 50605, 1, {p1}, prefix:="dd")

        Dim r As New Recdn()
        Dim count As Integer = r.OutputDPCData(2024, 6, 1, OutDir)

        ' The kinds 1, 2 and 4 name the D file, the EF file and the KFILE CSV of treatment month
        ' 2024/05 (2405, 202405). The claim month passed is 2024/06.
        Assert.Equal({"Dn_130000000_2405.txt", "EFn_130000000_2405.txt", "KFILESEISEIYOU_202405.csv"},
                     {r.MakeDPCDataFileName(2024, 5, 1), r.MakeDPCDataFileName(2024, 5, 2), r.MakeDPCDataFileName(2024, 5, 4)})
        ' The D file gets the record without its "D|" tag. The returned count is 1.
        Assert.Equal({"1312345,0000001001,20240531,20240501,11,1,,112007410,73,1"}, ReadUke(Path.Combine(OutDir, "Dn_130000000_2405.txt")))
        Assert.Equal(1, count)
    End Sub

    <Fact>
    Public Sub AMonthWithoutClaimsForTheOfficeSaysSoAndWritesNoFile()
        ' Tables written for kikan 2 are asked for under kikan 1. The run stops with the message,
        ' leaving no file, no copy, and Kensuu 0.
        WriteMonth("", 50605, 2, {Taro(), Hanako()})

        Dim r As New Recdn()
        r.OutputUKE(2024, 6, 1, False, OutDir, False)

        Assert.Empty(Directory.GetFiles(OutDir))
        Assert.False(System.IO.File.Exists(Path.Combine(Win3, "copyRECEIPTC.UKE")))
        Assert.Equal({"指定した請求先（国保連合会、支払基金）、請求月に該当するレコードがありません。月末計算処理で指定した請求先、請求月のレセ電算請求データを作成してください。" & vbCrLf & "処理を中断します。"}, Messages)
        Assert.Equal(0, r.Kensuu)
    End Sub
End Class
