<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class KenshinSelectZip
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents Out As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents HokenshaList As System.Windows.Forms.ListBox
    Friend WithEvents title As System.Windows.Forms.Label
    Friend WithEvents ラベル57 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Out = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.HokenshaList = New System.Windows.Forms.ListBox
        Me.title = New System.Windows.Forms.Label
        Me.ラベル57 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Out
        '
        Me.Out.BackColor = System.Drawing.SystemColors.Control
        Me.Out.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Out.Location = New System.Drawing.Point(181, 45)
        Me.Out.Name = "Out"
        Me.Out.Size = New System.Drawing.Size(110, 30)
        Me.Out.Text = "書き込み開始"
        Me.Out.Enabled = True
        Me.Out.TabIndex = 1
        Me.Out.Visible = True
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cancel.Location = New System.Drawing.Point(30, 45)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(116, 30)
        Me.Cancel.Text = "キャンセル"
        Me.Cancel.Enabled = True
        Me.Cancel.TabIndex = 0
        Me.Cancel.Visible = True
        '
        'HokenshaList
        '
        Me.HokenshaList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HokenshaList.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HokenshaList.Location = New System.Drawing.Point(37, 151)
        Me.HokenshaList.Name = "HokenshaList"
        Me.HokenshaList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HokenshaList.Size = New System.Drawing.Size(257, 200)
        Me.HokenshaList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HokenshaList.Enabled = True
        Me.HokenshaList.TabIndex = 2
        Me.HokenshaList.Visible = True
        '
        'title
        '
        Me.title.BackColor = System.Drawing.Color.Transparent
        Me.title.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.title.Location = New System.Drawing.Point(30, 3)
        Me.title.Name = "title"
        Me.title.Size = New System.Drawing.Size(261, 34)
        Me.title.Text = "アーカイブする保険者を選択"
        Me.title.Visible = True
        '
        'ラベル57
        '
        Me.ラベル57.BackColor = System.Drawing.Color.Transparent
        Me.ラベル57.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル57.Location = New System.Drawing.Point(26, 90)
        Me.ラベル57.Name = "ラベル57"
        Me.ラベル57.Size = New System.Drawing.Size(283, 45)
        Me.ラベル57.Text = "データを出力する保険者を、下記のリストにおいて反転させて指定してください。"
        Me.ラベル57.Visible = True
        '
        'KenshinSelectZip
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(325, 366)
        Me.Controls.Add(Me.Out)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.HokenshaList)
        Me.Controls.Add(Me.title)
        Me.Controls.Add(Me.ラベル57)
        Me.Name = "KenshinSelectZip"
        Me.Text = "レセプト電算化ファイル出力"
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        Me.ResumeLayout(False)

    End Sub
End Class
