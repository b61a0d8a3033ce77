<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HenreiForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.FLAGDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PNAMEDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PIDNUMDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HRMONTHDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SIMONTHDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HOKENSHADataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HREASONDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HenreiBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.HenreiDataSet = New RECDN2KH.HenreiDataSet
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.HenreiTableAdapter = New RECDN2KH.HenreiDataSetTableAdapters.HenreiTableAdapter
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HenreiBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HenreiDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(190, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 37)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "返戻患者確認"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 63)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(370, 23)
        Me.TextBox1.TabIndex = 1
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FLAGDataGridViewTextBoxColumn, Me.PNAMEDataGridViewTextBoxColumn, Me.PIDNUMDataGridViewTextBoxColumn, Me.HRMONTHDataGridViewTextBoxColumn, Me.SIMONTHDataGridViewTextBoxColumn, Me.HOKENSHADataGridViewTextBoxColumn, Me.HREASONDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.HenreiBindingSource
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Location = New System.Drawing.Point(12, 106)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(629, 283)
        Me.DataGridView1.TabIndex = 2
        '
        'FLAGDataGridViewTextBoxColumn
        '
        Me.FLAGDataGridViewTextBoxColumn.DataPropertyName = "FLAG"
        Me.FLAGDataGridViewTextBoxColumn.HeaderText = "再請求"
        Me.FLAGDataGridViewTextBoxColumn.Name = "FLAGDataGridViewTextBoxColumn"
        Me.FLAGDataGridViewTextBoxColumn.Width = 75
        '
        'PNAMEDataGridViewTextBoxColumn
        '
        Me.PNAMEDataGridViewTextBoxColumn.DataPropertyName = "PNAME"
        Me.PNAMEDataGridViewTextBoxColumn.HeaderText = "患者氏名"
        Me.PNAMEDataGridViewTextBoxColumn.Name = "PNAMEDataGridViewTextBoxColumn"
        Me.PNAMEDataGridViewTextBoxColumn.Width = 150
        '
        'PIDNUMDataGridViewTextBoxColumn
        '
        Me.PIDNUMDataGridViewTextBoxColumn.DataPropertyName = "PIDNUM"
        Me.PIDNUMDataGridViewTextBoxColumn.HeaderText = "患者番号"
        Me.PIDNUMDataGridViewTextBoxColumn.Name = "PIDNUMDataGridViewTextBoxColumn"
        '
        'HRMONTHDataGridViewTextBoxColumn
        '
        Me.HRMONTHDataGridViewTextBoxColumn.DataPropertyName = "HRMONTH"
        Me.HRMONTHDataGridViewTextBoxColumn.HeaderText = "返戻月"
        Me.HRMONTHDataGridViewTextBoxColumn.Name = "HRMONTHDataGridViewTextBoxColumn"
        '
        'SIMONTHDataGridViewTextBoxColumn
        '
        Me.SIMONTHDataGridViewTextBoxColumn.DataPropertyName = "SIMONTH"
        Me.SIMONTHDataGridViewTextBoxColumn.HeaderText = "診療月"
        Me.SIMONTHDataGridViewTextBoxColumn.Name = "SIMONTHDataGridViewTextBoxColumn"
        '
        'HOKENSHADataGridViewTextBoxColumn
        '
        Me.HOKENSHADataGridViewTextBoxColumn.DataPropertyName = "HOKENSHA"
        Me.HOKENSHADataGridViewTextBoxColumn.HeaderText = "保険者番号"
        Me.HOKENSHADataGridViewTextBoxColumn.Name = "HOKENSHADataGridViewTextBoxColumn"
        '
        'HREASONDataGridViewTextBoxColumn
        '
        Me.HREASONDataGridViewTextBoxColumn.DataPropertyName = "HREASON"
        Me.HREASONDataGridViewTextBoxColumn.HeaderText = "返戻理由"
        Me.HREASONDataGridViewTextBoxColumn.Name = "HREASONDataGridViewTextBoxColumn"
        Me.HREASONDataGridViewTextBoxColumn.Width = 200
        '
        'HenreiBindingSource
        '
        Me.HenreiBindingSource.DataMember = "Henrei"
        Me.HenreiBindingSource.DataSource = Me.HenreiDataSet
        '
        'HenreiDataSet
        '
        Me.HenreiDataSet.DataSetName = "HenreiDataSet"
        Me.HenreiDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.Location = New System.Drawing.Point(399, 63)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 27)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "読み込み"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New System.Drawing.Point(495, 63)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(110, 27)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "メニューに戻る"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'HenreiTableAdapter
        '
        Me.HenreiTableAdapter.ClearBeforeFill = True
        '
        'HenreiForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Cyan
        Me.ClientSize = New System.Drawing.Size(653, 415)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "HenreiForm"
        Me.Text = "返戻患者確認"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HenreiBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HenreiDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents HenreiDataSet As RECDN2KH.HenreiDataSet
    Friend WithEvents HenreiBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents HenreiTableAdapter As RECDN2KH.HenreiDataSetTableAdapters.HenreiTableAdapter
    Friend WithEvents FLAGDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PNAMEDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PIDNUMDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HRMONTHDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIMONTHDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HOKENSHADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HREASONDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
