''' <summary>
''' Returned claims (返戻): a returned-claim file imported into hrhd/hrms (.HEN) or hrshd/hrsms (.SAH)
''' and listed, by the 返戻 screen that the menu opens (HenreiForm) and by the Recdn calls that
''' GetuGamen makes. The tables are made by the import in a /drs/win3 of the test's own.
''' </summary>
Public Class HenreiTests
    Implements IDisposable

    Private Const Win3 As String = "/drs/win3"
    Private ReadOnly oldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly folder As New Win3Folder
    ' HenreiForm reads and writes position.ini beside the program.
    Private ReadOnly exeDir As String = Path.GetDirectoryName(GetType(HenreiForm).Assembly.Location)
    Private ReadOnly sjis As Encoding = Encoding.GetEncoding(932)

    Public Sub New()
        Directory.SetCurrentDirectory(Win3)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        OleDbRecdn2kh.CloseDB()
        Call New Recdn().SetSEMonth(0)
        Directory.SetCurrentDirectory(oldDir)
        System.IO.File.Delete(Path.Combine(exeDir, "position.ini"))
        folder.Dispose()
    End Sub

    ''' <summary>
    ''' A returned-claim file as Henrei.ImportCSV reads it (Shift_JIS, comma-separated): HI gives the
    ''' return month (field 2), RE one claim (3 診療年月, 4 氏名, 13 患者番号, 20 the claim's 4-hex-digit
    ''' code), HO its insurer (1); lines that start with a digit belong to the claim before them, their
    ''' field 3 naming the kind: HR a return reason (8 code, 9 text, 12 検索番号), RC the reason that makes
    ''' the claim count. A claim is stored when the next line that does not start with a digit comes.
    ''' </summary>
    Private Sub WriteReturnedFile(ByVal name As String, ByVal ParamArray claims()() As String)
        Dim lines As New List(Of String) From {"HI,1,50812,3"}
        For Each c As String() In claims
            lines.Add("RE,1,1112,50811," & c(1) & ",1,3450101,,,,,,," & c(0) & ",,,,,,42004,0101,")
            lines.Add("HO," & c(2) & ",,3")
            lines.Add("1,1,1,HR,,,,," & c(3) & "," & c(4) & ",,,0000000001")
            lines.Add("1,1,2,RC," & c(4))
        Next
        lines.Add("GO,2,3000,99")
        System.IO.File.WriteAllLines(Path.Combine(Win3, name), lines, sjis)
    End Sub

    Private ReadOnly yamada As String() = {"1234", "山田　太郎", "06130012", "A1", "資格喪失後の受診"}
    Private ReadOnly suzuki As String() = {"5678", "鈴木　花子", "138057", "B2", "保険者番号誤り"}

    Private Shared Function Row(ByVal c As String()) As Object()
        Return New Object() {"未請求", c(1), c(0), "2026年12月", "2026年11月", c(2), c(3) & "(" & c(4) & ")"}
    End Function

    <Fact>
    Public Sub MenuScreenImportsTheHenFileItsPathNamesAndListsBothClaims()
        WriteReturnedFile("RECEIPTC.HEN", yamada, suzuki)
        System.IO.File.WriteAllText(Path.Combine(exeDir, "position.ini"),
            "[GetuGamen]" & vbCrLf & "HenreiFilePath=/drs/win3/RECEIPTC.HEN" & vbCrLf, sjis)

        CommonAccessClass.OpenForm("Henrei", "", "", 2, "")
        Dim form As HenreiForm = Application.OpenForms.OfType(Of HenreiForm)().Single()
        Dim grid As DataGridView = CType(form.Controls.Find("DataGridView1", True)(0), DataGridView)
        Assert.Equal("/drs/win3/RECEIPTC.HEN", form.Controls.Find("TextBox1", True)(0).Text)
        Assert.Equal(0, grid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))

        CType(form.Controls.Find("Button2", True)(0), Button).PerformClick()
        Application.DoEvents()

        Dim shown As New List(Of Object())
        For Each r As DataGridViewRow In grid.Rows
            If Not r.IsNewRow Then shown.Add(r.Cells.Cast(Of DataGridViewCell)().Select(Function(cell) cell.Value).ToArray())
        Next
        Assert.Equal({Row(yamada), Row(suzuki)}, shown.ToArray())
        Assert.Contains("HenreiFilePath=/drs/win3/RECEIPTC.HEN", System.IO.File.ReadAllText(Path.Combine(exeDir, "position.ini"), sjis))
    End Sub

    <Fact>
    Public Sub SahFileGoesToItsOwnTablesAndGetuGamensReadListsBothClaims()
        WriteReturnedFile("RECEIPTC.SAH", yamada, suzuki)
        Dim rec As New Recdn

        rec.SetSEMonth(50812)
        Assert.Equal(0, rec.ImportHENFile("/drs/win3/RECEIPTC.SAH"))
        Dim dt As DataTable = rec.ReadHenreiDbf()

        Assert.True(System.IO.File.Exists(Path.Combine(Win3, "hrshd.dbf")))
        Assert.False(System.IO.File.Exists(Path.Combine(Win3, "hrhd.dbf")))
        Assert.Equal({"再請求", "患者氏名", "患者番号", "返戻月", "診療月", "保険者番号", "返戻理由"},
                     dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal({Row(yamada), Row(suzuki)}, dt.Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray).ToArray())
    End Sub

    <Fact>
    Public Sub DeletingOneClaimLeavesTheOtherInTheTablesAndTheList()
        WriteReturnedFile("RECEIPTC.HEN", yamada, suzuki)
        Dim rec As New Recdn
        rec.ImportHENFile("/drs/win3/RECEIPTC.HEN")
        Dim dt As DataTable = rec.ReadHenreiDbf()

        rec.DeleteHenreiData(dt, {0})

        Assert.Equal({Row(suzuki)}, dt.Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray).ToArray())
        Assert.Equal({Row(suzuki)}, rec.ReadHenreiDbf().Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray).ToArray())
    End Sub

    <Fact>
    Public Sub DeletingAClaimOfAWesternReturnMonthRemovesItsReasonLinesToo()
        WriteReturnedFile("RECEIPTC.HEN", yamada)
        System.IO.File.WriteAllText(Path.Combine(Win3, "RECEIPTC.HEN"), System.IO.File.ReadAllText(Path.Combine(Win3, "RECEIPTC.HEN"), sjis).Replace("HI,1,50812,", "HI,1,202612,"), sjis)
        Dim rec As New Recdn
        rec.ImportHENFile("/drs/win3/RECEIPTC.HEN")

        rec.DeleteHenreiData(rec.ReadHenreiDbf(), {0})

        Dim ms As New PantbObject
        ms.OpenDB(Path.Combine(Win3, "hrms.dbf"), "")
        Dim count As Integer = ms.Select(1)
        Dim live As New List(Of String)
        ms.MoveTop()
        For i As Integer = 1 To count
            If Not ms.GetFields().StartsWith("*") Then live.Add(ms.GetFields())
            ms.MoveNext()
        Next
        ms.CloseDB()
        Assert.Empty(live)
        Assert.Empty(rec.ReadHenreiDbf().Rows)
    End Sub

    <Fact>
    Public Sub ImportAfterTheIndexWasLostKeepsTheClaimsReadBefore()
        WriteReturnedFile("RECEIPTC.HEN", yamada)
        Dim rec As New Recdn
        rec.ImportHENFile("/drs/win3/RECEIPTC.HEN")
        System.IO.File.Delete(Path.Combine(Win3, "hrhd.ndx"))
        WriteReturnedFile("RECEIPTC.HEN", suzuki)

        Assert.Equal(0, rec.ImportHENFile("/drs/win3/RECEIPTC.HEN"))

        Assert.Equal({Row(yamada), Row(suzuki)}, rec.ReadHenreiDbf().Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray).ToArray())
        Assert.True(System.IO.File.Exists(Path.Combine(Win3, "hrhd.ndx")))
    End Sub
End Class
