''' <summary>
''' Loads the make-FD error log table into the grid, numbers its rows and shows the first recorded
''' addtime as the FD creation time. Both buttons export the grid to CSV: one through OutputCsvGrid,
''' the other writes report2.csv in the current directory and opens it, reporting the saved path
''' when no program can open it. GetGrid exposes the grid to other code.
''' </summary>
Public Class ReportViewMakeFD

    Private Sub ReportViewMakeFD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ErLogTbl_makeFD2TableAdapter.Fill(Me.Report1.ErLogTbl_makeFD2)
        ' Mono の BindingSource は DataMember を捨ててデータセットそのものを一行として見せるので、読み込んだ表に直接つなぐ
        Me.DataGridView1.DataSource = Me.Report1.ErLogTbl_makeFD2

        '行番号設定
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Numbering is one-based, so the third grid row shows 3.
            DataGridView1.Rows.Item(i).Cells(0).Value = i + 1
        Next

        'addtime（FD作成時刻設定）
        Dim string_addtime As String
        Dim row As System.Data.DataRow
        string_addtime = ""
        For i As Integer = 0 To Report1.ErLogTbl_makeFD2.Rows.Count - 1
            row = Report1.ErLogTbl_makeFD2.Rows(i)
            ' Keeps the first non-null addtime, so an empty table or all-null column leaves only
            ' the label prefix.
            If string_addtime = "" And row.Item("addtime") IsNot DBNull.Value Then
                string_addtime = CStr(row.Item("addtime"))
            End If
            If string_addtime <> "" Then
                Exit For
            End If
        Next
        labelTime.Text = "FD作成時刻：" & string_addtime
    End Sub

    Private Sub btnCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCsv.Click
        'CSV出力
        CommonAccessClass.OutputCsvGrid(DataGridView1)
    End Sub

    Public Function GetGrid() As DataGridView
        Return DataGridView1
    End Function

    Private Sub btnSaveOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveOpen.Click
        'CSV出力
        CommonAccessClass.OutputCsvGridCore(DataGridView1, "report2.csv")

        'CSVファイルを開く
        Try
        ' The relative name resolves against the current directory, matching the file written
        ' above.
        System.Diagnostics.Process.Start("report2.csv")
        Catch ex As System.ComponentModel.Win32Exception
            ' CSV を開くプログラムが決まっていない（Linux で xdg-open がない）ときは保存先を知らせる
            MsgBox(System.IO.Path.GetFullPath("report2.csv") & " に保存しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

End Class
