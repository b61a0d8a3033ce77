' Shows a message saying zip creation is unavailable, with steps for archiving by hand that use
' the last path segment of the shared OpenArgs. It also loads a Jet table or query into a dataset
' for RecordSelector1. On load, an empty record source defaults to VersionTable, and the
' RecordSource setter runs SetRecordSelector. That method builds the SQL, fills the dataset and
' binds the selector. OpenArgs must be assigned before the form loads, and the close button hands
' the form's name to CommonAccessClass.CloseForm.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Public Class kenshinMessage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty string means no source was set yet, and Load then falls back to VersionTable.
    ''' </summary>
    Dim RecordSourceString As String = ""
    Dim FilterString As String = ""
    Dim OrderByString As String = ""
    Dim CurrentRow As System.Data.DataRow

    ''' <summary>
    ''' Shared by every instance of the form, so it holds whatever path was assigned last before
    ''' Load runs.
    ''' </summary>
    Public Shared OpenArgs As String
    Dim Msg As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub kenshinMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If RecordSourceString = "" Then
            RecordSource = "VersionTable"
        End If
        ' Late-bound FileSystemObject; GetFileName returns only the final segment, so "C:\drs\ABC"
        ' yields "ABC" and the zip name "ABC.zip".
        Dim FSO
        FSO = CreateObject("Scripting.FileSystemObject")
        ' Built here and shown in the label; GotFocus sets it again.
        Msg = "zipファイル作成機能が利用できません。WindowsXP上で実行してください。" & vbCrLf & vbCrLf & _
            "手動でアーカイブファイルを作成する場合は" & vbCrLf & "(1)ｄｒｓフォルダの下の「" & FSO.GetFileName(OpenArgs) & _
            "」というフォルダをアーカイブしてください。" & vbCrLf & _
            "(2)アーカイブファイル名は「" & FSO.GetFileName(OpenArgs) & ".zip」にしてください。" & vbCrLf
        ラベル63.Text = Msg
    End Sub

    Property RecordSource() As String
        Get
            Return RecordSourceString
        End Get
        Set(ByVal Value As String)
            RecordSourceString = Value
            ' Assigning the property reloads the dataset at once.
            SetRecordSelector()
        End Set
    End Property
    '****************************************************************************************************************
    '***フィルタの設定
    '****************************************************************************************************************
    Property Filter() As String
        Get
            Filter = FilterString
        End Get
        Set(ByVal Value As String)
            ' Storing a filter does not reload; it takes effect at the next SetRecordSelector
            ' call.
            FilterString = Value
        End Set
    End Property
    '****************************************************************************************************************
    '***オーダー条件の設定
    '****************************************************************************************************************
    Property OrderBy() As String
        Get
            OrderBy = OrderByString
        End Get
        Set(ByVal Value As String)
            ' Like Filter, this only applies at the next SetRecordSelector call.
            OrderByString = Value
        End Set
    End Property
    '****************************************************************************************************************
    '***Requery　フォームにRequeryメソッドがないので、代わりに作成
    '****************************************************************************************************************
    Private Sub Requery()
        SetRecordSelector()
    End Sub
    '****************************************************************************************************************
    '***SetRecordSelector
    '****************************************************************************************************************
    Private Sub SetRecordSelector()
        Dim con As New OleDbConnection      '接続オブジェクト
        Dim cmd As New OleDbCommand         'コマンドオブジェクト
        Dim dad As New OleDbDataAdapter     'データアダプタオブジェクト
        Dim cmb As New OleDbCommandBuilder(dad)
        Dim constr As String                '接続文字列
        Dim sqlstr As String                'SQL文文字列
        '***** データの読み込み準備 *****
        '----- 接続文字列 -----
        constr = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=0;" & _
        "Jet OLEDB:Database Password=;Data Source=""\drs\WIN3\RECDN2KH.MDB""" & _
        ";Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";" & _
        "Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;" & _
        "Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;" & _
        "Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"
        ' The connection is never opened here; Fill opens it and the Finally block closes it.
        con.ConnectionString = constr

        ' Only strings longer than six characters are checked for a leading "select" and used
        ' as-is; anything else is treated as a table name, so "VersionTable" becomes "Select *
        ' from VersionTable".
        If RecordSourceString.Length > 6 Then
            If RecordSourceString.Substring(0, 6).ToLower = "select" Then
                sqlstr = RecordSourceString
            Else
                sqlstr = "Select * from " & RecordSourceString
            End If
        Else
            sqlstr = "Select * from " & RecordSourceString
        End If

        ' If the SQL already has a " where " clause, the filter is joined with " and "; otherwise
        ' a new Where clause is added, e.g. filter "ID=1" gives "Select * from T Where ID=1".
        If sqlstr.ToLower.IndexOf(" where ") <> -1 And FilterString <> "" Then
            sqlstr = sqlstr & " and " & FilterString
        ElseIf FilterString <> "" Then
            sqlstr = sqlstr & " Where " & FilterString
        End If
        ' An existing order clause is cut off and replaced, so "Select * from T order by A" with
        ' OrderBy "B" becomes "Select * from T Order by B".
        If sqlstr.ToLower.IndexOf(" order by ") <> -1 And OrderByString <> "" Then
            sqlstr = sqlstr.Substring(0, sqlstr.ToLower.IndexOf(" order by ")) & " Order by " & OrderByString
        ElseIf OrderByString <> "" Then
            sqlstr = sqlstr & " Order by " & OrderByString
        End If

        cmd.CommandText = sqlstr
        cmd.Connection = con
        dad.SelectCommand = cmd
        ' A failed fill shows the full exception in a message box, and the selector is still bound
        ' to whatever the dataset holds.
        Try
            'データセットにデータを読み込む
            dad.Fill(kenshinMessageDataSet1, "kenshinMessageDataSet")
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            con.Close()
        End Try
        ' The adapter passed here carries the command builder made above, which generates the
        ' insert, update and delete commands the selector needs for editing and new rows.
        RecordSelector1.DataSetSorce = kenshinMessageDataSet1
        RecordSelector1.TableName = "kenshinMessageDataSet"
        RecordSelector1.DataAdapter = dad
        RecordSelector1.AllowDBEdit = True
        RecordSelector1.AllowNew = True
    End Sub
    '****************************************************************************************************************
    '***RecordSelector1_AfterPositionChange
    '****************************************************************************************************************
    Private Sub RecordSelector1_AfterPositionChange(ByVal sender As Object, ByVal Row As System.Data.DataRow) Handles RecordSelector1.AfterPositionChange
        ' Keeps the row the selector last reported as current.
        CurrentRow = Row
    End Sub

    ''' <summary>
    ''' Shows the message again each time the form regains focus.
    ''' </summary>
    Private Sub Form_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ラベル63.Text = Msg
    End Sub

    Private Sub コマンド62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コマンド62.Click
        ' Closes the form by its name through the shared helper.
        CommonAccessClass.CloseForm(Me.Name)
    End Sub
End Class
