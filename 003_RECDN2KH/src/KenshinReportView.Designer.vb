<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KenshinReportView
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.KenshinReport = New RECDN2KH.KenshinReport
        Me.KenshinReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.KenshinErrorLogTblBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Kenshin_ErrorLogTblTableAdapter = New RECDN2KH.KenshinReportTableAdapters.kenshin_ErrorLogTblTableAdapter
        Me.btnCsv = New System.Windows.Forms.Button
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.保険者番号DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.患者番号DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.患者氏名DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.エラー内容DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ユーザー対処方法DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KenshinReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KenshinReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KenshinErrorLogTblBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.保険者番号DataGridViewTextBoxColumn, Me.患者番号DataGridViewTextBoxColumn, Me.患者氏名DataGridViewTextBoxColumn, Me.エラー内容DataGridViewTextBoxColumn, Me.ユーザー対処方法DataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.KenshinErrorLogTblBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(12, 51)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(768, 223)
        Me.DataGridView1.TabIndex = 0
        '
        'KenshinReport
        '
        Me.KenshinReport.DataSetName = "KenshinReport"
        Me.KenshinReport.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'KenshinReportBindingSource
        '
        Me.KenshinReportBindingSource.DataSource = Me.KenshinReport
        Me.KenshinReportBindingSource.Position = 0
        '
        'KenshinErrorLogTblBindingSource
        '
        Me.KenshinErrorLogTblBindingSource.DataMember = "kenshin_ErrorLogTbl"
        Me.KenshinErrorLogTblBindingSource.DataSource = Me.KenshinReportBindingSource
        '
        'Kenshin_ErrorLogTblTableAdapter
        '
        Me.Kenshin_ErrorLogTblTableAdapter.ClearBeforeFill = True
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCsv.Location = New System.Drawing.Point(623, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(157, 29)
        Me.btnCsv.TabIndex = 3
        Me.btnCsv.Text = "ファイルに保存"
        Me.btnCsv.UseVisualStyleBackColor = True
        '
        'Column1
        '
        Me.Column1.HeaderText = "通番"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 40
        '
        '保険者番号DataGridViewTextBoxColumn
        '
        Me.保険者番号DataGridViewTextBoxColumn.DataPropertyName = "保険者番号"
        Me.保険者番号DataGridViewTextBoxColumn.HeaderText = "保険者番号"
        Me.保険者番号DataGridViewTextBoxColumn.Name = "保険者番号DataGridViewTextBoxColumn"
        Me.保険者番号DataGridViewTextBoxColumn.ReadOnly = True
        Me.保険者番号DataGridViewTextBoxColumn.Width = 80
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
        '
        'エラー内容DataGridViewTextBoxColumn
        '
        Me.エラー内容DataGridViewTextBoxColumn.DataPropertyName = "エラー内容"
        Me.エラー内容DataGridViewTextBoxColumn.HeaderText = "エラー内容"
        Me.エラー内容DataGridViewTextBoxColumn.Name = "エラー内容DataGridViewTextBoxColumn"
        Me.エラー内容DataGridViewTextBoxColumn.ReadOnly = True
        Me.エラー内容DataGridViewTextBoxColumn.Width = 225
        '
        'ユーザー対処方法DataGridViewTextBoxColumn
        '
        Me.ユーザー対処方法DataGridViewTextBoxColumn.DataPropertyName = "ユーザー対処方法"
        Me.ユーザー対処方法DataGridViewTextBoxColumn.HeaderText = "ユーザー対処方法"
        Me.ユーザー対処方法DataGridViewTextBoxColumn.Name = "ユーザー対処方法DataGridViewTextBoxColumn"
        Me.ユーザー対処方法DataGridViewTextBoxColumn.ReadOnly = True
        Me.ユーザー対処方法DataGridViewTextBoxColumn.Width = 225
        '
        'KenshinReportView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 286)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "KenshinReportView"
        Me.Text = "XML作成時のチェック結果表示"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KenshinReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KenshinReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KenshinErrorLogTblBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents KenshinReportBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents KenshinReport As RECDN2KH.KenshinReport
    Friend WithEvents KenshinErrorLogTblBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Kenshin_ErrorLogTblTableAdapter As RECDN2KH.KenshinReportTableAdapters.kenshin_ErrorLogTblTableAdapter
    Friend WithEvents btnCsv As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 保険者番号DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者番号DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者氏名DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents エラー内容DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ユーザー対処方法DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
