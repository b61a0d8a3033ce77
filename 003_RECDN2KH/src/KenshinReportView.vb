''' <summary>
''' On load, fills the error log table from its adapter and binds it to the grid, then writes a
''' 1-based running number into each row's first cell. The CSV button exports that same grid.
''' </summary>
Public Class KenshinReportView
    Private Sub KenshinReportView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Kenshin_ErrorLogTblTableAdapter.Fill(Me.KenshinReport.kenshin_ErrorLogTbl)
        Me.DataGridView1.DataSource = Me.KenshinReport.kenshin_ErrorLogTbl
        '通番を入れる
        Dim i As Integer
        For i = 0 To Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.Rows(i).Cells(0).Value = i + 1
        Next
    End Sub

    Private Sub btnCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCsv.Click
        Call CommonAccessClass.OutputCsvGrid(Me.DataGridView1)
    End Sub
End Class
