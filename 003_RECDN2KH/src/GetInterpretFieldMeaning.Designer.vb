<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GetInterpretFieldMeaning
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

    Friend WithEvents コマンド0 As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.コマンド0 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'コマンド0
        '
        Me.コマンド0.BackColor = System.Drawing.SystemColors.Control
        Me.コマンド0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.コマンド0.Location = New System.Drawing.Point(124, 52)
        Me.コマンド0.Name = "コマンド0"
        Me.コマンド0.Size = New System.Drawing.Size(113, 26)
        Me.コマンド0.Text = "コマンド0"
        Me.コマンド0.Enabled = True
        Me.コマンド0.TabIndex = 0
        Me.コマンド0.Visible = True
        '
        'GetInterpretFieldMeaning
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(377, 113)
        Me.Controls.Add(Me.コマンド0)
        Me.Name = "GetInterpretFieldMeaning"
        Me.Text = ""
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        Me.ResumeLayout(False)

    End Sub

End Class
