<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ch_receUKE_rule_inputform
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents 項目番号 As System.Windows.Forms.TextBox
    Friend WithEvents チェックルール As System.Windows.Forms.TextBox
    Friend WithEvents ユーザー対処方法 As System.Windows.Forms.TextBox
    Friend WithEvents チェックコード作成済み As System.Windows.Forms.TextBox
    Friend WithEvents チェックコード作成状態 As System.Windows.Forms.TextBox
    Friend WithEvents バイトテスト状況 As System.Windows.Forms.TextBox
    Friend WithEvents ドレミテスト状況 As System.Windows.Forms.TextBox
    Friend WithEvents コンボ23 As System.Windows.Forms.ComboBox
    Friend WithEvents コンボ25 As System.Windows.Forms.ComboBox
    Friend WithEvents コンボ47 As System.Windows.Forms.ComboBox
    Friend WithEvents テキスト49 As System.Windows.Forms.TextBox
    Friend WithEvents 項目番号_ラベル As System.Windows.Forms.Label
    Friend WithEvents チェックルール_ラベル As System.Windows.Forms.Label
    Friend WithEvents ユーザー対処方法_ラベル As System.Windows.Forms.Label
    Friend WithEvents チェックコード作成済み_ラベル As System.Windows.Forms.Label
    Friend WithEvents チェックコード作成状態_ラベル As System.Windows.Forms.Label
    Friend WithEvents バイトテスト状況_ラベル As System.Windows.Forms.Label
    Friend WithEvents ドレミテスト状況_ラベル As System.Windows.Forms.Label
    Friend WithEvents レコード識別情報のラベル As System.Windows.Forms.Label
    Friend WithEvents ラベル19 As System.Windows.Forms.Label
    Friend WithEvents 重要度のラベル As System.Windows.Forms.Label
    Friend WithEvents ラベル27 As System.Windows.Forms.Label
    Friend WithEvents ラベル16 As System.Windows.Forms.Label
    Friend WithEvents ラベル17 As System.Windows.Forms.Label
    Friend WithEvents ラベル18 As System.Windows.Forms.Label
    Friend WithEvents ラベル23 As System.Windows.Forms.Label
    Friend WithEvents 処理レベルのラベル As System.Windows.Forms.Label
    Friend WithEvents ラベル50 As System.Windows.Forms.Label
    Friend WithEvents RecordSelector1 As RECDN2KH.RecordSelector
    Friend WithEvents ch_receUKE_rule_inputformDataSet1 As RECDN2KH.ch_receUKE_rule_inputformDataSet
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.項目番号 = New System.Windows.Forms.TextBox
        Me.チェックルール = New System.Windows.Forms.TextBox
        Me.ユーザー対処方法 = New System.Windows.Forms.TextBox
        Me.チェックコード作成済み = New System.Windows.Forms.TextBox
        Me.チェックコード作成状態 = New System.Windows.Forms.TextBox
        Me.バイトテスト状況 = New System.Windows.Forms.TextBox
        Me.ドレミテスト状況 = New System.Windows.Forms.TextBox
        Me.コンボ23 = New System.Windows.Forms.ComboBox
        Me.コンボ25 = New System.Windows.Forms.ComboBox
        Me.コンボ47 = New System.Windows.Forms.ComboBox
        Me.テキスト49 = New System.Windows.Forms.TextBox
        Me.項目番号_ラベル = New System.Windows.Forms.Label
        Me.チェックルール_ラベル = New System.Windows.Forms.Label
        Me.ユーザー対処方法_ラベル = New System.Windows.Forms.Label
        Me.チェックコード作成済み_ラベル = New System.Windows.Forms.Label
        Me.チェックコード作成状態_ラベル = New System.Windows.Forms.Label
        Me.バイトテスト状況_ラベル = New System.Windows.Forms.Label
        Me.ドレミテスト状況_ラベル = New System.Windows.Forms.Label
        Me.レコード識別情報のラベル = New System.Windows.Forms.Label
        Me.ラベル19 = New System.Windows.Forms.Label
        Me.重要度のラベル = New System.Windows.Forms.Label
        Me.ラベル27 = New System.Windows.Forms.Label
        Me.ラベル16 = New System.Windows.Forms.Label
        Me.ラベル17 = New System.Windows.Forms.Label
        Me.ラベル18 = New System.Windows.Forms.Label
        Me.ラベル23 = New System.Windows.Forms.Label
        Me.処理レベルのラベル = New System.Windows.Forms.Label
        Me.ラベル50 = New System.Windows.Forms.Label
        Me.RecordSelector1 = New RECDN2KH.RecordSelector
        Me.ch_receUKE_rule_inputformDataSet1 = New RECDN2KH.ch_receUKE_rule_inputformDataSet
        CType(Me.ch_receUKE_rule_inputformDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '項目番号
        '
        Me.項目番号.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.項目番号.Location = New System.Drawing.Point(111, 90)
        Me.項目番号.Name = "項目番号"
        Me.項目番号.Size = New System.Drawing.Size(65, 16)
        Me.項目番号.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.項目番号"))
        Me.項目番号.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.項目番号.Enabled = True
        Me.項目番号.ReadOnly = False
        Me.項目番号.TabIndex = 0
        Me.項目番号.Visible = True
        '
        'チェックルール
        '
        Me.チェックルール.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.チェックルール.Location = New System.Drawing.Point(111, 113)
        Me.チェックルール.Name = "チェックルール"
        Me.チェックルール.Size = New System.Drawing.Size(304, 91)
        Me.チェックルール.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.チェックルール"))
        Me.チェックルール.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.チェックルール.Multiline = True
        Me.チェックルール.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.チェックルール.Enabled = True
        Me.チェックルール.ReadOnly = False
        Me.チェックルール.TabIndex = 1
        Me.チェックルール.Visible = True
        '
        'ユーザー対処方法
        '
        Me.ユーザー対処方法.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ユーザー対処方法.Location = New System.Drawing.Point(111, 211)
        Me.ユーザー対処方法.Name = "ユーザー対処方法"
        Me.ユーザー対処方法.Size = New System.Drawing.Size(304, 80)
        Me.ユーザー対処方法.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.ユーザー対処方法"))
        Me.ユーザー対処方法.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ユーザー対処方法.Multiline = True
        Me.ユーザー対処方法.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ユーザー対処方法.Enabled = True
        Me.ユーザー対処方法.ReadOnly = False
        Me.ユーザー対処方法.TabIndex = 2
        Me.ユーザー対処方法.Visible = True
        '
        'チェックコード作成済み
        '
        Me.チェックコード作成済み.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.チェックコード作成済み.Location = New System.Drawing.Point(111, 396)
        Me.チェックコード作成済み.Name = "チェックコード作成済み"
        Me.チェックコード作成済み.Size = New System.Drawing.Size(134, 16)
        Me.チェックコード作成済み.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.チェックコード作成済み"))
        Me.チェックコード作成済み.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.チェックコード作成済み.Enabled = True
        Me.チェックコード作成済み.ReadOnly = False
        Me.チェックコード作成済み.TabIndex = 3
        Me.チェックコード作成済み.Visible = True
        '
        'チェックコード作成状態
        '
        Me.チェックコード作成状態.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.チェックコード作成状態.Location = New System.Drawing.Point(111, 419)
        Me.チェックコード作成状態.Name = "チェックコード作成状態"
        Me.チェックコード作成状態.Size = New System.Drawing.Size(154, 16)
        Me.チェックコード作成状態.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.チェックコード作成状態"))
        Me.チェックコード作成状態.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.チェックコード作成状態.Enabled = True
        Me.チェックコード作成状態.ReadOnly = False
        Me.チェックコード作成状態.TabIndex = 4
        Me.チェックコード作成状態.Visible = True
        '
        'バイトテスト状況
        '
        Me.バイトテスト状況.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.バイトテスト状況.Location = New System.Drawing.Point(111, 442)
        Me.バイトテスト状況.Name = "バイトテスト状況"
        Me.バイトテスト状況.Size = New System.Drawing.Size(153, 16)
        Me.バイトテスト状況.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.バイトテスト状況"))
        Me.バイトテスト状況.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.バイトテスト状況.Enabled = True
        Me.バイトテスト状況.ReadOnly = False
        Me.バイトテスト状況.TabIndex = 5
        Me.バイトテスト状況.Visible = True
        '
        'ドレミテスト状況
        '
        Me.ドレミテスト状況.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ドレミテスト状況.Location = New System.Drawing.Point(111, 465)
        Me.ドレミテスト状況.Name = "ドレミテスト状況"
        Me.ドレミテスト状況.Size = New System.Drawing.Size(153, 16)
        Me.ドレミテスト状況.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.ドレミテスト状況"))
        Me.ドレミテスト状況.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ドレミテスト状況.Enabled = True
        Me.ドレミテスト状況.ReadOnly = False
        Me.ドレミテスト状況.TabIndex = 6
        Me.ドレミテスト状況.Visible = True
        '
        'コンボ23
        '
        Me.コンボ23.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.コンボ23.Location = New System.Drawing.Point(113, 64)
        Me.コンボ23.Name = "コンボ23"
        Me.コンボ23.Size = New System.Drawing.Size(151, 18)
        Me.コンボ23.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.レコード識別情報"))
        Me.コンボ23.Enabled = True
        Me.コンボ23.TabIndex = 7
        Me.コンボ23.Visible = True
        '
        'コンボ25
        '
        Me.コンボ25.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.コンボ25.Location = New System.Drawing.Point(109, 298)
        Me.コンボ25.Name = "コンボ25"
        Me.コンボ25.Size = New System.Drawing.Size(302, 19)
        Me.コンボ25.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.重要度"))
        Me.コンボ25.Enabled = True
        Me.コンボ25.TabIndex = 8
        Me.コンボ25.Visible = True
        '
        'コンボ47
        '
        Me.コンボ47.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.コンボ47.Location = New System.Drawing.Point(105, 370)
        Me.コンボ47.Name = "コンボ47"
        Me.コンボ47.Size = New System.Drawing.Size(117, 18)
        Me.コンボ47.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.処理レベル"))
        Me.コンボ47.Enabled = True
        Me.コンボ47.TabIndex = 9
        Me.コンボ47.Visible = True
        '
        'テキスト49
        '
        Me.テキスト49.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.テキスト49.Location = New System.Drawing.Point(110, 340)
        Me.テキスト49.Name = "テキスト49"
        Me.テキスト49.Size = New System.Drawing.Size(181, 18)
        Me.テキスト49.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ch_receUKE_rule_inputformDataSet1, "ch_receUKE_rule_inputformDataSet.重要度フラグ"))
        Me.テキスト49.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.テキスト49.Enabled = True
        Me.テキスト49.ReadOnly = False
        Me.テキスト49.TabIndex = 10
        Me.テキスト49.Visible = True
        '
        '項目番号_ラベル
        '
        Me.項目番号_ラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.項目番号_ラベル.Location = New System.Drawing.Point(3, 90)
        Me.項目番号_ラベル.Name = "項目番号_ラベル"
        Me.項目番号_ラベル.Size = New System.Drawing.Size(111, 16)
        Me.項目番号_ラベル.Text = "項目番号"
        Me.項目番号_ラベル.Visible = True
        '
        'チェックルール_ラベル
        '
        Me.チェックルール_ラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.チェックルール_ラベル.Location = New System.Drawing.Point(3, 113)
        Me.チェックルール_ラベル.Name = "チェックルール_ラベル"
        Me.チェックルール_ラベル.Size = New System.Drawing.Size(111, 16)
        Me.チェックルール_ラベル.Text = "チェックルール"
        Me.チェックルール_ラベル.Visible = True
        '
        'ユーザー対処方法_ラベル
        '
        Me.ユーザー対処方法_ラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ユーザー対処方法_ラベル.Location = New System.Drawing.Point(3, 211)
        Me.ユーザー対処方法_ラベル.Name = "ユーザー対処方法_ラベル"
        Me.ユーザー対処方法_ラベル.Size = New System.Drawing.Size(111, 16)
        Me.ユーザー対処方法_ラベル.Text = "ユーザー対処方法"
        Me.ユーザー対処方法_ラベル.Visible = True
        '
        'チェックコード作成済み_ラベル
        '
        Me.チェックコード作成済み_ラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.チェックコード作成済み_ラベル.Location = New System.Drawing.Point(3, 396)
        Me.チェックコード作成済み_ラベル.Name = "チェックコード作成済み_ラベル"
        Me.チェックコード作成済み_ラベル.Size = New System.Drawing.Size(111, 16)
        Me.チェックコード作成済み_ラベル.Text = "チェックコード作成済み"
        Me.チェックコード作成済み_ラベル.Visible = True
        '
        'チェックコード作成状態_ラベル
        '
        Me.チェックコード作成状態_ラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.チェックコード作成状態_ラベル.Location = New System.Drawing.Point(3, 419)
        Me.チェックコード作成状態_ラベル.Name = "チェックコード作成状態_ラベル"
        Me.チェックコード作成状態_ラベル.Size = New System.Drawing.Size(111, 16)
        Me.チェックコード作成状態_ラベル.Text = "チェックコード作成状態"
        Me.チェックコード作成状態_ラベル.Visible = True
        '
        'バイトテスト状況_ラベル
        '
        Me.バイトテスト状況_ラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.バイトテスト状況_ラベル.Location = New System.Drawing.Point(3, 442)
        Me.バイトテスト状況_ラベル.Name = "バイトテスト状況_ラベル"
        Me.バイトテスト状況_ラベル.Size = New System.Drawing.Size(111, 16)
        Me.バイトテスト状況_ラベル.Text = "バイトテスト状況"
        Me.バイトテスト状況_ラベル.Visible = True
        '
        'ドレミテスト状況_ラベル
        '
        Me.ドレミテスト状況_ラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ドレミテスト状況_ラベル.Location = New System.Drawing.Point(3, 465)
        Me.ドレミテスト状況_ラベル.Name = "ドレミテスト状況_ラベル"
        Me.ドレミテスト状況_ラベル.Size = New System.Drawing.Size(111, 16)
        Me.ドレミテスト状況_ラベル.Text = "ドレミテスト状況"
        Me.ドレミテスト状況_ラベル.Visible = True
        '
        'レコード識別情報のラベル
        '
        Me.レコード識別情報のラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.レコード識別情報のラベル.Location = New System.Drawing.Point(3, 64)
        Me.レコード識別情報のラベル.Name = "レコード識別情報のラベル"
        Me.レコード識別情報のラベル.Size = New System.Drawing.Size(103, 15)
        Me.レコード識別情報のラベル.Text = "レコード識別情報"
        Me.レコード識別情報のラベル.Visible = True
        '
        'ラベル19
        '
        Me.ラベル19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル19.Location = New System.Drawing.Point(181, 90)
        Me.ラベル19.Name = "ラベル19"
        Me.ラベル19.Size = New System.Drawing.Size(238, 15)
        Me.ラベル19.Text = "(識別情報を一番目として数える。英数字で。)"
        Me.ラベル19.Visible = True
        '
        '重要度のラベル
        '
        Me.重要度のラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.重要度のラベル.Location = New System.Drawing.Point(0, 298)
        Me.重要度のラベル.Name = "重要度のラベル"
        Me.重要度のラベル.Size = New System.Drawing.Size(51, 15)
        Me.重要度のラベル.Text = "重要度"
        Me.重要度のラベル.Visible = True
        '
        'ラベル27
        '
        Me.ラベル27.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル27.Location = New System.Drawing.Point(109, 321)
        Me.ラベル27.Name = "ラベル27"
        Me.ラベル27.Size = New System.Drawing.Size(237, 14)
        Me.ラベル27.Text = "(レポートに表示する優先順位を決めます。)"
        Me.ラベル27.Visible = True
        '
        'ラベル16
        '
        Me.ラベル16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル16.Location = New System.Drawing.Point(253, 396)
        Me.ラベル16.Name = "ラベル16"
        Me.ラベル16.Size = New System.Drawing.Size(166, 15)
        Me.ラベル16.Text = "(コーディング終了日時を記入)"
        Me.ラベル16.Visible = True
        '
        'ラベル17
        '
        Me.ラベル17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル17.Location = New System.Drawing.Point(287, 442)
        Me.ラベル17.Name = "ラベル17"
        Me.ラベル17.Size = New System.Drawing.Size(132, 15)
        Me.ラベル17.Text = "(テストした日時を記入)"
        Me.ラベル17.Visible = True
        '
        'ラベル18
        '
        Me.ラベル18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル18.Location = New System.Drawing.Point(287, 464)
        Me.ラベル18.Name = "ラベル18"
        Me.ラベル18.Size = New System.Drawing.Size(132, 15)
        Me.ラベル18.Text = "(テストした日時を記入)"
        Me.ラベル18.Visible = True
        '
        'ラベル23
        '
        Me.ラベル23.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル23.Location = New System.Drawing.Point(260, 374)
        Me.ラベル23.Name = "ラベル23"
        Me.ラベル23.Size = New System.Drawing.Size(158, 14)
        Me.ラベル23.Text = "当該エラーの深刻度を記入。"
        Me.ラベル23.Visible = True
        '
        '処理レベルのラベル
        '
        Me.処理レベルのラベル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.処理レベルのラベル.Location = New System.Drawing.Point(3, 370)
        Me.処理レベルのラベル.Name = "処理レベルのラベル"
        Me.処理レベルのラベル.Size = New System.Drawing.Size(72, 15)
        Me.処理レベルのラベル.Text = "処理レベル"
        Me.処理レベルのラベル.Visible = True
        '
        'ラベル50
        '
        Me.ラベル50.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル50.Location = New System.Drawing.Point(4, 340)
        Me.ラベル50.Name = "ラベル50"
        Me.ラベル50.Size = New System.Drawing.Size(79, 15)
        Me.ラベル50.Text = "重要度フラグ"
        Me.ラベル50.Visible = True
        '
        'RecordSelector1
        '
        Me.RecordSelector1.DataSetSorce = Nothing
        Me.RecordSelector1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RecordSelector1.Name = "RecordSelector1"
        Me.RecordSelector1.TableName = Nothing
        Me.RecordSelector1.TabStop = False
        Me.RecordSelector1.Size = New System.Drawing.Size(360, 16)
        Me.RecordSelector1.Location = New System.Drawing.Point(0, 487)
        '
        'ch_receUKE_rule_inputformDataSet1
        '
        Me.ch_receUKE_rule_inputformDataSet1.DataSetName = "ch_receUKE_rule_inputformDataSet"
        Me.ch_receUKE_rule_inputformDataSet1.Locale = New System.Globalization.CultureInfo("ja-JP")
        '
        'ch_receUKE_rule_inputform
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(430, 503)
        Me.Controls.Add(Me.RecordSelector1)
        Me.Controls.Add(Me.項目番号)
        Me.Controls.Add(Me.チェックルール)
        Me.Controls.Add(Me.ユーザー対処方法)
        Me.Controls.Add(Me.チェックコード作成済み)
        Me.Controls.Add(Me.チェックコード作成状態)
        Me.Controls.Add(Me.バイトテスト状況)
        Me.Controls.Add(Me.ドレミテスト状況)
        Me.Controls.Add(Me.コンボ23)
        Me.Controls.Add(Me.コンボ25)
        Me.Controls.Add(Me.コンボ47)
        Me.Controls.Add(Me.テキスト49)
        Me.Controls.Add(Me.項目番号_ラベル)
        Me.Controls.Add(Me.チェックルール_ラベル)
        Me.Controls.Add(Me.ユーザー対処方法_ラベル)
        Me.Controls.Add(Me.チェックコード作成済み_ラベル)
        Me.Controls.Add(Me.チェックコード作成状態_ラベル)
        Me.Controls.Add(Me.バイトテスト状況_ラベル)
        Me.Controls.Add(Me.ドレミテスト状況_ラベル)
        Me.Controls.Add(Me.レコード識別情報のラベル)
        Me.Controls.Add(Me.ラベル19)
        Me.Controls.Add(Me.重要度のラベル)
        Me.Controls.Add(Me.ラベル27)
        Me.Controls.Add(Me.ラベル16)
        Me.Controls.Add(Me.ラベル17)
        Me.Controls.Add(Me.ラベル18)
        Me.Controls.Add(Me.ラベル23)
        Me.Controls.Add(Me.処理レベルのラベル)
        Me.Controls.Add(Me.ラベル50)
        Me.Name = "ch_receUKE_rule_inputform"
        Me.Text = "ch_receCYO_ruleform"
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        CType(Me.ch_receUKE_rule_inputformDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
