<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ch_receUKE_ruleReportView
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Ch_receUKE_ruleRptReportDataSet = New RECDN2KH.ch_receUKE_ruleRptReportDataSet()
        Me.Ch_receUKE_ruleTableAdapter = New RECDN2KH.ch_receUKE_ruleRptReportDataSetTableAdapters.ch_receUKE_ruleTableAdapter()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.labelTitle = New System.Windows.Forms.Label()
        Me.colRuleNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRecord = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colField = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRule = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colImportance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ch_receUKE_ruleRptReportDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'labelTitle
        '
        Me.labelTitle.AutoSize = True
        Me.labelTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelTitle.Location = New System.Drawing.Point(12, 9)
        Me.labelTitle.Name = "labelTitle"
        Me.labelTitle.Size = New System.Drawing.Size(260, 16)
        Me.labelTitle.TabIndex = 0
        Me.labelTitle.Text = "レセ電算請求データのチェックルール"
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRuleNo, Me.colRecord, Me.colField, Me.colRule, Me.colAction, Me.colImportance})
        Me.DataGridView1.Location = New System.Drawing.Point(15, 50)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(865, 404)
        Me.DataGridView1.TabIndex = 1
        '
        'colRuleNo
        '
        Me.colRuleNo.DataPropertyName = "rule_no"
        Me.colRuleNo.HeaderText = "rule_no"
        Me.colRuleNo.Name = "colRuleNo"
        Me.colRuleNo.ReadOnly = True
        Me.colRuleNo.Width = 60
        '
        'colRecord
        '
        Me.colRecord.DataPropertyName = "レコード識別情報"
        Me.colRecord.HeaderText = "レコード"
        Me.colRecord.Name = "colRecord"
        Me.colRecord.ReadOnly = True
        Me.colRecord.Width = 70
        '
        'colField
        '
        Me.colField.DataPropertyName = "項目番号"
        Me.colField.HeaderText = "項目番号"
        Me.colField.Name = "colField"
        Me.colField.ReadOnly = True
        Me.colField.Width = 70
        '
        'colRule
        '
        Me.colRule.DataPropertyName = "チェックルール"
        Me.colRule.HeaderText = "チェックルール"
        Me.colRule.Name = "colRule"
        Me.colRule.ReadOnly = True
        Me.colRule.Width = 300
        '
        'colAction
        '
        Me.colAction.DataPropertyName = "ユーザー対処方法"
        Me.colAction.HeaderText = "ユーザー対処方法"
        Me.colAction.Name = "colAction"
        Me.colAction.ReadOnly = True
        Me.colAction.Width = 220
        '
        'colImportance
        '
        Me.colImportance.DataPropertyName = "重要度"
        Me.colImportance.HeaderText = "重要度"
        Me.colImportance.Name = "colImportance"
        Me.colImportance.ReadOnly = True
        Me.colImportance.Width = 140
        '
        'Ch_receUKE_ruleRptReportDataSet
        '
        Me.Ch_receUKE_ruleRptReportDataSet.DataSetName = "ch_receUKE_ruleRptReportDataSet"
        Me.Ch_receUKE_ruleRptReportDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Ch_receUKE_ruleTableAdapter
        '
        Me.Ch_receUKE_ruleTableAdapter.ClearBeforeFill = True
        '
        'btnCsv
        '
        Me.btnCsv.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCsv.Location = New System.Drawing.Point(338, 3)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(157, 29)
        Me.btnCsv.TabIndex = 2
        Me.btnCsv.Text = "ファイルに保存"
        Me.btnCsv.UseVisualStyleBackColor = True
        '
        'ch_receUKE_ruleReportView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(892, 466)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.labelTitle)
        Me.Name = "ch_receUKE_ruleReportView"
        Me.Text = "チェックルール一覧"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ch_receUKE_ruleRptReportDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labelTitle As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Ch_receUKE_ruleRptReportDataSet As RECDN2KH.ch_receUKE_ruleRptReportDataSet
    Friend WithEvents Ch_receUKE_ruleTableAdapter As RECDN2KH.ch_receUKE_ruleRptReportDataSetTableAdapters.ch_receUKE_ruleTableAdapter
    Friend WithEvents colRuleNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRecord As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colField As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRule As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAction As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImportance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnCsv As System.Windows.Forms.Button
End Class
