<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDdump_Exp_Shaho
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

    Friend WithEvents combobox_ihorou_kubun As System.Windows.Forms.ComboBox
    Friend WithEvents combobox_iho_hobetu As System.Windows.Forms.ComboBox
    Friend WithEvents combobox_kouhi_kubun As System.Windows.Forms.ComboBox
    Friend WithEvents combobox_kouhi_hobetu As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.combobox_ihorou_kubun = New System.Windows.Forms.ComboBox()
        Me.combobox_iho_hobetu = New System.Windows.Forms.ComboBox()
        Me.combobox_kouhi_kubun = New System.Windows.Forms.ComboBox()
        Me.combobox_kouhi_hobetu = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'combobox_ihorou_kubun
        '
        Me.combobox_ihorou_kubun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combobox_ihorou_kubun.Location = New System.Drawing.Point(12, 12)
        Me.combobox_ihorou_kubun.Name = "combobox_ihorou_kubun"
        Me.combobox_ihorou_kubun.Size = New System.Drawing.Size(200, 20)
        Me.combobox_ihorou_kubun.TabIndex = 0
        '
        'combobox_iho_hobetu
        '
        Me.combobox_iho_hobetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combobox_iho_hobetu.Location = New System.Drawing.Point(12, 42)
        Me.combobox_iho_hobetu.Name = "combobox_iho_hobetu"
        Me.combobox_iho_hobetu.Size = New System.Drawing.Size(200, 20)
        Me.combobox_iho_hobetu.TabIndex = 1
        '
        'combobox_kouhi_kubun
        '
        Me.combobox_kouhi_kubun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combobox_kouhi_kubun.Location = New System.Drawing.Point(12, 72)
        Me.combobox_kouhi_kubun.Name = "combobox_kouhi_kubun"
        Me.combobox_kouhi_kubun.Size = New System.Drawing.Size(200, 20)
        Me.combobox_kouhi_kubun.TabIndex = 2
        '
        'combobox_kouhi_hobetu
        '
        Me.combobox_kouhi_hobetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combobox_kouhi_hobetu.Location = New System.Drawing.Point(12, 102)
        Me.combobox_kouhi_hobetu.Name = "combobox_kouhi_hobetu"
        Me.combobox_kouhi_hobetu.Size = New System.Drawing.Size(200, 20)
        Me.combobox_kouhi_hobetu.TabIndex = 3
        '
        'FDdump_Exp_Shaho
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 132)
        Me.Controls.Add(Me.combobox_ihorou_kubun)
        Me.Controls.Add(Me.combobox_iho_hobetu)
        Me.Controls.Add(Me.combobox_kouhi_kubun)
        Me.Controls.Add(Me.combobox_kouhi_hobetu)
        Me.Name = "FDdump_Exp_Shaho"
        Me.Text = "明細出力条件（社保）"
        Me.ResumeLayout(False)

    End Sub
End Class
