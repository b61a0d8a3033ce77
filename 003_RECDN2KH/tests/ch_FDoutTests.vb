Imports System.Reflection

''' <summary>
''' The claim-file check (レセ電算請求データチェック, ch_FDout → ch_ErrorCheckMain.ch_rececheck) on a RECEIPTC.UKE in drive A
''' (/drs/win3/A:), its result list (ReportViewMakeFD over ErLogTbl_makeFD2) and the check-rule report of the menu, in a
''' /drs/win3 laid out from the settings that 003 ships. The master check of RecednChecker is left out (CheckBox1).
''' </summary>
Public Class ch_FDoutTests
    Implements IDisposable

    ''' <summary>
    ''' Same path as Win3Folder.Win3, under which the folder field lays out the settings.
    ''' </summary>
    Private Const Win3 As String = "/drs/win3"
    ''' <summary>
    ''' Some tests move the current directory to Win3. Dispose restores this saved one.
    ''' </summary>
    Private ReadOnly oldDir As String = Directory.GetCurrentDirectory()
    ''' <summary>
    ''' Field initializers run in order before the constructor body. So the folder is laid out
    ''' before driveA is created inside it, and Dispose puts the moved-aside files back last.
    ''' </summary>
    Private ReadOnly folder As New Win3Folder
    Private ReadOnly driveA As String = Path.Combine(Win3, "A:")
    ''' <summary>
    ''' Code page 932 is Shift_JIS, the encoding of the claim files and of the saved CSV.
    ''' </summary>
    Private ReadOnly sjis As Encoding = Encoding.GetEncoding(932)
    ''' <summary>The texts of the message boxes that the program showed, in order.</summary>
    Private ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread while any message loop runs, including a modal
    ''' dialog's. That lets closer_Tick answer dialogs that would otherwise block the test.
    ''' </summary>
    Private WithEvents closer As New Timer With {.Interval = 50}
    ''' <summary>
    ''' The answer given to every message box. It is OK unless a test sets it otherwise.
    ''' </summary>
    Private answer As DialogResult = DialogResult.OK
    ''' <summary>What RecednChecker's result window showed (its labels and list), one entry a window.</summary>
    Private ReadOnly checkerResults As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(driveA)
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is stopped first so no tick touches forms while they are being disposed.
        closer.Stop()
        ' Disposing a form removes it from OpenForms, so the loop walks a copy.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        ' The database is closed before folder.Dispose deletes or moves the files under Win3.
        OleDbRecdn2kh.CloseDB()
        Directory.SetCurrentDirectory(oldDir)
        folder.Dispose()
    End Sub

    ''' <summary>Answers each message box as the user would (answer), keeping its text.</summary>
    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        ' Closing a form changes OpenForms, hence the copied list.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Visible AndAlso f.GetType().Name.Contains("MessageBox") Then
                Dim text As New StringBuilder
                ' The message box text is not exposed publicly. Every string field of the form is
                ' read by reflection and joined, so a check matches with Contains.
                For Each field As FieldInfo In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                    If field.FieldType Is GetType(String) Then text.Append(CStr(field.GetValue(f))).Append(" ")
                Next
                messages.Add(text.ToString())
                ' Setting DialogResult on a modal form closes it with that result.
                f.DialogResult = answer
            ElseIf f.Visible AndAlso f.Text = "レセ電算データチェック結果" Then
                ' The checker window's labels are followed by column 2 of each list row, joined by
                ' spaces, into one string per window.
                checkerResults.Add(String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text).Concat(
                    f.Controls.OfType(Of ListView)().Single().Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text))))
                f.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    ''' <summary>
    ''' A claim file (社保, 請求 R6/06) with one patient: IR, RE, HO, SI, SY, then the lines given (else GO), in Shift_JIS
    ''' with CR LF.
    ''' </summary>
    Private Sub WriteClaimFile(ByVal name As String, ByVal insurer As String, ByVal siFields As Integer, ByVal disease As String, ByVal ParamArray tail() As String)
        ' The literal has 14 fields. Adding 24 commas makes 38, the RE field count the writer
        ' produces.
        Dim re As String = "RE,1,1112,50605," & name & ",1,3450101,,,,,,,0001" & New String(","c, 24)
        ' The literal has 7 fields, so siFields − 7 more commas give exactly siFields fields. 44
        ' is accepted; 43 triggers rule 302. A value below 7 would make New String throw.
        Dim si As String = "SI,11,1,111000110,,288,1" & New String(","c, siFields - 7)
        Dim lines() As String = {
            "IR,1,13,1,1234567,,テスト医院,50606,00,03-1234-5678",
            re,
            "HO," & insurer & ",１２３,４５６７,1,288,,,,,,,,,",
            si,
            "SY,0000999,50605,1,," & disease & ",,"}
        ' With no tail, a GO for one claim of 288 closes the file; a given tail must bring its own
        ' GO.
        lines = lines.Concat(If(tail.Length = 0, {"GO,1,288,99"}, tail)).ToArray()
        ' Each line, the last included, ends in CRLF, matching what the writer produces.
        System.IO.File.WriteAllText(Path.Combine(driveA, "RECEIPTC.UKE"), String.Join(vbCrLf, lines) & vbCrLf, sjis)
    End Sub

    ''' <summary>Drive A typed into the check screen, the master check (RecednChecker) off unless asked for, チェック開始 clicked.</summary>
    Private Function RunCheck(Optional ByVal masterCheck As Boolean = False) As ch_FDout
        Dim screen As New ch_FDout
        screen.Show()
        screen.Controls.Find("texboxdrive", True)(0).Text = "A"
        ' Checking CheckBox1 skips the master check, hence the negation.
        CType(screen.Controls.Find("CheckBox1", True)(0), CheckBox).Checked = Not masterCheck
        CType(screen.Controls.Find("ch_FDout", True)(0), Button).PerformClick()
        ' Lets the queued window messages run before the test inspects the forms.
        Application.DoEvents()
        Return screen
    End Function

    Private Function LoggedRules() As List(Of Integer)
        Using db As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            ' rule_no of every logged row, in the order the table returns them.
            Return db.OpenDataTable("ErLogTbl_makeFD2").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("rule_no"))).ToList()
        End Using
    End Function

    <Fact>
    Public Sub CheckListsTheFaultsOfTheClaimFileOnDriveA()
        ' 氏名に姓名間の空白なし、保険者番号なし、SI の項目が一つ足りない、傷病名に外字
        WriteClaimFile("山田太郎", "", 43, "胃炎①")

        RunCheck()

        ' Rows 0 and 2 of the grid carry the messages for rules 4 and 302, so the grid rows follow
        ' this order.
        Assert.Equal(New List(Of Integer) From {4, 8, 302, 2}, LoggedRules())
        Assert.Contains(messages, Function(m) m.Contains("CSVファイルエラーチェックが完了しました。"))
        Dim list As ReportViewMakeFD = Application.OpenForms.OfType(Of ReportViewMakeFD)().Single()
        Dim grid As DataGridView = list.GetGrid()
        Assert.Equal(4, grid.Rows.Count)
        Assert.Equal("患者番号：0001 の患者氏名「山田太郎」の姓名間に空白文字がありません。", grid.Rows(0).Cells(2).Value)
        Assert.Equal("患者番号：0001 のSIレコードのフィールド数が43でした。", grid.Rows(2).Cells(3).Value)
    End Sub

    <Fact>
    Public Sub CheckOfACleanClaimFileLogsNothing()
        ' Here the name has the full-width space, there is an insurer number, SI has 44 fields,
        ' and there is no disease text.
        WriteClaimFile("山田　太郎", "06130012", 44, "")

        Dim screen As ch_FDout = RunCheck()

        Assert.Empty(LoggedRules())
        Assert.Equal("エラーチェックが終了しました。", screen.Controls.Find("label_status", True)(0).Text)
        ' The result list opens even when it is empty.
        Assert.Equal(0, Application.OpenForms.OfType(Of ReportViewMakeFD)().Single().GetGrid().Rows.Count)
    End Sub

    <Fact>
    Public Sub TheMasterCheckCountsTheGoTotalByInsuranceShare()
        ' one claim with its insurance (HO) and a 公費 (KO): 総件数 2, as 003's writer counts it
        WriteClaimFile("山田　太郎", "06130012", 44, "", "KO,51136018,1234567,,1,288,0,,,,,", "GO,2,288,99")
        ' HO and KO count as two, so a GO total of 2 is clean, while the second file's total of 1
        ' gives exactly one error. closer_Tick records one entry per run.
        RunCheck(True)
        WriteClaimFile("山田　太郎", "06130012", 44, "", "KO,51136018,1234567,,1,288,0,,,,,", "GO,1,288,99")
        RunCheck(True)

        Assert.Equal(2, checkerResults.Count)
        Assert.EndsWith("エラーはありません。", checkerResults(0))
        Assert.EndsWith("エラーが1件あります。 総件数「1」がHO・RO・KOレコードの数（2）と合いません。", checkerResults(1))
    End Sub

    <Fact>
    Public Sub CheckOfAMissingFileTellsTheUserAndStops()
        ' Cancel is given to each message box the missing-file case shows.
        answer = DialogResult.Cancel
        Directory.SetCurrentDirectory(Win3)
        Dim recdn As New Recdn

        ' Nothing was written to A:, so the file is missing.
        recdn.ErrorCheck("A:", "RECEIPTC.UKE")

        Assert.Contains(messages, Function(m) m.Contains("チェックするファイル「A:\RECEIPTC.UKE」がありません。"))
        Assert.Contains(messages, Function(m) m.Contains("処理を中断します。"))
    End Sub

    <Fact>
    Public Sub ListSavedAndOpenedWithoutAnOpenerKeepsTheProgramRunning()
        ' Only the missing space in the name is at fault, so the saved CSV has one data row, under
        ' rule 4.
        WriteClaimFile("山田太郎", "06130012", 44, "")
        RunCheck()
        Dim list As ReportViewMakeFD = Application.OpenForms.OfType(Of ReportViewMakeFD)().Single()

        CType(list.Controls.Find("btnSaveOpen", True)(0), Button).PerformClick()

        Dim csv() As String = System.IO.File.ReadAllLines(Path.Combine(Win3, "report2.csv"), sjis)
        Assert.Equal("通番,rule_no,内容1,内容2,処置", csv(0))
        Assert.StartsWith("1,4,患者番号：0001 の患者氏名「山田太郎」", csv(1))
        ' The confirmation message names the path it saved to.
        Assert.Contains(messages, Function(m) m.Contains("/drs/win3/report2.csv に保存しました。"))
    End Sub

    <Fact>
    Public Sub MenuReportButtonShowsTheCheckRulesMostImportantFirst()
        Directory.SetCurrentDirectory(Win3)
        Using menu As New FDmenu
            menu.Show()
            ' The button named コマンド13 opens the rule report.
            CType(menu.Controls.Find("コマンド13", True)(0), Button).PerformClick()
            Application.DoEvents()

            Dim report As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "ch_receUKE_ruleReportView")
            Dim grid As DataGridView = CType(report.Controls.Find("DataGridView1", True)(0), DataGridView)
            Assert.Equal(30, grid.Rows.Count)
            ' The 30 rules are listed with rule 2 first, and the last row's second column is "TS".
            Assert.Equal(2, grid.Rows(0).Cells(0).Value)
            Assert.Equal("TS", grid.Rows(29).Cells(1).Value)
        End Using
    End Sub
End Class
