''' <summary>
''' Edits rows of the ch_receUKE_rule table through a record-selector control bound to a dataset,
''' with three combo boxes offering fixed lists for the record identifier, the importance and the
''' processing level. Setting RecordSource builds a SELECT statement from RecordSource, Filter and
''' OrderBy, fills the dataset and hands the dataset, table name and adapter to RecordSelector1.
''' Filter and OrderBy only store text, so they must be set before RecordSource (or before Requery)
''' to affect the query. The record selector's position changes are tracked in CurrentRow.
''' </summary>
Public Class ch_receUKE_rule_inputform

    Private Sub ch_receUKE_rule_inputform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When a caller has already set RecordSource before the form loads, its setter has queried
        ' already, so the default table is only loaded when nothing was set.
        If RecordSourceString = "" Then RecordSource = "ch_receUKE_rule"

        'レコード識別情報
        'コンボボックス設定用Arraylistを作成
        Dim Arraylist1 As New ArrayList
        ' Each entry passes the same text as its display text and as its single list value, and
        ' the combo uses DisplayData for display and ListData1 for its value.
        Arraylist1.Add(New ItemListData("YK", New String() {"YK"}))
        Arraylist1.Add(New ItemListData("RE", New String() {"RE"}))
        Arraylist1.Add(New ItemListData("HO", New String() {"HO"}))
        Arraylist1.Add(New ItemListData("RO", New String() {"RO"}))
        Arraylist1.Add(New ItemListData("KO", New String() {"KO"}))
        Arraylist1.Add(New ItemListData("SH", New String() {"SH"}))
        Arraylist1.Add(New ItemListData("CZ", New String() {"CZ"}))
        Arraylist1.Add(New ItemListData("IY", New String() {"IY"}))
        Arraylist1.Add(New ItemListData("TO", New String() {"TO"}))
        Arraylist1.Add(New ItemListData("CO", New String() {"CO"}))
        Arraylist1.Add(New ItemListData("TK", New String() {"TK"}))
        Arraylist1.Add(New ItemListData("KI", New String() {"KI"}))
        Arraylist1.Add(New ItemListData("GO", New String() {"GO"}))
        コンボ23.DataSource = Arraylist1
        コンボ23.DisplayMember = "DisplayData"
        コンボ23.ValueMember = "ListData1"

        '重要度
        Dim Arraylist2 As New ArrayList
        Arraylist2.Add(New ItemListData("高(ユーザーによる修正が可能)", New String() {"高(ユーザーによる修正が可能)"}))
        Arraylist2.Add(New ItemListData("中(ユーザーによる修正が可能)", New String() {"中(ユーザーによる修正が可能)"}))
        Arraylist2.Add(New ItemListData("高(ユーザーによる修正が不可能)", New String() {"高(ユーザーによる修正が不可能)"}))
        Arraylist2.Add(New ItemListData("中(ユーザーによる修正が不可能)", New String() {"中(ユーザーによる修正が不可能)"}))
        コンボ25.DataSource = Arraylist2
        コンボ25.DisplayMember = "DisplayData"
        コンボ25.ValueMember = "ListData1"
        '処理レベル
        Dim Arraylist3 As New ArrayList
        Arraylist3.Add(New ItemListData("L1", New String() {"L1"}))
        Arraylist3.Add(New ItemListData("L2", New String() {"L2"}))
        Arraylist3.Add(New ItemListData("L3", New String() {"L3"}))
        Arraylist3.Add(New ItemListData("L4", New String() {"L4"}))
        コンボ47.DataSource = Arraylist3
        コンボ47.DisplayMember = "DisplayData"
        コンボ47.ValueMember = "ListData1"

    End Sub

    ''' <summary>
    ''' An empty value makes the form fall back to the default table on load.
    ''' </summary>
    Private RecordSourceString As String = ""

    Public Property RecordSource() As String
        Get
            Return RecordSourceString
        End Get

        Set(ByVal Value As String)
            ' Every assignment re-runs the query, even when the value is unchanged.
            RecordSourceString = Value
            '	DataBindings's control value set
            SetRecordSelector()
        End Set

    End Property


    Private FilterString As String = ""

    Public Property Filter() As String
        Get
            Return FilterString
        End Get

        Set(ByVal Value As String)
            ' Stored only; the query is not rebuilt until SetRecordSelector runs again.
            FilterString = Value
        End Set

    End Property


    Private OrderByString As String = ""

    Public Property OrderBy() As String
        Get
            Return OrderByString
        End Get

        Set(ByVal Value As String)
            ' Stored only, like Filter; takes effect at the next query.
            OrderByString = Value
        End Set

    End Property

    Private Sub Requery()
        SetRecordSelector()

    End Sub

    Private Sub SetRecordSelector()
        'connect

        Dim Cnct As New System.Data.OleDb.OleDbConnection
            Dim Comm As New System.Data.OleDb.OleDbCommand
            Dim CnctString As String
            Dim Adp As New System.Data.OleDb.OleDbDataAdapter
            ' The command builder derives insert, update and delete commands from the adapter's
            ' select, so the adapter given to the record selector can write edits back.
            Dim Cbr As New System.Data.OleDb.OleDbCommandBuilder(Adp)


            ' Jet OLE DB connection to an Access database file.
            CnctString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=0;Jet OLEDB:Database Password=;Data Source=""\drs\WIN3\RECDN2KH.MDB"";Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"
            Cnct.ConnectionString = CnctString

            Dim SelectSentence As String


            'Select sentence.
            If RecordSourceString.Length > 6 Then
                If RecordSourceString.Substring(0, 6).ToLower() = "select" Then
                    SelectSentence = RecordSourceString
                Else
                    SelectSentence = "Select * from " & RecordSourceString
                End If
            Else
                SelectSentence = "Select * from " & RecordSourceString
            End If

            'append where
            Dim OrderPos As Integer = SelectSentence.ToLower().IndexOf(" order by ")
            Dim OrderPart As String = ""
            ' With a filter, an existing ORDER BY tail is cut off so the condition lands before it
            ' and is reattached afterwards.
            If OrderPos <> -1 And FilterString <> "" Then
                OrderPart = SelectSentence.Substring(OrderPos)
                SelectSentence = SelectSentence.Substring(0, OrderPos)
            End If
            ' Example: source "ch_receUKE_rule", Filter "a=1", OrderBy "b" gives "Select * from
            ' ch_receUKE_rule Where a=1 Order by b"; if the statement already has a WHERE, " and
            ' a=1" is appended instead.
            If SelectSentence.ToLower().IndexOf(" where ") <> -1 And FilterString <> "" Then
                SelectSentence = SelectSentence & " and " & FilterString
            ElseIf FilterString <> "" Then
                SelectSentence = SelectSentence & " Where " & FilterString
            End If
            SelectSentence = SelectSentence & OrderPart

            'append sort sentence.
            If SelectSentence.ToLower().IndexOf(" order by ") <> -1 And OrderByString <> "" Then
                ' A non-empty OrderBy replaces any existing ORDER BY clause entirely rather than
                ' adding to it.
                SelectSentence = SelectSentence.Substring(0, SelectSentence.ToLower().IndexOf(" order by ")) & " Order by " & OrderByString
            ElseIf OrderByString <> "" Then
                SelectSentence = SelectSentence & " Order by " & OrderByString
            End If
            Comm.CommandText = SelectSentence


            'select
            Comm.Connection = Cnct
            Adp.SelectCommand = Comm

            Try
                ' Fill opens and closes the connection itself; on failure the error text is shown
                ' and the record selector is still wired to the dataset.
                Adp.Fill(Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet")
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                Cnct.Close()
            End Try

            'Set RecordSelector
            Me.RecordSelector1.DataSetSorce = ch_receUKE_rule_inputformDataSet1
            Me.RecordSelector1.TableName = "ch_receUKE_rule_inputformDataSet"
            Me.RecordSelector1.DataAdapter = Adp
            Me.RecordSelector1.AllowDBEdit = True
            Me.RecordSelector1.AllowNew = True
    End Sub


    Private CurrentRow As DataRow
    Private Sub RecordSelector1_AfterPositionChange(ByVal sender As Object, ByVal Row As System.Data.DataRow) Handles RecordSelector1.AfterPositionChange
        ' Keeps the row the record selector most recently moved to.
        CurrentRow = Row
    End Sub

End Class
