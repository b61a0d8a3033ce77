''' <summary>
''' Lets a user step through the rows of one table in a bound DataSet through the form's
''' BindingContext, using first, previous, next, last, new, delete and undo buttons and a typed
''' position box. Before a move it raises BeforePositionChange, and a handler can set nRes to 1 to
''' cancel. The buttons then call UpdateDatasetCheck, which either writes pending edits through the
''' adapter or discards the current edit, before Position changes. PositionChanged then refreshes
''' the buttons, the count label and the position box, and raises AfterPositionChange with the
''' current row. Nothing is refreshed until both DataSetSorce and TableName are set, and a table
''' with no rows gets a new row added at once.
''' </summary>
Public Class RecordSelector
    Inherits System.Windows.Forms.UserControl

    'イベントの定義
    '正常処理
    Public Event BeforePositionChange(ByVal sender As Object, ByRef nRes As Integer)
    ''' <summary>
    ''' Carries the current row, or Nothing when the binding has no position (Position below 0).
    ''' </summary>
    Public Event AfterPositionChange(ByVal sender As Object, ByVal Row As DataRow)

    '変数定義
    Dim IsAllowNew As Boolean = True                    '新規追加ボタンが押すことができますかどうか
    Dim IsAllowDelete As Boolean = True                 '削除ボタンが押すことができますかどうか
    Dim IsAllowDBEdit As Boolean = True                 'データベース更新可能かどうか
    ''' <summary>
    ''' Set only by btnNew_Click after a row is added, and cleared by navigation. btnDelete_Click
    ''' reads it to roll back the unsaved row with RejectChanges instead of removing the current
    ''' row.
    ''' </summary>
    Dim IsNew As Boolean = False                        '現在在は新規追加状態かどうか
    Dim ds As DataSet                                   'データセット
    ''' <summary>
    ''' UpdateDataSet writes through whatever adapter is held here, so it is replaced through
    ''' DataAdapter when database writes are wanted.
    ''' </summary>
    Dim dataAP As System.Data.OleDb.OleDbDataAdapter = New System.Data. _
                                OleDb.OleDbDataAdapter()
    Dim TableNameString As String = ""                  'テーブルの名前

#Region "生成されたコード"

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

#Region "プロパティ"

    Public Property AllowDBEdit() As Boolean
        '更新禁止を設定しているかどうかを戻る
        Get
            Return IsAllowDBEdit
        End Get
        '更新禁止を設定する
        Set(ByVal Value As Boolean)
            IsAllowDBEdit = Value
        End Set
    End Property

    Public Property AllowNew() As Boolean
        Get
            Return IsAllowNew
        End Get
        Set(ByVal Value As Boolean)
            IsAllowNew = Value
            ' Refreshes the buttons so the new setting shows at once. This does nothing until the
            ' data set and the table name are both set.
            Call PositionChanged()
        End Set
    End Property

    Public Property AllowDelete() As Boolean
        Get
            Return IsAllowDelete
        End Get
        Set(ByVal Value As Boolean)
            IsAllowDelete = Value
            Call PositionChanged()
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return TableNameString
        End Get
        Set(ByVal Value As String)
            TableNameString = Value
            Call PositionChanged()
        End Set
    End Property

    Public Property DataAdapter() As OleDb.OleDbDataAdapter
        Get
            Return dataAP
        End Get
        Set(ByVal Value As OleDb.OleDbDataAdapter)
            dataAP = Value
        End Set
    End Property

    Public Property DataSetSorce() As DataSet
        Get
            Return ds
        End Get
        Set(ByVal Value As DataSet)
            ds = Value
            ' Assigning the data set reads the position again, and if the table has no rows it
            ' adds one through btnNew_Click.
            Call PositionChanged()
        End Set
    End Property

#End Region

#Region "イベントの処理"

    '最初のレコードへ移動 ↓↓↓↓↓
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click

        Dim nRes As Integer = 0

        IsNew = False
        '最初のレコードに移動前のイベント
        RaiseEvent BeforePositionChange(Me, nRes)

        ' Any value other than 1 lets the move go on. IsNew was already cleared, so a cancelled
        ' move still leaves new-row state.
        If nRes = 1 Then Exit Sub

        If UpdateDatasetCheck() = True Then
            ' UpdateDatasetCheck returns False only after a failed database write; the move is
            ' skipped and the edits are already rolled back.
            BindingContext(ds, TableNameString).Position = 0
            Call PositionChanged()
        End If

    End Sub

    '前のレコードへ移動 ↓↓↓↓↓
    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click

        Dim nRes As Integer = 0

        IsNew = False
        '前のレコードに移動前のイベント
        RaiseEvent BeforePositionChange(Me, nRes)

        If nRes = 1 Then Exit Sub

        If UpdateDatasetCheck() = True Then

            BindingContext(ds, TableNameString).Position -= 1
            Call PositionChanged()

        End If

    End Sub

    '次のレコードへ移動 ↓↓↓↓↓
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Dim nRes As Integer = 0

        IsNew = False
        '次のレコードに移動前のイベント
        RaiseEvent BeforePositionChange(Me, nRes)

        If nRes = 1 Then Exit Sub

        If UpdateDatasetCheck() = True Then

            BindingContext(ds, TableNameString).Position += 1
            Call PositionChanged()

        End If

    End Sub

    '最後のレコードへ移動 ↓↓↓↓↓
    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click

        Dim nRes As Integer = 0

        IsNew = False
        '最後のレコードに移動前のイベント
        RaiseEvent BeforePositionChange(Me, nRes)

        If nRes = 1 Then Exit Sub

        If UpdateDatasetCheck() = True Then

            ' The last index is one less than the row count, e.g. 10 rows give Position 9.
            BindingContext(ds, TableNameString).Position = ds.Tables(TableNameString).Rows.Count - 1
            Call PositionChanged()

        End If
    End Sub

    '新規レコード ↓↓↓↓↓
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click

        If UpdateDatasetCheck() = True Then

            Try
                ' The first EndCurrentEdit pushes any pending edit into its row. AddNew appends a
                ' blank row and moves to it, and the second EndCurrentEdit commits that row into
                ' the table so the counts include it.
                BindingContext(ds, TableNameString).EndCurrentEdit()
                BindingContext(ds, TableNameString).AddNew()
                BindingContext(ds, TableNameString).EndCurrentEdit()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, "エラー")
                Exit Sub
            End Try

            Dim nRes As Integer = 0
            '新規レコードに移動前のイベント
            RaiseEvent BeforePositionChange(Me, nRes)

            '移動しない場合
            If nRes = 1 Then
                ' RejectChanges undoes every change in the data set not yet accepted, which takes
                ' the just-added row out again.
                ds.RejectChanges()
                Exit Sub
            End If

            IsNew = True
            Call PositionChanged()

        End If

    End Sub

    'レコード削除 ↓↓↓↓↓
    Private Sub btnDelete_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim nRes As Integer = 0
        '記録削除前のイベント
        RaiseEvent BeforePositionChange(Me, nRes)

        If nRes = 1 Then Exit Sub

        ' A row just added by btnNew_Click exists only in memory, so it is rolled back instead of
        ' being removed and written.
        If IsNew Then
            ds.RejectChanges()
            IsNew = False
            If BindingContext(ds, TableNameString).Count > 0 Then
                Call PositionChanged()
            End If
        Else
            If UpdateDatasetCheck() = True Then
                If BindingContext(ds, TableNameString).Count > 0 Then
                    ' The removal is written to the database by the next UpdateDatasetCheck made
                    ' while AllowDBEdit is True.
                    BindingContext(ds, TableNameString).RemoveAt( _
                        BindingContext(ds, TableNameString).Position)
                    Call PositionChanged()
                End If
            End If
        End If

    End Sub

    '編集取り消し ↓↓↓↓↓
    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        Dim drTemp As DataRow
        BindingContext(ds, TableNameString).CancelCurrentEdit()
        ' After CancelCurrentEdit restores the row's earlier values, the row is raised again so
        ' the host can redraw it.
        If BindingContext(ds, TableNameString).Position >= 0 Then drTemp = CType(BindingContext(ds, TableNameString).Current, DataRowView).Row

        RaiseEvent AfterPositionChange(Me, drTemp)
    End Sub

    '位置を設定する ↓↓↓↓↓
    Private Sub PositionChanged()
        ' Returning here until both values are set lets the properties be assigned in any order.
        If IsNothing(ds) = True Or TableNameString = "" Then Exit Sub

        ' btnNew_Click comes back here with one row. If that row is vetoed, it is rejected and
        ' nothing is refreshed.
        If ds.Tables(TableNameString).Rows.Count = 0 Then   'データを一件もない場合
            Call btnNew_Click(btnNew, EventArgs.Empty)
            Exit Sub
        End If

        ' With 3 rows at Position 2, Previous is enabled and Next is disabled; a single row
        ' disables both.
        If BindingContext(ds, TableNameString).Position = 0 Then    '先頭のレコードだと
            btnPrev.Enabled = False
        Else
            btnPrev.Enabled = True
        End If

        If BindingContext(ds, TableNameString).Position = BindingContext(ds, TableNameString).Count - 1 Then    '最後のレコードだと
            btnNext.Enabled = False
        Else
            btnNext.Enabled = True
        End If

        btnDelete.Enabled = IsAllowDelete
        btnNew.Enabled = IsAllowNew

        lblCount.Text = "/" & BindingContext(ds, TableNameString).Count
        ' Shows Position plus one, so with lblCount the display reads like 1/3. Assigning Text
        ' also runs txtPosition_TextChanged.
        txtPosition.Text = BindingContext(ds, TableNameString).Position + 1
        Dim drTemp As DataRow
        If BindingContext(ds, TableNameString).Position >= 0 Then drTemp = CType(BindingContext(ds, TableNameString).Current, DataRowView).Row
        RaiseEvent AfterPositionChange(Me, drTemp)
    End Sub

    Private Sub txtPosition_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPosition.TextChanged
        ' Full-width digits become half-width so that IsNumeric and CInt read them. Anything still
        ' not numeric, including an empty box, becomes 1.
        txtPosition.Text = StrConv(txtPosition.Text, VbStrConv.Narrow)
        If IsNumeric(txtPosition.Text) = False Then
            txtPosition.Text = "1"
        End If

    End Sub

    Private Sub txtPosition_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPosition.KeyPress
        ' Only the digits 0 to 9, Backspace and Tab get through; any other key is marked handled
        ' so it never reaches the box.
        If e.KeyChar = "0" Or e.KeyChar = "1" Or e.KeyChar = "2" Or e.KeyChar = "3" Or e.KeyChar = "4" Or _
            e.KeyChar = "5" Or e.KeyChar = "6" Or e.KeyChar = "7" Or e.KeyChar = "8" Or e.KeyChar = "9" Or _
            e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Tab) Then

        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtPosition_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPosition.Leave
        If IsNumeric(txtPosition.Text) = True Then

            IsNew = False
            ' The typed number is clamped to the range 1 through the row count, e.g. 9 with 5 rows
            ' becomes 5, and 0 becomes 1.
            If CInt(txtPosition.Text) > ds.Tables(TableNameString).Rows.Count Then txtPosition.Text = ds.Tables(TableNameString).Rows.Count
            If CInt(txtPosition.Text) < 1 Then txtPosition.Text = "1"

            Dim nRes As Integer = 0
            '前のレコードに移動前のイベント
            RaiseEvent BeforePositionChange(Me, nRes)

            If nRes = 1 Then Exit Sub

            ' This move calls no UpdateDatasetCheck, so pending edits are neither written nor
            ' cancelled here.
            BindingContext(ds, TableNameString).Position = CInt(txtPosition.Text) - 1
            Call PositionChanged()

        End If
    End Sub

#End Region

    Private Function UpdateDatasetCheck() As Boolean
        ' With database edits allowed, pending changes are written and then accepted. On failure
        ' the message is shown, the current edit is cancelled, all unaccepted changes are
        ' rejected, and False stops the caller's move.
        If IsAllowDBEdit = True Then
            'データベースが更新できる場合
            Try

                Call UpdateDataSet()

                'データセットのすべてテーブルのChangesをCommitする
                ds.AcceptChanges()

            Catch ex As Exception
                'エラー発生

                MsgBox(ex.Message, MsgBoxStyle.Information, "エラー")

                '編集前状態に戻す
                BindingContext(ds, TableNameString).CancelCurrentEdit()
                ds.RejectChanges()

                Return False
            End Try
        Else
            'データベースが更新できない場合
            BindingContext(ds, TableNameString).CancelCurrentEdit()
        End If

        Return True

    End Function

#Region "共通メソッド"

    ''' <summary>
    ''' Public so a host can save without moving. Adapter exceptions are rethrown to the caller.
    ''' </summary>
    Public Sub UpdateDataSet()

        Dim ds2 As DataSet = New DataSet()
        Dim nRES As Integer


        ' Ending the edit first puts a value still being typed in a bound control among the
        ' changes GetChanges finds.
        BindingContext(ds, TableNameString).EndCurrentEdit()

        '変更内容のデータセット取得
        ds2 = ds.GetChanges()

        ' GetChanges returns Nothing when nothing in the data set changed, so the database is left
        ' alone then.
        If Not ds2 Is Nothing Then

            Try
                'データベース更新 

                nRES = dataAP.Update(ds, TableNameString)

            Catch ex As Exception

                Throw ex

            End Try
        End If

    End Sub

#End Region

End Class
