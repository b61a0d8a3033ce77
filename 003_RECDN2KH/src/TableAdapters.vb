Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' 型付きデータセットの TableAdapter が表を読み込む共通の処理（接続は My.Settings の recdn2kh.mdb）。
''' </summary>
Friend Module TableAdapterCore
    ''' <summary>
    ''' Every adapter below reads through this method, so each Fill call runs its own SELECT on its
    ''' own connection.
    ''' </summary>
    Friend Function FillTable(ByVal table As DataTable, ByVal sql As String, ByVal clearBeforeFill As Boolean) As Integer
        ' When clearBeforeFill is False, rows are added to the existing ones. Rows that match a
        ' primary key are refreshed instead.
        If clearBeforeFill Then
            table.Clear()
        End If
        ' Fill opens and closes the connection itself, and Using disposes the adapter even when
        ' Fill throws.
        Using adapter As New OleDbDataAdapter(sql, My.Settings.RECDN2KHConnectionString)
            Return adapter.Fill(table)
        End Using
    End Function
End Module

Namespace KenshinReportTableAdapters
    ''' <summary>特定健診・保健指導 XML のエラー一覧（表 kenshin_ErrorLogTbl）。</summary>
    Partial Public Class kenshin_ErrorLogTblTableAdapter
        ''' <summary>
        ''' This defaults to True, so calling Fill again replaces the table's rows instead of adding
        ''' to them.
        ''' </summary>
        Public Property ClearBeforeFill() As Boolean = True

        ''' <summary>読み込む行の条件（Access の WHERE 句の中身）。空ならすべての行。</summary>
        Public Property WhereCondition() As String = ""

        Public Function Fill(ByVal dataTable As KenshinReport.kenshin_ErrorLogTblDataTable) As Integer
            Dim sql As String = "SELECT ID, 保険者番号, 患者番号, 患者氏名, エラー内容, ユーザー対処方法 FROM kenshin_ErrorLogTbl"
            ' WhereCondition is appended as raw SQL text, so it must be a complete Access
            ' condition on the selected columns.
            If WhereCondition <> "" Then
                sql = sql & " WHERE " & WhereCondition
            End If
            ' ORDER BY follows the optional WHERE clause, so rows come back in ID order either
            ' way.
            Return TableAdapterCore.FillTable(dataTable, sql & " ORDER BY ID", ClearBeforeFill)
        End Function
    End Class
End Namespace

Namespace RECDN2KHDataSetTableAdapters
    ''' <summary>レセ電算請求データチェックの結果（表 ch_ErrorLogTbl）と、そのチェックルール（表 ch_receUKE_rule）。</summary>
    Partial Public Class DataTable1TableAdapter
        Public Property ClearBeforeFill() As Boolean = True

        Public Function Fill(ByVal dataTable As RECDN2KHDataSet.DataTable1DataTable) As Integer
            ' The LEFT JOIN keeps every error row even when its rule_no has no match in
            ' ch_receUKE_rule. Such rows get DBNull for チェックルール and ユーザー対処方法.
            Dim count As Integer = TableAdapterCore.FillTable(dataTable, _
                "SELECT e.用紙種別, e.カウンタ, e.患者番号, e.患者氏名, e.レコード識別情報, e.項目番号, e.rule_no, " & _
                "r.チェックルール, r.ユーザー対処方法, e.請求年月, e.診療年月, e.提出先, e.エラー原因 " & _
                "FROM ch_ErrorLogTbl AS e LEFT JOIN ch_receUKE_rule AS r ON e.rule_no = r.rule_no ORDER BY e.カウンタ", _
                ClearBeforeFill)
            ' The combined column is not selected, so it is filled here and must exist in
            ' DataTable1's schema. A null part becomes "", so a rule with no cause gives the rule
            ' text alone.
            For Each row As DataRow In dataTable.Rows
                row("チェックルールと原因") = CStr(If(IsDBNull(row("チェックルール")), "", row("チェックルール"))) & _
                    CStr(If(IsDBNull(row("エラー原因")), "", row("エラー原因")))
            Next
            ' The count comes from Fill and does not change with the loop.
            Return count
        End Function
    End Class
End Namespace

Namespace Report1TableAdapters
    ''' <summary>レセ電算ファイル作成時に直した箇所の一覧（表 ErLogTbl_makeFD2）。</summary>
    Partial Public Class ErLogTbl_makeFD2TableAdapter
        Public Property ClearBeforeFill() As Boolean = True

        Public Function Fill(ByVal dataTable As Report1.ErLogTbl_makeFD2DataTable) As Integer
            ' There is no ORDER BY, so the row order is whatever Access returns.
            Return TableAdapterCore.FillTable(dataTable, _
                "SELECT rule_no, 内容1, 内容2, 内容3, addtime FROM ErLogTbl_makeFD2", ClearBeforeFill)
        End Function
    End Class
End Namespace

Namespace ch_receUKE_ruleRptReportDataSetTableAdapters
    ''' <summary>レセ電算請求データチェックのチェックルール（表 ch_receUKE_rule）、重要度フラグの順。</summary>
    Partial Public Class ch_receUKE_ruleTableAdapter
        Public Property ClearBeforeFill() As Boolean = True

        Public Function Fill(ByVal dataTable As ch_receUKE_ruleRptReportDataSet.ch_receUKE_ruleDataTable) As Integer
            ' Rows sort by 重要度フラグ first, and rule_no orders rules within the same flag.
            Return TableAdapterCore.FillTable(dataTable, _
                "SELECT rule_no, レコード識別情報, 項目番号, チェックルール, ユーザー対処方法, 重要度, 重要度フラグ " & _
                "FROM ch_receUKE_rule ORDER BY 重要度フラグ, rule_no", ClearBeforeFill)
        End Function
    End Class
End Namespace
