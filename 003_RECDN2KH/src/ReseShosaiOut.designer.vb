<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReseShosaiOut
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents text1 As System.Windows.Forms.TextBox
    Friend WithEvents sansyo As System.Windows.Forms.Button
    Friend WithEvents shosaiok As System.Windows.Forms.Button
    Friend WithEvents ラベル3 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.text1 = New System.Windows.Forms.TextBox
        Me.sansyo = New System.Windows.Forms.Button
        Me.shosaiok = New System.Windows.Forms.Button
        Me.ラベル3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'text1
        '
        Me.text1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.text1.Location = New System.Drawing.Point(7, 45)
        Me.text1.Name = "text1"
        Me.text1.Size = New System.Drawing.Size(302, 20)
        Me.text1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.text1.Enabled = True
        Me.text1.ReadOnly = False
        Me.text1.TabIndex = 0
        Me.text1.Visible = True
        '
        'sansyo
        '
        Me.sansyo.BackColor = System.Drawing.SystemColors.Control
        Me.sansyo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.sansyo.Location = New System.Drawing.Point(317, 45)
        Me.sansyo.Name = "sansyo"
        Me.sansyo.Size = New System.Drawing.Size(113, 22)
        Me.sansyo.Text = "参照"
        Me.sansyo.Enabled = True
        Me.sansyo.TabIndex = 1
        Me.sansyo.Visible = True
        '
        'shosaiok
        '
        Me.shosaiok.BackColor = System.Drawing.SystemColors.Control
        Me.shosaiok.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.shosaiok.Location = New System.Drawing.Point(317, 7)
        Me.shosaiok.Name = "shosaiok"
        Me.shosaiok.Size = New System.Drawing.Size(113, 25)
        Me.shosaiok.Text = "OK"
        Me.shosaiok.Enabled = True
        Me.shosaiok.TabIndex = 2
        Me.shosaiok.Visible = True
        '
        'ラベル3
        '
        Me.ラベル3.BackColor = System.Drawing.Color.Transparent
        Me.ラベル3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル3.Location = New System.Drawing.Point(7, 7)
        Me.ラベル3.Name = "ラベル3"
        Me.ラベル3.Size = New System.Drawing.Size(310, 24)
        Me.ラベル3.Text = "RECEIPTC.UKEの場所を指定してください"
        Me.ラベル3.Visible = True
        '
        'ReseShosaiOut
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(438, 75)
        Me.Controls.Add(Me.text1)
        Me.Controls.Add(Me.sansyo)
        Me.Controls.Add(Me.shosaiok)
        Me.Controls.Add(Me.ラベル3)
        Me.Name = "ReseShosaiOut"
        Me.Text = ""
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        Me.ResumeLayout(False)

    End Sub

End Class
