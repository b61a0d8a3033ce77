''' <summary>
''' The claim-file screens reached from the menu: FDoutSeikyuMonth (one claim month) and FDoutMonths (the treatment
''' months of a list, with 差分請求 through batchNo), on the month-end tables of two patients, claim month 2024/06.
''' </summary>
Public Class FDoutTests
    Inherits ClaimTables

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own main menu, shown in the
    ''' constructor before the test body runs.
    ''' </summary>
    Private ReadOnly menu As New FDmenu

    Public Sub New()
        menu.Show()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        ' Finds the control at any depth; a missing name throws on element 0, and a control of
        ' another type fails the cast.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub Click(ByVal f As Form, ByVal name As String)
        Find(Of Button)(f, name).PerformClick()
        ' Pumps pending messages so that a form the click shows has loaded before the test looks
        ' for it.
        Application.DoEvents()
    End Sub

    Private Shared Function Opened(Of T As Form)() As T
        Application.DoEvents()
        ' Only visible forms of type T count, and Single throws unless exactly one is visible, so
        ' a hidden earlier screen of the same type is ignored.
        Return Application.OpenForms.OfType(Of T)().Single(Function(f) f.Visible)
    End Function

    ''' <summary>The claim month, 社保 (支払基金) and no check after writing.</summary>
    Private Shared Sub Pick(ByVal f As Form)
        Find(Of TextBox)(f, "Syear").Text = "2024"
        Find(Of TextBox)(f, "Smonth").Text = "6"
        Find(Of RadioButton)(f, "shaho").Checked = True
        Find(Of RadioButton)(f, "optCheckNo").Checked = True
    End Sub

    Private Sub SetSetting(ByVal name As String, ByVal value As Integer)
        Using db As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Dim dt As DataTable = db.OpenDataTable("Setting")
            ' The name is placed between single quotes in the filter expression and only the first
            ' matching row is changed; when no row matches, element 0 throws.
            dt.Select("NAME = '" & name & "'")(0)("keyvalue") = value
            db.UpdateDataTable(dt)
        End Using
    End Sub

    Private Function ReNames(ByVal file As String) As IEnumerable(Of String)
        ' Field index 4 of each RE line, the fifth comma-separated field, is the name the
        ' assertions compare.
        Return ReadUke(file).Where(Function(l) l.StartsWith("RE")).Select(Function(l) l.Split(","c)(4))
    End Function

    <Fact>
    Public Sub ClaimMonthScreenWritesToDriveAChecksItAndMakesTheFukuhon()
        Dim patients = {Taro(), Hanako()}
        WriteClaims("", 50606, 50605, 1, patients)
        WriteSeisan(50606, 50605, patients)
        ' The fukuhon copy is written into this folder, so the byte comparison below can read it.
        Directory.CreateDirectory(Path.Combine(Win3, "fukuhon"))
        FukuhonAnswer = "\drs\win3\fukuhon"

        Click(menu, "GoFDoutForm_Tsuki")
        Dim screen As FDoutSeikyuMonth = Opened(Of FDoutSeikyuMonth)()
        Pick(screen)
        Find(Of RadioButton)(screen, "optCheckYes").Checked = True
        Find(Of CheckBox)(screen, "chb_fukuhon").Checked = True
        Call New Recdn().WriteSettingToMDB("RecentSavePath", "\drs\win3\fukuhon")
        Click(screen, "FDout")

        ' Drive A: is a folder named "A:" under the test's win3 folder, while the messages report
        ' it as A:\RECEIPTC.UKE.
        Dim file As String = Path.Combine(Win3, "A:", "RECEIPTC.UKE")
        Dim lines() As String = ReadUke(file)
        ' One IR header, then each claim's RE followed by its records (the first patient's HO, the
        ' second's KO and IY), then a single GO trailer.
        Assert.Equal({"IR", "RE", "HO", "SY", "SI", "RE", "KO", "SY", "SI", "IY", "GO"}, lines.Select(Function(l) l.Substring(0, 2)))
        Assert.Equal({"テスト　太郎", "試験　花子"}, ReNames(file))
        ' 2 claims totalling 880, which is the 320 plus the 560 that the single-patient runs below
        ' end with.
        Assert.Equal("GO,2,880,99", lines.Last())
        ' The fukuhon copy must match the written file byte for byte.
        Assert.Equal(System.IO.File.ReadAllBytes(file), System.IO.File.ReadAllBytes(Path.Combine(Win3, "fukuhon", "RECEIPTC.UKE")))
        Assert.Equal({"書き込みが無事終了しました。" & vbCrLf & "出力先：A:\RECEIPTC.UKE", "副本の作成が完了しました。"}, Messages)
        Assert.Equal("終了： 2件のレセプトをファイル「A:\RECEIPTC.UKE」に出力しました。", Find(Of Label)(screen, "label_status").Text)
        ' the folder box proposed the folder saved last; the one written to is kept
        Assert.Equal("\drs\win3\fukuhon", ProposedFolder)
        Assert.Equal("A:", New Recdn().ReadSettingFromMDB("RecentSavePath", ""))
        ' the check after writing found nothing: its list is open and empty
        Assert.Equal(0, Find(Of DataGridView)(Opened(Of ReportViewMakeFD)(), "DataGridView1").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
    End Sub

    <Fact>
    Public Sub ClaimMonthScreenCutsALongMaterialNameAndKeepsTheFieldsAfterIt()
        Dim p = Taro()
        ' The material name here is 25 full-width characters, followed by the Blank(37) field and
        ' ",1".
        p.Lines.Add("TO,40,1,700590000,1,100,1,,,特定保険医療材料試験用名称ＡＢＣＤＥＦＧＨＩＪＫＬ" & Blank(37) & ",1")
        WriteClaims("", 50606, 50605, 1, {p})
        WriteSeisan(50606, 50605, {p})

        Click(menu, "GoFDoutForm_Tsuki")
        Dim screen As FDoutSeikyuMonth = Opened(Of FDoutSeikyuMonth)()
        Pick(screen)
        Click(screen, "FDout")

        ' Only the name is shortened, to its first 20 characters (ending at Ｇ); the Blank(37) part
        ' and the ",1" after it are written unchanged.
        Assert.Equal("TO,40,1,700590000,1,100,1,,,特定保険医療材料試験用名称ＡＢＣＤＥＦＧ" & Blank(37) & ",1",
                     ReadUke(Path.Combine(Win3, "A:", "RECEIPTC.UKE")).Single(Function(l) l.StartsWith("TO")))
    End Sub

    <Fact>
    Public Sub ClaimMonthScreenReadsAPastMonthsTableWhoseFirstClaimWasRemoved()
        ' The current month's tables are written empty, so the only claims are in the tables with
        ' the 2404 suffix.
        WriteClaims("", 50606, 50605, 1, {})
        WriteClaims("2404", 50606, 50604, 1, {Taro(), Hanako()})
        WriteSeisan(50606, 50604, {Hanako()})
        Dim hd As New PantbObject
        hd.OpenDB(Path.Combine(Win3, "khhd2404.dbf"), "")
        hd.Select(1)
        hd.MoveTop()
        ' RemoveFromDB acts on the record that MoveTop reached after Select(1). The screen must
        ' read past the removed record without failing, and only Hanako, the one patient with a
        ' seisan entry, is written.
        hd.RemoveFromDB()
        hd.CloseDB()

        Click(menu, "GoFDoutForm_Tsuki")
        Dim screen As FDoutSeikyuMonth = Opened(Of FDoutSeikyuMonth)()
        Pick(screen)
        Click(screen, "FDout")

        Assert.Equal({"試験　花子"}, ReNames(Path.Combine(Win3, "A:", "RECEIPTC.UKE")))
    End Sub

    <Fact>
    Public Sub TheOldDriveLetterScreenAsksForTheDrive()
        ' This is set after the constructor has already shown the menu. With it on, GoFDoutForm
        ' opens FDoutSeikyuMonth, the screen that asks for a drive letter.
        SetDrsIni("UseReceOldUI", 1)
        WriteClaims("", 50606, 50605, 1, {Taro()})
        WriteSeisan(50606, 50605, {Taro()})

        Click(menu, "GoFDoutForm")
        Dim screen As FDoutSeikyuMonth = Opened(Of FDoutSeikyuMonth)()
        Pick(screen)
        Click(screen, "FDout")

        ' One claim, totalling 320.
        Assert.Equal("GO,1,320,99", ReadUke(Path.Combine(Win3, "A:", "RECEIPTC.UKE")).Last())
        ' Messages keeps the notices in the order they were raised: the drive prompt, the insert
        ' prompt, then the result.
        Assert.Equal({"フロッピーディスクのドライブをアルファベット指定して下さい" & vbCr & "(例：　A）",
                      "Aドライブにフロッピーディスクを挿入してOKをクリックしてください",
                      "書き込みが無事終了しました。" & vbCrLf & "出力先：A:\RECEIPTC.UKE"}, Messages)
    End Sub

    <Fact>
    Public Sub MonthsScreenWritesTheListedTreatmentMonthsIntoAFolderAndShowsTheErrorList()
        SetSetting("ReceDn_Output1Disk", 1)
        Dim p2 = Hanako()
        p2.Name = "試験　①子"
        p2.Yomi = "シケン　イチコ"
        WriteClaims("2404", 50606, 50604, 1, {Taro()})
        WriteClaims("2405", 50606, 50605, 1, {p2})
        WriteSeisan(50606, 50604, {Taro()})
        WriteSeisan(50606, 50605, {p2})
        Directory.CreateDirectory(Path.Combine(Win3, "out"))
        ' The answer carries a C: prefix; the file is then read from the out folder created above,
        ' and the message reports the C:\ path.
        FolderAnswer = "C:\drs\win3\out"

        Click(menu, "GoFDoutForm")
        Dim screen As FDoutMonths = Opened(Of FDoutMonths)()
        Pick(screen)
        ' Three calculation months are listed under the claim month set by Pick; the first one
        ' added has no tables and is removed below.
        For Each month As String In {"3", "4", "5"}
            Find(Of TextBox)(screen, "Kyear").Text = "2024"
            Find(Of TextBox)(screen, "Kmonth").Text = month
            Click(screen, "btnAddMonth")
        Next
        ' 2024/03 has no tables: take it off the list again
        Dim list As ListBox = Find(Of ListBox)(screen, "lstMonths")
        list.SelectedIndex = 0
        Click(screen, "btnDeleteMonth")
        Assert.Equal({"2024年04月", "2024年05月"}, list.Items.Cast(Of ItemListData).Select(Function(i) CStr(i.ListData1)))
        Click(screen, "FDout")

        Dim file As String = Path.Combine(Win3, "out", "RECEIPTC.UKE")
        ' ① is outside JIS: the name is replaced by its furigana, and the error list says so
        Assert.Equal({"テスト　太郎", "シケン　イチコ"}, ReNames(file))
        ' The same 880 total as with the original name: replacing the name does not change the
        ' amounts.
        Assert.Equal("GO,2,880,99", ReadUke(file).Last())
        Dim errors As DataGridView = Find(Of DataGridView)(Opened(Of ReportViewMakeFD)(), "DataGridView1")
        Assert.Equal(1, errors.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        ' The first cell that contains ① must hold the full original name, not only that
        ' character.
        Assert.Contains("試験　①子", CStr(errors.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) Convert.ToString(c.Value).Contains("①")).Value))
        Assert.Equal({"書き込みが終了しました。" & vbCrLf & "レセ電算請求データ出力時にエラーが検出されました。レポート「FD作成時に行ったチェック及び修正」に表示しています。" &
                      vbCrLf & "出力先：C:\drs\win3\out\RECEIPTC.UKE"}, Messages)
    End Sub

    <Fact>
    Public Sub GeneralHospitalTablesOfTheOlderLayoutAreWrittenDepartmentByDepartment()
        SetSetting("ReceDn_Output1Disk", 1)
        SetDrsIni("SOUGOU_BYOUIN", 1)
        Dim p1 = Taro(), p2 = Hanako()
        p1.ShinryoKa = 13
        p2.ShinryoKa = 1
        ' SHINRYOKA only in khms: the headers get their department from their claim lines (WriteSougou_Old)
        WriteClaims("2405", 50606, 50605, 1, {p1, p2}, True, headerToo:=False)
        WriteSeisan(50606, 50605, {p1, p2})
        ' with returned claims on (ReceOnlineHenrei, read when the menu opens): none are stored
        SetDrsIni("ReceOnlineHenrei", 1)
        ' The constructor's menu stays open too; Opened still finds a single visible FDoutMonths
        ' because only this menu's button is clicked.
        Dim henreiMenu As New FDmenu
        henreiMenu.Show()

        Click(henreiMenu, "GoFDoutForm")
        Dim screen As FDoutMonths = Opened(Of FDoutMonths)()
        Pick(screen)
        Find(Of TextBox)(screen, "Kyear").Text = "2024"
        Find(Of TextBox)(screen, "Kmonth").Text = "5"
        Click(screen, "btnAddMonth")
        Click(screen, "FDout")

        Dim lines() As String = ReadUke(Path.Combine(Win3, "A:", "RECEIPTC.UKE"))
        ' Department 1 (Hanako) is written before department 13 (Taro), each department as its own
        ' block from IR to GO.
        Assert.Equal({"IR", "RE", "KO", "SY", "SI", "IY", "GO", "IR", "RE", "HO", "SY", "SI", "GO"}, lines.Select(Function(l) l.Substring(0, 2)))
        Assert.Equal({"試験　花子", "テスト　太郎"}, ReNames(Path.Combine(Win3, "A:", "RECEIPTC.UKE")))
        ' Each department block ends with its own count and total: 560 for Hanako's block and 320
        ' for Taro's.
        Assert.Equal({"GO,1,560,99", "GO,1,320,99"}, lines.Where(Function(l) l.StartsWith("GO")))
    End Sub

    <Fact>
    Public Sub MonthsScreenWithNoMonthListedSaysSoAndShowsTheFailure()
        SetSetting("ReceDn_Output1Disk", 1)
        Click(menu, "GoFDoutForm")
        Dim screen As FDoutMonths = Opened(Of FDoutMonths)()
        Click(screen, "FDout")

        ' Exactly one message is raised, and the status label reports failure instead of a written
        ' file.
        Assert.StartsWith("リストボックスに、計算年月・請求年月を登録してください。", Messages.Single())
        Assert.Equal("CSVファイル出力に失敗しました。", Find(Of Label)(screen, "label_status").Text)
    End Sub

    <Fact>
    Public Sub MonthsScreenStopsWithAMessageWhenALaterMonthsTableHasAFieldTheFirstLacks()
        SetSetting("ReceDn_Output1Disk", 1)
        ' 2024/04's tables were made with the 総合病院 field SHINRYOKA, 2024/05's (read first, the newest) without it
        WriteClaims("2404", 50606, 50604, 1, {Taro()}, True)
        WriteClaims("2405", 50606, 50605, 1, {Hanako()})
        Click(menu, "GoFDoutForm")
        Dim screen As FDoutMonths = Opened(Of FDoutMonths)()
        Pick(screen)
        For Each month As String In {"4", "5"}
            Find(Of TextBox)(screen, "Kyear").Text = "2024"
            Find(Of TextBox)(screen, "Kmonth").Text = month
            Click(screen, "btnAddMonth")
        Next
        Click(screen, "FDout")

        Assert.StartsWith("khhd2405テーブルへの読み込み中にエラーが発生しました。処理を中断します。", Messages.Single())
        Assert.Equal("CSVファイル出力に失敗しました。", Find(Of Label)(screen, "label_status").Text)
        Assert.False(File.Exists(Path.Combine(Win3, "A:", "RECEIPTC.UKE")))
    End Sub

    ''' <summary>差分請求 on the months screen (計算年月 2024/kmonth, 請求年月 2024/smonth): the batch screen it opens.</summary>
    Private Function OpenBatches(ByVal kmonth As String, ByVal smonth As String) As batchNo
        ' Both settings are written before the months screen opens. The calculation and claim
        ' months are typed here directly instead of through Pick, and btnSabun leads to the batch
        ' screen.
        SetSetting("ReceDn_Output1Disk", 1)
        SetDrsIni("Use_recedn_sabun", 1)
        Click(menu, "GoFDoutForm")
        Dim months As FDoutMonths = Opened(Of FDoutMonths)()
        Find(Of TextBox)(months, "Kyear").Text = "2024"
        Find(Of TextBox)(months, "Kmonth").Text = kmonth
        Find(Of TextBox)(months, "Syear").Text = "2024"
        Find(Of TextBox)(months, "Smonth").Text = smonth
        Click(months, "btnSabun")
        Return Opened(Of batchNo)()
    End Function

    <Fact>
    Public Sub SabunSeikyuWritesOnlyTheChosenBatch()
        Dim p1 = Taro(), p2 = Hanako()
        p1.BatchNo = "B1"
        p2.BatchNo = "B2"
        WriteClaims("2405", 50606, 50605, 1, {p1, p2})
        WriteSeisan(50606, 50605, {p1, p2})

        Dim batches As batchNo = OpenBatches("5", "6")
        Dim list As ListBox = Find(Of ListBox)(batches, "bnoList")
        ' The test does not fix the order of the batch list, so it is sorted before comparing.
        Assert.Equal({"B1", "B2"}, list.Items.Cast(Of ItemListData).Select(Function(i) CStr(i.ListData1)).OrderBy(Function(b) b))
        list.SelectedIndex = list.Items.Cast(Of ItemListData).ToList().FindIndex(Function(i) CStr(i.ListData1) = "B2")
        ' Pumping messages lets the selection change fill pidList with the one patient of batch
        ' B2.
        Application.DoEvents()
        Assert.Equal({"1002"}, Find(Of ListBox)(batches, "pidList").Items.Cast(Of ItemListData).Select(Function(i) CStr(i.ListData1)))
        Click(batches, "AddMonth")
        ' AddMonth puts the chosen batch on the months screen's list, and Close returns to that
        ' screen with this single entry.
        Click(batches, "Close")

        Dim months As FDoutMonths = Opened(Of FDoutMonths)()
        Assert.Equal(1, Find(Of ListBox)(months, "lstMonths").Items.Count)
        Pick(months)
        Click(months, "FDout")

        Dim file As String = Path.Combine(Win3, "A:", "RECEIPTC.UKE")
        Assert.Equal({"試験　花子"}, ReNames(file))
        ' Only B2's claim is written, so the total is the 560 of that one claim.
        Assert.Equal("GO,1,560,99", ReadUke(file).Last())
    End Sub
    <Fact>
    Public Sub SabunForAMonthWithoutItsTableSaysSoAndTheProgramGoesOn()
        ' There is no khhd2403 table for month 3; the message about it is checked below, after the
        ' batch screen is closed.
        Click(OpenBatches("3", "4"), "Close")
        Application.DoEvents()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' Building, showing and disposing another menu checks that the program still responds;
        ' once disposed, that menu drops out of OpenForms, leaving only the constructor's menu and
        ' the months screen.
        Using nextMenu As New FDmenu
            nextMenu.Show()
            Application.DoEvents()
        End Using

        Assert.Contains("khhd2403.dbfがオープンできません。", Messages)
        ' the months screen that 差分請求 closed is gone, not left open and hidden behind the message
        Assert.Equal({"FDmenu", "FDoutMonths"}, Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name).OrderBy(Function(n) n).ToArray())
    End Sub
End Class
