Imports System.Data.OleDb

''' <summary>
''' バージョン情報：表 VersionTable の行（レセ電算ファイル作成と各取り込みの更新日・バージョン・更新者）を
''' 示す。下のレコードセレクタで行を移る。閉じるとメニューに戻る。
''' </summary>
Public Class VersionFrm

    Private Sub VersionFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection uses a fixed Jet path, not My.Settings. Fill opens and closes it.
        Dim dad As New OleDbDataAdapter("Select * from VersionTable", _
            New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"))
        ' The rows go into a table named "VersionFrmDataSet", which is the name TableName refers
        ' to below.
        dad.Fill(VersionFrmDataSet1, "VersionFrmDataSet")

        ' 表示だけなので、行の追加・削除・書き戻しはさせない。
        RecordSelector1.AllowDBEdit = False
        RecordSelector1.AllowNew = False
        RecordSelector1.AllowDelete = False
        RecordSelector1.DataAdapter = dad
        RecordSelector1.DataSetSorce = VersionFrmDataSet1
        ' This name must match the table name passed to Fill, or the selector finds no rows.
        RecordSelector1.TableName = "VersionFrmDataSet"
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' This form closes before FDmenu is reopened.
        CommonAccessClass.CloseForm(Me.Name)
        CommonAccessClass.OpenForm("FDmenu", "", "", 2, "")
    End Sub
End Class
