''' <summary>
''' レポート「ch_receUKE_ruleRpt」：レセ電算請求データチェックが当てるチェックルールの一覧（表 ch_receUKE_rule）。
''' 重要度フラグの順に並べる（ch_receUKE_rule_inputform の「レポートに表示する優先順位」）。
''' </summary>
Public Class ch_receUKE_ruleReportView
    Private Sub ch_receUKE_ruleReportView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The rule rows are loaded into the dataset before the grid is bound to that table.
        Me.Ch_receUKE_ruleTableAdapter.Fill(Me.Ch_receUKE_ruleRptReportDataSet.ch_receUKE_rule)
        Me.DataGridView1.DataSource = Me.Ch_receUKE_ruleRptReportDataSet.ch_receUKE_rule
    End Sub

    Private Sub btnCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCsv.Click
        ' Exports the grid as CSV, so the output follows the grid's current rows and columns.
        Call CommonAccessClass.OutputCsvGrid(Me.DataGridView1)
    End Sub
End Class
