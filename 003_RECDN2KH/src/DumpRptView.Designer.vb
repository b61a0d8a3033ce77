<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DumpRptView
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents labelTitle As System.Windows.Forms.Label
    Friend WithEvents labelHeader As System.Windows.Forms.Label
    Friend WithEvents labelTotal As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents colNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col患者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col患者氏名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col診療年月 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col用紙種別 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col保険者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col被保険者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col給付割合 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col実日数 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col請求点 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col一部負担金 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col公費1負担者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col公費1受給者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col公費1実日数 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col公費1請求点 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col公費2負担者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col公費2受給者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col公費2実日数 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col公費2請求点 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col総請求点 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnCsv As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.labelTitle = New System.Windows.Forms.Label()
        Me.labelHeader = New System.Windows.Forms.Label()
        Me.labelTotal = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.colNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col患者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col患者氏名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col診療年月 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col用紙種別 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col保険者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col被保険者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col給付割合 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col実日数 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col請求点 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col一部負担金 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col公費1負担者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col公費1受給者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col公費1実日数 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col公費1請求点 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col公費2負担者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col公費2受給者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col公費2実日数 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col公費2請求点 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col総請求点 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'labelTitle
        '
        Me.labelTitle.AutoSize = True
        Me.labelTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelTitle.Location = New System.Drawing.Point(12, 9)
        Me.labelTitle.Name = "labelTitle"
        Me.labelTitle.Size = New System.Drawing.Size(200, 16)
        Me.labelTitle.TabIndex = 0
        Me.labelTitle.Text = "レセプト内容表示 明細"
        '
        'labelHeader
        '
        Me.labelHeader.AutoSize = True
        Me.labelHeader.Location = New System.Drawing.Point(12, 34)
        Me.labelHeader.Name = "labelHeader"
        Me.labelHeader.Size = New System.Drawing.Size(300, 12)
        Me.labelHeader.TabIndex = 1
        '
        'labelTotal
        '
        Me.labelTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labelTotal.AutoSize = True
        Me.labelTotal.Location = New System.Drawing.Point(12, 414)
        Me.labelTotal.Name = "labelTotal"
        Me.labelTotal.Size = New System.Drawing.Size(300, 12)
        Me.labelTotal.TabIndex = 3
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNo, Me.col患者番号, Me.col患者氏名, Me.col診療年月, Me.col用紙種別, Me.col保険者番号, Me.col被保険者番号, Me.col給付割合, Me.col実日数, Me.col請求点, Me.col一部負担金, Me.col公費1負担者番号, Me.col公費1受給者番号, Me.col公費1実日数, Me.col公費1請求点, Me.col公費2負担者番号, Me.col公費2受給者番号, Me.col公費2実日数, Me.col公費2請求点, Me.col総請求点})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 56)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(960, 348)
        Me.DataGridView1.TabIndex = 2
        '
        'colNo
        '
        Me.colNo.HeaderText = "通番"
        Me.colNo.Name = "colNo"
        Me.colNo.ReadOnly = True
        Me.colNo.Width = 44
        '
        'col患者番号
        '
        Me.col患者番号.DataPropertyName = "患者番号"
        Me.col患者番号.HeaderText = "患者番号"
        Me.col患者番号.Name = "col患者番号"
        Me.col患者番号.ReadOnly = True
        Me.col患者番号.Width = 70
        '
        'col患者氏名
        '
        Me.col患者氏名.DataPropertyName = "患者氏名"
        Me.col患者氏名.HeaderText = "患者氏名"
        Me.col患者氏名.Name = "col患者氏名"
        Me.col患者氏名.ReadOnly = True
        Me.col患者氏名.Width = 120
        '
        'col診療年月
        '
        Me.col診療年月.DataPropertyName = "診療年月"
        Me.col診療年月.HeaderText = "診療年月"
        Me.col診療年月.Name = "col診療年月"
        Me.col診療年月.ReadOnly = True
        Me.col診療年月.Width = 64
        '
        'col用紙種別
        '
        Me.col用紙種別.DataPropertyName = "用紙種別"
        Me.col用紙種別.HeaderText = "種別"
        Me.col用紙種別.Name = "col用紙種別"
        Me.col用紙種別.ReadOnly = True
        Me.col用紙種別.Width = 44
        '
        'col保険者番号
        '
        Me.col保険者番号.DataPropertyName = "主保険保険者番号"
        Me.col保険者番号.HeaderText = "保険者番号"
        Me.col保険者番号.Name = "col保険者番号"
        Me.col保険者番号.ReadOnly = True
        Me.col保険者番号.Width = 76
        '
        'col被保険者番号
        '
        Me.col被保険者番号.DataPropertyName = "主保険被保険者番号"
        Me.col被保険者番号.HeaderText = "記号・番号"
        Me.col被保険者番号.Name = "col被保険者番号"
        Me.col被保険者番号.ReadOnly = True
        Me.col被保険者番号.Width = 110
        '
        'col給付割合
        '
        Me.col給付割合.DataPropertyName = "給付割合"
        Me.col給付割合.HeaderText = "給付割合"
        Me.col給付割合.Name = "col給付割合"
        Me.col給付割合.ReadOnly = True
        Me.col給付割合.Width = 56
        '
        'col実日数
        '
        Me.col実日数.DataPropertyName = "主保険診療実日数fromHO"
        Me.col実日数.HeaderText = "実日数"
        Me.col実日数.Name = "col実日数"
        Me.col実日数.ReadOnly = True
        Me.col実日数.Width = 52
        '
        'col請求点
        '
        Me.col請求点.DataPropertyName = "主保険分請求点fromHO"
        Me.col請求点.HeaderText = "請求点"
        Me.col請求点.Name = "col請求点"
        Me.col請求点.ReadOnly = True
        Me.col請求点.Width = 60
        '
        'col一部負担金
        '
        Me.col一部負担金.DataPropertyName = "一部負担金fromHO_12"
        Me.col一部負担金.HeaderText = "一部負担金"
        Me.col一部負担金.Name = "col一部負担金"
        Me.col一部負担金.ReadOnly = True
        Me.col一部負担金.Width = 70
        '
        'col公費1負担者番号
        '
        Me.col公費1負担者番号.DataPropertyName = "公費1保険者番号"
        Me.col公費1負担者番号.HeaderText = "公費1負担者番号"
        Me.col公費1負担者番号.Name = "col公費1負担者番号"
        Me.col公費1負担者番号.ReadOnly = True
        Me.col公費1負担者番号.Tag = "公費"
        Me.col公費1負担者番号.Width = 86
        '
        'col公費1受給者番号
        '
        Me.col公費1受給者番号.DataPropertyName = "公費1被保険者番号"
        Me.col公費1受給者番号.HeaderText = "公費1受給者番号"
        Me.col公費1受給者番号.Name = "col公費1受給者番号"
        Me.col公費1受給者番号.ReadOnly = True
        Me.col公費1受給者番号.Tag = "公費"
        Me.col公費1受給者番号.Width = 86
        '
        'col公費1実日数
        '
        Me.col公費1実日数.DataPropertyName = "公費1診療実日数"
        Me.col公費1実日数.HeaderText = "公費1日数"
        Me.col公費1実日数.Name = "col公費1実日数"
        Me.col公費1実日数.ReadOnly = True
        Me.col公費1実日数.Tag = "公費"
        Me.col公費1実日数.Width = 60
        '
        'col公費1請求点
        '
        Me.col公費1請求点.DataPropertyName = "公費1分請求点"
        Me.col公費1請求点.HeaderText = "公費1請求点"
        Me.col公費1請求点.Name = "col公費1請求点"
        Me.col公費1請求点.ReadOnly = True
        Me.col公費1請求点.Tag = "公費"
        Me.col公費1請求点.Width = 70
        '
        'col公費2負担者番号
        '
        Me.col公費2負担者番号.DataPropertyName = "公費2保険者番号"
        Me.col公費2負担者番号.HeaderText = "公費2負担者番号"
        Me.col公費2負担者番号.Name = "col公費2負担者番号"
        Me.col公費2負担者番号.ReadOnly = True
        Me.col公費2負担者番号.Tag = "公費"
        Me.col公費2負担者番号.Width = 86
        '
        'col公費2受給者番号
        '
        Me.col公費2受給者番号.DataPropertyName = "公費2被保険者番号"
        Me.col公費2受給者番号.HeaderText = "公費2受給者番号"
        Me.col公費2受給者番号.Name = "col公費2受給者番号"
        Me.col公費2受給者番号.ReadOnly = True
        Me.col公費2受給者番号.Tag = "公費"
        Me.col公費2受給者番号.Width = 86
        '
        'col公費2実日数
        '
        Me.col公費2実日数.DataPropertyName = "公費2診療実日数"
        Me.col公費2実日数.HeaderText = "公費2日数"
        Me.col公費2実日数.Name = "col公費2実日数"
        Me.col公費2実日数.ReadOnly = True
        Me.col公費2実日数.Tag = "公費"
        Me.col公費2実日数.Width = 60
        '
        'col公費2請求点
        '
        Me.col公費2請求点.DataPropertyName = "公費2分請求点"
        Me.col公費2請求点.HeaderText = "公費2請求点"
        Me.col公費2請求点.Name = "col公費2請求点"
        Me.col公費2請求点.ReadOnly = True
        Me.col公費2請求点.Tag = "公費"
        Me.col公費2請求点.Width = 70
        '
        'col総請求点
        '
        Me.col総請求点.DataPropertyName = "総請求点"
        Me.col総請求点.HeaderText = "総請求点"
        Me.col総請求点.Name = "col総請求点"
        Me.col総請求点.ReadOnly = True
        Me.col総請求点.Width = 64
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCsv.Location = New System.Drawing.Point(720, 408)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(120, 29)
        Me.btnCsv.TabIndex = 4
        Me.btnCsv.Text = "ファイルに保存"
        Me.btnCsv.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(852, 408)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 29)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'DumpRptView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 446)
        Me.Controls.Add(Me.labelTitle)
        Me.Controls.Add(Me.labelHeader)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.labelTotal)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "DumpRptView"
        Me.Text = "レセプト内容表示"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
