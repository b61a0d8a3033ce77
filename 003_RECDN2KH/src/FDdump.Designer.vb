<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDdump
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents TxtBoxDrive As System.Windows.Forms.TextBox
    Friend WithEvents FDprev As System.Windows.Forms.Button
    Friend WithEvents backmenu As System.Windows.Forms.Button
    Friend WithEvents FD_re_prev As System.Windows.Forms.Button
    Friend WithEvents ラベル1 As System.Windows.Forms.Label
    Friend WithEvents ラベル35 As System.Windows.Forms.Label
    Friend WithEvents ラベル9 As System.Windows.Forms.Label
    Friend WithEvents ラベル8 As System.Windows.Forms.Label
    Friend WithEvents label_statusDump As System.Windows.Forms.Label
    Friend WithEvents フレーム0 As System.Windows.Forms.GroupBox
    Friend WithEvents フレーム6 As System.Windows.Forms.GroupBox
    Friend WithEvents フレーム7 As System.Windows.Forms.GroupBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    '変更するには、Windows フォーム デザイナーを使用してください。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtBoxDrive = New System.Windows.Forms.TextBox
        Me.FDprev = New System.Windows.Forms.Button
        Me.backmenu = New System.Windows.Forms.Button
        Me.FD_re_prev = New System.Windows.Forms.Button
        Me.ラベル1 = New System.Windows.Forms.Label
        Me.ラベル35 = New System.Windows.Forms.Label
        Me.ラベル9 = New System.Windows.Forms.Label
        Me.ラベル8 = New System.Windows.Forms.Label
        Me.label_statusDump = New System.Windows.Forms.Label
        Me.フレーム0 = New System.Windows.Forms.GroupBox
        Me.フレーム6 = New System.Windows.Forms.GroupBox
        Me.フレーム7 = New System.Windows.Forms.GroupBox
        Me.フレーム0.SuspendLayout()
        Me.フレーム7.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtBoxDrive
        '
        Me.TxtBoxDrive.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBoxDrive.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBoxDrive.Location = New System.Drawing.Point(230, 102)
        Me.TxtBoxDrive.Name = "TxtBoxDrive"
        Me.TxtBoxDrive.Size = New System.Drawing.Size(71, 23)
        Me.TxtBoxDrive.TabIndex = 1
        '
        'FDprev
        '
        Me.FDprev.BackColor = System.Drawing.SystemColors.Control
        Me.FDprev.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FDprev.Location = New System.Drawing.Point(192, 147)
        Me.FDprev.Name = "FDprev"
        Me.FDprev.Size = New System.Drawing.Size(107, 30)
        Me.FDprev.TabIndex = 2
        Me.FDprev.Text = "処理開始"
        Me.FDprev.UseVisualStyleBackColor = False
        '
        'backmenu
        '
        Me.backmenu.BackColor = System.Drawing.SystemColors.Control
        Me.backmenu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.backmenu.Location = New System.Drawing.Point(41, 147)
        Me.backmenu.Name = "backmenu"
        Me.backmenu.Size = New System.Drawing.Size(118, 31)
        Me.backmenu.TabIndex = 3
        Me.backmenu.Text = "メニューに戻る"
        Me.backmenu.UseVisualStyleBackColor = False
        '
        'FD_re_prev
        '
        Me.FD_re_prev.BackColor = System.Drawing.SystemColors.Control
        Me.FD_re_prev.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FD_re_prev.Location = New System.Drawing.Point(192, 234)
        Me.FD_re_prev.Name = "FD_re_prev"
        Me.FD_re_prev.Size = New System.Drawing.Size(107, 30)
        Me.FD_re_prev.TabIndex = 5
        Me.FD_re_prev.Text = "処理開始"
        Me.FD_re_prev.UseVisualStyleBackColor = False
        '
        'ラベル1
        '
        Me.ラベル1.BackColor = System.Drawing.Color.Transparent
        Me.ラベル1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル1.Location = New System.Drawing.Point(0, -36)
        Me.ラベル1.Name = "ラベル1"
        Me.ラベル1.Size = New System.Drawing.Size(254, 26)
        Me.ラベル1.TabIndex = 0
        Me.ラベル1.Text = "レセ電算請求データ内容表示"
        '
        'ラベル35
        '
        Me.ラベル35.BackColor = System.Drawing.Color.Transparent
        Me.ラベル35.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル35.Location = New System.Drawing.Point(26, 71)
        Me.ラベル35.Name = "ラベル35"
        Me.ラベル35.Size = New System.Drawing.Size(279, 32)
        Me.ラベル35.TabIndex = 6
        Me.ラベル35.Text = "メディアを入れるドライブ名を指定してください。"
        '
        'ラベル9
        '
        Me.ラベル9.BackColor = System.Drawing.Color.Transparent
        Me.ラベル9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル9.Location = New System.Drawing.Point(26, 204)
        Me.ラベル9.Name = "ラベル9"
        Me.ラベル9.Size = New System.Drawing.Size(280, 33)
        Me.ラベル9.TabIndex = 7
        Me.ラベル9.Text = "前回インポートしたレセ電算請求データについて再度レポート表示"
        '
        'ラベル8
        '
        Me.ラベル8.BackColor = System.Drawing.Color.Transparent
        Me.ラベル8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル8.Location = New System.Drawing.Point(11, 11)
        Me.ラベル8.Name = "ラベル8"
        Me.ラベル8.Size = New System.Drawing.Size(87, 19)
        Me.ラベル8.TabIndex = 0
        Me.ラベル8.Text = "進捗状況"
        '
        'label_statusDump
        '
        Me.label_statusDump.BackColor = System.Drawing.Color.Transparent
        Me.label_statusDump.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label_statusDump.Location = New System.Drawing.Point(22, 313)
        Me.label_statusDump.Name = "label_statusDump"
        Me.label_statusDump.Size = New System.Drawing.Size(290, 53)
        Me.label_statusDump.TabIndex = 8
        '
        'フレーム0
        '
        Me.フレーム0.BackColor = System.Drawing.Color.Transparent
        Me.フレーム0.Controls.Add(Me.ラベル1)
        Me.フレーム0.Location = New System.Drawing.Point(11, 51)
        Me.フレーム0.Name = "フレーム0"
        Me.フレーム0.Size = New System.Drawing.Size(310, 137)
        Me.フレーム0.TabIndex = 9
        Me.フレーム0.TabStop = False
        '
        'フレーム6
        '
        Me.フレーム6.BackColor = System.Drawing.Color.Transparent
        Me.フレーム6.Location = New System.Drawing.Point(11, 192)
        Me.フレーム6.Name = "フレーム6"
        Me.フレーム6.Size = New System.Drawing.Size(310, 83)
        Me.フレーム6.TabIndex = 10
        Me.フレーム6.TabStop = False
        '
        'フレーム7
        '
        Me.フレーム7.BackColor = System.Drawing.Color.Transparent
        Me.フレーム7.Controls.Add(Me.ラベル8)
        Me.フレーム7.Location = New System.Drawing.Point(11, 283)
        Me.フレーム7.Name = "フレーム7"
        Me.フレーム7.Size = New System.Drawing.Size(310, 92)
        Me.フレーム7.TabIndex = 11
        Me.フレーム7.TabStop = False
        '
        'FDdump
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(341, 396)
        Me.Controls.Add(Me.TxtBoxDrive)
        Me.Controls.Add(Me.FDprev)
        Me.Controls.Add(Me.backmenu)
        Me.Controls.Add(Me.FD_re_prev)
        Me.Controls.Add(Me.ラベル35)
        Me.Controls.Add(Me.ラベル9)
        Me.Controls.Add(Me.label_statusDump)
        Me.Controls.Add(Me.フレーム0)
        Me.Controls.Add(Me.フレーム6)
        Me.Controls.Add(Me.フレーム7)
        Me.Name = "FDdump"
        Me.フレーム0.ResumeLayout(False)
        Me.フレーム7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
