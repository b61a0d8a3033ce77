<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportView
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.colNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.用紙種別DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.カウンタDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.患者番号DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.患者氏名DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.レコード識別情報DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.項目番号DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RulenoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.チェックルールDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ユーザー対処方法DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataTable1BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RECDN2KHDataSetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RECDN2KHDataSet = New RECDN2KH.RECDN2KHDataSet
        Me.labelView = New System.Windows.Forms.Label
        Me.btnCsv = New System.Windows.Forms.Button
        Me.DataTable1TableAdapter = New RECDN2KH.RECDN2KHDataSetTableAdapters.DataTable1TableAdapter
        Me.btnSaveOpen = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RECDN2KHDataSetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RECDN2KHDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.DataGridView1.ColumnHeadersHeight = 35
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNo, Me.用紙種別DataGridViewTextBoxColumn, Me.カウンタDataGridViewTextBoxColumn, Me.患者番号DataGridViewTextBoxColumn, Me.患者氏名DataGridViewTextBoxColumn, Me.レコード識別情報DataGridViewTextBoxColumn, Me.項目番号DataGridViewTextBoxColumn, Me.RulenoDataGridViewTextBoxColumn, Me.チェックルールDataGridViewTextBoxColumn, Me.ユーザー対処方法DataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.DataTable1BindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(12, 44)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(928, 239)
        Me.DataGridView1.TabIndex = 0
        '
        'colNo
        '
        Me.colNo.HeaderText = "通番"
        Me.colNo.Name = "colNo"
        Me.colNo.ReadOnly = True
        Me.colNo.Width = 40
        '
        '用紙種別DataGridViewTextBoxColumn
        '
        Me.用紙種別DataGridViewTextBoxColumn.DataPropertyName = "用紙種別"
        Me.用紙種別DataGridViewTextBoxColumn.HeaderText = "用紙種別"
        Me.用紙種別DataGridViewTextBoxColumn.Name = "用紙種別DataGridViewTextBoxColumn"
        Me.用紙種別DataGridViewTextBoxColumn.ReadOnly = True
        Me.用紙種別DataGridViewTextBoxColumn.Width = 60
        '
        'カウンタDataGridViewTextBoxColumn
        '
        Me.カウンタDataGridViewTextBoxColumn.DataPropertyName = "カウンタ"
        Me.カウンタDataGridViewTextBoxColumn.HeaderText = "CSV中の行"
        Me.カウンタDataGridViewTextBoxColumn.Name = "カウンタDataGridViewTextBoxColumn"
        Me.カウンタDataGridViewTextBoxColumn.ReadOnly = True
        Me.カウンタDataGridViewTextBoxColumn.Width = 50
        '
        '患者番号DataGridViewTextBoxColumn
        '
        Me.患者番号DataGridViewTextBoxColumn.DataPropertyName = "患者番号"
        Me.患者番号DataGridViewTextBoxColumn.HeaderText = "患者番号"
        Me.患者番号DataGridViewTextBoxColumn.Name = "患者番号DataGridViewTextBoxColumn"
        Me.患者番号DataGridViewTextBoxColumn.ReadOnly = True
        Me.患者番号DataGridViewTextBoxColumn.Width = 80
        '
        '患者氏名DataGridViewTextBoxColumn
        '
        Me.患者氏名DataGridViewTextBoxColumn.DataPropertyName = "患者氏名"
        Me.患者氏名DataGridViewTextBoxColumn.HeaderText = "患者氏名"
        Me.患者氏名DataGridViewTextBoxColumn.Name = "患者氏名DataGridViewTextBoxColumn"
        Me.患者氏名DataGridViewTextBoxColumn.ReadOnly = True
        Me.患者氏名DataGridViewTextBoxColumn.Width = 120
        '
        'レコード識別情報DataGridViewTextBoxColumn
        '
        Me.レコード識別情報DataGridViewTextBoxColumn.DataPropertyName = "レコード識別情報"
        Me.レコード識別情報DataGridViewTextBoxColumn.HeaderText = "レコード識別情報"
        Me.レコード識別情報DataGridViewTextBoxColumn.Name = "レコード識別情報DataGridViewTextBoxColumn"
        Me.レコード識別情報DataGridViewTextBoxColumn.ReadOnly = True
        Me.レコード識別情報DataGridViewTextBoxColumn.Width = 60
        '
        '項目番号DataGridViewTextBoxColumn
        '
        Me.項目番号DataGridViewTextBoxColumn.DataPropertyName = "項目番号"
        Me.項目番号DataGridViewTextBoxColumn.HeaderText = "項目番号"
        Me.項目番号DataGridViewTextBoxColumn.Name = "項目番号DataGridViewTextBoxColumn"
        Me.項目番号DataGridViewTextBoxColumn.ReadOnly = True
        Me.項目番号DataGridViewTextBoxColumn.Width = 60
        '
        'RulenoDataGridViewTextBoxColumn
        '
        Me.RulenoDataGridViewTextBoxColumn.DataPropertyName = "rule_no"
        Me.RulenoDataGridViewTextBoxColumn.HeaderText = "rule_no"
        Me.RulenoDataGridViewTextBoxColumn.Name = "RulenoDataGridViewTextBoxColumn"
        Me.RulenoDataGridViewTextBoxColumn.ReadOnly = True
        Me.RulenoDataGridViewTextBoxColumn.Width = 50
        '
        'チェックルールDataGridViewTextBoxColumn
        '
        Me.チェックルールDataGridViewTextBoxColumn.DataPropertyName = "チェックルールと原因"
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.チェックルールDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.チェックルールDataGridViewTextBoxColumn.HeaderText = "チェックルール"
        Me.チェックルールDataGridViewTextBoxColumn.Name = "チェックルールDataGridViewTextBoxColumn"
        Me.チェックルールDataGridViewTextBoxColumn.ReadOnly = True
        Me.チェックルールDataGridViewTextBoxColumn.Width = 200
        '
        'ユーザー対処方法DataGridViewTextBoxColumn
        '
        Me.ユーザー対処方法DataGridViewTextBoxColumn.DataPropertyName = "ユーザー対処方法"
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ユーザー対処方法DataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.ユーザー対処方法DataGridViewTextBoxColumn.HeaderText = "ユーザー対処方法"
        Me.ユーザー対処方法DataGridViewTextBoxColumn.Name = "ユーザー対処方法DataGridViewTextBoxColumn"
        Me.ユーザー対処方法DataGridViewTextBoxColumn.ReadOnly = True
        Me.ユーザー対処方法DataGridViewTextBoxColumn.Width = 200
        '
        'DataTable1BindingSource
        '
        Me.DataTable1BindingSource.DataMember = "DataTable1"
        Me.DataTable1BindingSource.DataSource = Me.RECDN2KHDataSetBindingSource
        '
        'RECDN2KHDataSetBindingSource
        '
        Me.RECDN2KHDataSetBindingSource.DataSource = Me.RECDN2KHDataSet
        Me.RECDN2KHDataSetBindingSource.Position = 0
        '
        'RECDN2KHDataSet
        '
        Me.RECDN2KHDataSet.DataSetName = "RECDN2KHDataSet"
        Me.RECDN2KHDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'labelView
        '
        Me.labelView.AutoSize = True
        Me.labelView.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelView.Location = New System.Drawing.Point(9, 9)
        Me.labelView.Name = "labelView"
        Me.labelView.Size = New System.Drawing.Size(354, 16)
        Me.labelView.TabIndex = 1
        Me.labelView.Text = "XXXX年YY月診療　XXXX年YY月請求　支払基金分"
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCsv.Location = New System.Drawing.Point(369, 3)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(157, 29)
        Me.btnCsv.TabIndex = 2
        Me.btnCsv.Text = "ファイルに保存"
        Me.btnCsv.UseVisualStyleBackColor = True
        '
        'DataTable1TableAdapter
        '
        Me.DataTable1TableAdapter.ClearBeforeFill = True
        '
        'btnSaveOpen
        '
        Me.btnSaveOpen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveOpen.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSaveOpen.Location = New System.Drawing.Point(532, 3)
        Me.btnSaveOpen.Name = "btnSaveOpen"
        Me.btnSaveOpen.Size = New System.Drawing.Size(157, 29)
        Me.btnSaveOpen.TabIndex = 3
        Me.btnSaveOpen.Text = "ファイルに保存して開く"
        Me.btnSaveOpen.UseVisualStyleBackColor = True
        '
        'ReportView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(952, 295)
        Me.Controls.Add(Me.btnSaveOpen)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.labelView)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "ReportView"
        Me.Text = "FD内容のチェック結果表示"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RECDN2KHDataSetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RECDN2KHDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataTable1BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DataTable1TableAdapter As RECDN2KH.RECDN2KHDataSetTableAdapters.DataTable1TableAdapter
    Friend WithEvents RECDN2KHDataSetBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents RECDN2KHDataSet As RECDN2KH.RECDN2KHDataSet
    Friend WithEvents labelView As System.Windows.Forms.Label
    Friend WithEvents btnCsv As System.Windows.Forms.Button
    Friend WithEvents colNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 用紙種別DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents カウンタDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者番号DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者氏名DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents レコード識別情報DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 項目番号DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RulenoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents チェックルールDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ユーザー対処方法DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSaveOpen As System.Windows.Forms.Button
End Class
