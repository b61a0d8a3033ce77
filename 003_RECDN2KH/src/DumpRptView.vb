Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' レセプト内容表示の明細（レポート DumpRpt_KouhiAri / DumpRpt_KouhiNasi）のグリッド表示。QryForDumpRpt_meisai の
''' 行をそのレポートのデータセットに読み、明細条件に合うレセプト（提出先「2」は CheckDumpRecordForMeisai_k、
''' ほかは CheckDumpRecordForMeisai が 1 を返すもの）だけを示す。表題は明細条件（MeisTitle）。公費なしの明細は
''' 公費の列を出さない。
''' </summary>
Public Class DumpRptView

    ''' <summary>
    ''' Decides the dataset used, the hidden columns, and which of the two open flags is set and
    ''' later cleared.
    ''' </summary>
    Private ReadOnly reportName As String

    Public Sub New(ByVal reportName As String)
        InitializeComponent()
        Me.reportName = reportName
    End Sub

    ''' <summary>
    ''' 明細条件に合うレセプトに公費（公費1の法別番号）のあるものがあれば公費ありの明細、なければ公費なしの明細。
    ''' </summary>
    Public Shared Function ReportNameForMeisai() As String
        ' The KouhiNasi table only holds the filtered rows for this check.
        Dim table As New DumpRpt_KouhiNasiReportDataSet.QryForDumpRpt_meisaiDataTable
        FillMeisai(table)
        For Each row As DataRow In table.Rows
            ' The first row with a non-empty 公費1法別番号 decides. No rows at all gives KouhiNasi.
            If Nz(row("公費1法別番号")) <> "" Then Return "DumpRpt_KouhiAri"
        Next
        Return "DumpRpt_KouhiNasi"
    End Function

    ''' <summary>明細条件に合う QryForDumpRpt_meisai の行を、レセプトの順に table に読む。</summary>
    Public Shared Sub FillMeisai(ByVal table As DataTable)
        Using da As New OleDbDataAdapter("SELECT * FROM " & DataSourceQryforMeisai & " ORDER BY ボリューム通し番号, レセプト通し番号", _
                                         "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            da.Fill(table)
        End Using
        ' table.Select() returns a snapshot array, so rows can be deleted inside the loop.
        ' AcceptChanges then removes them for good, so Rows.Count counts only the kept rows.
        For Each row As DataRow In table.Select()
            If InMeisai(row) <> 1 Then row.Delete()
        Next
        table.AcceptChanges()
    End Sub

    Private Shared Function InMeisai(ByVal row As DataRow) As Integer
        ' Destination 2 uses the check that also takes 県番号 and 主保険保険者番号. The other check takes
        ' 職務上の事由 instead. 公費2法別番号 and 外在入フラグ are passed as they are and may be DBNull.
        If Nz(row("提出先")) = "2" Then
            Return CheckDumpRecordForMeisai_k(row("外在入フラグ"), Nz(row("県番号")), Nz(row("用紙種別")), Nz(row("主保険法別番号")), _
                                              Nz(row("主保険保険者番号")), Nz(row("老人保険法別番号")), Nz(row("公費1法別番号")), row("公費2法別番号"))
        End If
        Return CheckDumpRecordForMeisai(row("外在入フラグ"), Nz(row("用紙種別")), Nz(row("主保険法別番号")), Nz(row("老人保険法別番号")), _
                                        Nz(row("公費1法別番号")), row("公費2法別番号"), row("職務上の事由"))
    End Function

    ''' <summary>空欄（Null）は ""。</summary>
    Private Shared Function Nz(ByVal value As Object) As String
        If IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    Private Sub DumpRptView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim table As DataTable
        Dim title As String = MeisTitle
        If reportName = "DumpRpt_KouhiAri" Then
            Dim ds As New DumpRpt_KouhiAriReportDataSet
            ds.DataTable1.AddDataTable1Row(MeisTitle)
            ' The KouhiAri title is written to DataTable1 and read back through its ReportJouken
            ' column.
            title = ds.DataTable1(0).ReportJouken
            table = ds.QryForDumpRpt_meisai
            ' The flag stays 1 while this viewer is open; FormClosed sets it back to 0.
            G_Rep_KouhiAri = 1
        Else
            table = New DumpRpt_KouhiNasiReportDataSet().QryForDumpRpt_meisai
            G_Rep_KouhiNasi = 1
            For Each column As DataGridViewColumn In DataGridView1.Columns
                If CStr(column.Tag) = "公費" Then column.Visible = False
            Next
        End If
        FillMeisai(table)
        DataGridView1.DataSource = table

        Dim total As Integer = 0
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The first cell gets a 1-based row number from the grid's rows.
            DataGridView1.Rows.Item(i).Cells(0).Value = i + 1
        Next
        For Each row As DataRow In table.Rows
            ' Val of a blank total is 0, so empty 総請求点 values add nothing.
            total += Val(Nz(row("総請求点")))
        Next
        labelTitle.Text = "レセプト内容表示 明細" & title
        ' The header comes from the first row only. With no rows the label keeps its designer
        ' text.
        If table.Rows.Count > 0 Then
            Dim first As DataRow = table.Rows(0)
            labelHeader.Text = ch_ErrorCheckUtil.GetKikanStrForErcheck(Nz(first("提出先"))) & "　" & _
                               ConvFDtoMultiVolume.GetNenTsukiStr(Nz(first("請求年月"))) & "請求分　" & _
                               Nz(first("医療機関コード")) & "　" & Nz(first("医療機関名称"))
        End If
        labelTotal.Text = "件数：" & table.Rows.Count & "件　総請求点：" & total & "点"
    End Sub

    Private Sub DumpRptView_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If reportName = "DumpRpt_KouhiAri" Then
            G_Rep_KouhiAri = 0
        Else
            G_Rep_KouhiNasi = 0
        End If
    End Sub

    Private Sub btnCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCsv.Click
        'CSV出力
        CommonAccessClass.OutputCsvGrid(DataGridView1)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
