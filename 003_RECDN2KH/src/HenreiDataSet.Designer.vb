Option Strict Off
Option Explicit On

''' <summary>
''' 返戻一覧（HenreiForm）の型付きデータセット。表 Henrei は recdn2kh.mdb の表 Henrei の列を持つ。
''' </summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class HenreiDataSet
    Inherits Global.System.Data.DataSet

    Private ReadOnly tableHenrei As HenreiDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "HenreiDataSet"
        tableHenrei = New HenreiDataTable
        Me.Tables.Add(tableHenrei)
    End Sub

    Public ReadOnly Property Henrei() As HenreiDataTable
        Get
            Return tableHenrei
        End Get
    End Property

    ''' <summary>再請求、患者氏名、患者番号、返戻月、診療月、保険者番号、返戻理由。</summary>
    Partial Public Class HenreiDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("Henrei")
            For Each name As String In New String() {"FLAG", "PNAME", "PIDNUM", "HRMONTH", "SIMONTH", "HOKENSHA", "HREASON"}
                Me.Columns.Add(name, GetType(String))
            Next
        End Sub
    End Class
End Class

Namespace HenreiDataSetTableAdapters
    ''' <summary>表 Henrei を HenreiDataSet.Henrei に読み込む。</summary>
    Partial Public Class HenreiTableAdapter
        Public Property ClearBeforeFill() As Boolean = True

        Public Function Fill(ByVal dataTable As HenreiDataSet.HenreiDataTable) As Integer
            Return TableAdapterCore.FillTable(dataTable, _
                "SELECT FLAG, PNAME, PIDNUM, HRMONTH, SIMONTH, HOKENSHA, HREASON FROM Henrei", ClearBeforeFill)
        End Function
    End Class
End Namespace
