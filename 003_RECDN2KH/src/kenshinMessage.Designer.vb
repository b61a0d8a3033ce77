Partial Class kenshinMessage
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents コマンド62 As System.Windows.Forms.Button
    Friend WithEvents ラベル63 As System.Windows.Forms.Label
    Friend WithEvents RecordSelector1 As RecordSelector
    Friend WithEvents kenshinMessageDataSet1 As RECDN2KH.kenshinMessageDataSet
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.コマンド62 = New System.Windows.Forms.Button
        Me.ラベル63 = New System.Windows.Forms.Label
        Me.RecordSelector1 = New RECDN2KH.RecordSelector
        Me.kenshinMessageDataSet1 = New RECDN2KH.kenshinMessageDataSet
        CType(Me.kenshinMessageDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'コマンド62
        '
        Me.コマンド62.BackColor = System.Drawing.SystemColors.Control
        Me.コマンド62.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.コマンド62.Location = New System.Drawing.Point(196, 173)
        Me.コマンド62.Name = "コマンド62"
        Me.コマンド62.Size = New System.Drawing.Size(135, 30)
        Me.コマンド62.Text = "OK"
        Me.コマンド62.Enabled = True
        Me.コマンド62.TabIndex = 0
        Me.コマンド62.Visible = True
        '
        'ラベル63
        '
        Me.ラベル63.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル63.Location = New System.Drawing.Point(15, 15)
        Me.ラベル63.Name = "ラベル63"
        Me.ラベル63.Size = New System.Drawing.Size(502, 151)
        Me.ラベル63.Text = "ラベル"
        Me.ラベル63.Visible = True
        '
        'RecordSelector1
        '
        Me.RecordSelector1.DataSetSorce = Nothing
        Me.RecordSelector1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RecordSelector1.Name = "RecordSelector1"
        Me.RecordSelector1.TableName = Nothing
        Me.RecordSelector1.TabStop = False
        Me.RecordSelector1.Size = New System.Drawing.Size(360, 16)
        Me.RecordSelector1.Location = New System.Drawing.Point(0, 207)
        Me.RecordSelector1.Visible = False
        '
        'kenshinMessageDataSet1
        '
        Me.kenshinMessageDataSet1.DataSetName = "kenshinMessageDataSet"
        Me.kenshinMessageDataSet1.Locale = New System.Globalization.CultureInfo("ja-JP")
        '
        'kenshinMessage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(525, 223)
        Me.Controls.Add(Me.RecordSelector1)
        Me.Controls.Add(Me.コマンド62)
        Me.Controls.Add(Me.ラベル63)
        Me.Name = "kenshinMessage"
        Me.Text = "バージョン情報"
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        CType(Me.kenshinMessageDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
