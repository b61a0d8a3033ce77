<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportViewMakeFD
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
        Me.components = New System.ComponentModel.Container()
        Me.labelTime = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.colNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RulenoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.内容1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.内容2DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.内容3DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ErLogTblmakeFD2BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Report1BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Report1 = New RECDN2KH.Report1()
        Me.ErLogTbl_makeFD2TableAdapter = New RECDN2KH.Report1TableAdapters.ErLogTbl_makeFD2TableAdapter()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnSaveOpen = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErLogTblmakeFD2BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Report1BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Report1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'labelTime
        '
        Me.labelTime.AutoSize = True
        Me.labelTime.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelTime.Location = New System.Drawing.Point(12, 9)
        Me.labelTime.Name = "labelTime"
        Me.labelTime.Size = New System.Drawing.Size(260, 16)
        Me.labelTime.TabIndex = 0
        Me.labelTime.Text = "FD作成時刻：YYYY/MM/DD hh:mm:ss"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNo, Me.RulenoDataGridViewTextBoxColumn, Me.内容1DataGridViewTextBoxColumn, Me.内容2DataGridViewTextBoxColumn, Me.内容3DataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.ErLogTblmakeFD2BindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(15, 50)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(765, 304)
        Me.DataGridView1.TabIndex = 1
        '
        'colNo
        '
        Me.colNo.HeaderText = "通番"
        Me.colNo.Name = "colNo"
        Me.colNo.ReadOnly = True
        Me.colNo.Width = 60
        '
        'RulenoDataGridViewTextBoxColumn
        '
        Me.RulenoDataGridViewTextBoxColumn.DataPropertyName = "rule_no"
        Me.RulenoDataGridViewTextBoxColumn.HeaderText = "rule_no"
        Me.RulenoDataGridViewTextBoxColumn.Name = "RulenoDataGridViewTextBoxColumn"
        Me.RulenoDataGridViewTextBoxColumn.ReadOnly = True
        Me.RulenoDataGridViewTextBoxColumn.Width = 60
        '
        '内容1DataGridViewTextBoxColumn
        '
        Me.内容1DataGridViewTextBoxColumn.DataPropertyName = "内容1"
        Me.内容1DataGridViewTextBoxColumn.HeaderText = "内容1"
        Me.内容1DataGridViewTextBoxColumn.Name = "内容1DataGridViewTextBoxColumn"
        Me.内容1DataGridViewTextBoxColumn.ReadOnly = True
        Me.内容1DataGridViewTextBoxColumn.Width = 200
        '
        '内容2DataGridViewTextBoxColumn
        '
        Me.内容2DataGridViewTextBoxColumn.DataPropertyName = "内容2"
        Me.内容2DataGridViewTextBoxColumn.HeaderText = "内容2"
        Me.内容2DataGridViewTextBoxColumn.Name = "内容2DataGridViewTextBoxColumn"
        Me.内容2DataGridViewTextBoxColumn.ReadOnly = True
        Me.内容2DataGridViewTextBoxColumn.Width = 200
        '
        '内容3DataGridViewTextBoxColumn
        '
        Me.内容3DataGridViewTextBoxColumn.DataPropertyName = "内容3"
        Me.内容3DataGridViewTextBoxColumn.HeaderText = "処置"
        Me.内容3DataGridViewTextBoxColumn.Name = "内容3DataGridViewTextBoxColumn"
        Me.内容3DataGridViewTextBoxColumn.ReadOnly = True
        Me.内容3DataGridViewTextBoxColumn.Width = 200
        '
        'ErLogTblmakeFD2BindingSource
        '
        Me.ErLogTblmakeFD2BindingSource.DataMember = "ErLogTbl_makeFD2"
        Me.ErLogTblmakeFD2BindingSource.DataSource = Me.Report1BindingSource
        '
        'Report1BindingSource
        '
        Me.Report1BindingSource.DataSource = Me.Report1
        Me.Report1BindingSource.Position = 0
        '
        'Report1
        '
        Me.Report1.DataSetName = "Report1"
        Me.Report1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ErLogTbl_makeFD2TableAdapter
        '
        Me.ErLogTbl_makeFD2TableAdapter.ClearBeforeFill = True
        '
        'btnCsv
        '
        Me.btnCsv.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCsv.Location = New System.Drawing.Point(278, 3)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(157, 29)
        Me.btnCsv.TabIndex = 3
        Me.btnCsv.Text = "ファイルに保存"
        Me.btnCsv.UseVisualStyleBackColor = True
        '
        'btnSaveOpen
        '
        Me.btnSaveOpen.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSaveOpen.Location = New System.Drawing.Point(441, 3)
        Me.btnSaveOpen.Name = "btnSaveOpen"
        Me.btnSaveOpen.Size = New System.Drawing.Size(157, 29)
        Me.btnSaveOpen.TabIndex = 4
        Me.btnSaveOpen.Text = "ファイルに保存して開く"
        Me.btnSaveOpen.UseVisualStyleBackColor = True
        '
        'ReportViewMakeFD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 366)
        Me.Controls.Add(Me.btnSaveOpen)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.labelTime)
        Me.Name = "ReportViewMakeFD"
        Me.Text = "FD作成時に行ったチェック及び修正"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErLogTblmakeFD2BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Report1BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Report1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labelTime As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Report1BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Report1 As RECDN2KH.Report1
    Friend WithEvents ErLogTblmakeFD2BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ErLogTbl_makeFD2TableAdapter As RECDN2KH.Report1TableAdapters.ErLogTbl_makeFD2TableAdapter
    Friend WithEvents colNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RulenoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 内容1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 内容2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 内容3DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnCsv As System.Windows.Forms.Button
    Friend WithEvents btnSaveOpen As System.Windows.Forms.Button
End Class
