' Loads the report table into a grid, numbers its rows, and builds a heading from the first
' non-null treatment month, billing month and submission target in the table. Two buttons export
' the grid as CSV: one through the shared helper, and one to a fixed file name that is then
' opened.
Imports Microsoft.VisualBasic.FileIO

Public Class ReportView

    Private Sub ReportView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DataTable1TableAdapter.Fill(Me.RECDN2KHDataSet.DataTable1)

        Dim r As Integer
        ' Writes a 1-based sequence number into each grid row's first cell, so row index 0 shows
        ' 1.
        For r = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(r).Cells(0).Value = r + 1
        Next


        Dim i As Integer

        Dim dr As DataRow

        Dim NinenTsuki As String = ""
        Dim SNinenTsuki As String = ""
        Dim TeishutsuSaki As String = ""

        ' Each value comes from the first row where its column isn't null, and later rows never
        ' overwrite it. The loop stops early once all three are found.
        For i = 0 To Me.RECDN2KHDataSet.DataTable1.Rows.Count - 1
            dr = Me.RECDN2KHDataSet.DataTable1.Rows(i)

            If NinenTsuki = "" And dr.Item("診療年月") IsNot DBNull.Value Then
                NinenTsuki = GetNenTsukiStr(dr.Item("診療年月"))
            End If

            If SNinenTsuki = "" And dr.Item("請求年月") IsNot DBNull.Value Then
                SNinenTsuki = GetNenTsukiStr(dr.Item("請求年月"))
            End If

            If TeishutsuSaki = "" And dr.Item("提出先") IsNot DBNull.Value Then
                TeishutsuSaki = GetKikanStrForErcheck(dr.Item("提出先"))
            End If

            If Not NinenTsuki = "" And Not SNinenTsuki = "" And Not TeishutsuSaki = "" Then
                Exit For
            End If
        Next


        ' A column that is null in every row leaves its part empty, so only the fixed suffix text
        ' shows for it.
        labelView.Text = NinenTsuki & "診療　" & SNinenTsuki & "請求　" & TeishutsuSaki & "分"


    End Sub

    Private Sub btnCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCsv.Click
        CommonAccessClass.OutputCsvGrid(DataGridView1)
    End Sub

    Public Function GetGrid() As DataGridView
        Return DataGridView1
    End Function

    Private Sub btnSaveOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveOpen.Click
        CommonAccessClass.OutputCsvGridCore(DataGridView1, "report1.csv")
        ' Opens the relative file name against the process's current directory with the shell's
        ' default handler for that file type.
        System.Diagnostics.Process.Start("report1.csv")
    End Sub
End Class
