<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KenshinFDOut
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

    Friend WithEvents Kmonth As System.Windows.Forms.TextBox
    Friend WithEvents Kyear As System.Windows.Forms.TextBox
    Friend WithEvents Syear As System.Windows.Forms.TextBox
    Friend WithEvents Smonth As System.Windows.Forms.TextBox
    Friend WithEvents FDout As System.Windows.Forms.Button
    Friend WithEvents BackMenu As System.Windows.Forms.Button
    Friend WithEvents ラベル11 As System.Windows.Forms.Label
    Friend WithEvents ラベル13 As System.Windows.Forms.Label
    Friend WithEvents ラベル14 As System.Windows.Forms.Label
    Friend WithEvents ラベル15 As System.Windows.Forms.Label
    Friend WithEvents ラベル32 As System.Windows.Forms.Label
    Friend WithEvents ラベル66 As System.Windows.Forms.Label
    Friend WithEvents ラベル67 As System.Windows.Forms.Label
    Friend WithEvents ラベル69 As System.Windows.Forms.Label
    Friend WithEvents title As System.Windows.Forms.Label
    Friend WithEvents ラベル24 As System.Windows.Forms.Label
    Friend WithEvents label_status As System.Windows.Forms.Label
    Friend WithEvents ラベル53 As System.Windows.Forms.Label
    Friend WithEvents date_check As System.Windows.Forms.CheckBox
    Friend WithEvents フレーム23 As System.Windows.Forms.GroupBox
    Friend WithEvents ボックス10 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Kmonth = New System.Windows.Forms.TextBox()
        Me.Kyear = New System.Windows.Forms.TextBox()
        Me.Syear = New System.Windows.Forms.TextBox()
        Me.Smonth = New System.Windows.Forms.TextBox()
        Me.FDout = New System.Windows.Forms.Button()
        Me.BackMenu = New System.Windows.Forms.Button()
        Me.ラベル11 = New System.Windows.Forms.Label()
        Me.ラベル13 = New System.Windows.Forms.Label()
        Me.ラベル14 = New System.Windows.Forms.Label()
        Me.ラベル15 = New System.Windows.Forms.Label()
        Me.ラベル32 = New System.Windows.Forms.Label()
        Me.ラベル66 = New System.Windows.Forms.Label()
        Me.ラベル67 = New System.Windows.Forms.Label()
        Me.ラベル69 = New System.Windows.Forms.Label()
        Me.title = New System.Windows.Forms.Label()
        Me.ラベル24 = New System.Windows.Forms.Label()
        Me.label_status = New System.Windows.Forms.Label()
        Me.ラベル53 = New System.Windows.Forms.Label()
        Me.date_check = New System.Windows.Forms.CheckBox()
        Me.フレーム23 = New System.Windows.Forms.GroupBox()
        Me.ボックス10 = New System.Windows.Forms.Label()
        Me.フレーム23.SuspendLayout()
        Me.SuspendLayout()
        '
        'Kmonth
        '
        Me.Kmonth.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Kmonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kmonth.Location = New System.Drawing.Point(192, 143)
        Me.Kmonth.Name = "Kmonth"
        Me.Kmonth.Size = New System.Drawing.Size(67, 20)
        Me.Kmonth.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Kmonth.Enabled = True
        Me.Kmonth.ReadOnly = False
        Me.Kmonth.TabIndex = 1
        Me.Kmonth.Visible = True
        '
        'Kyear
        '
        Me.Kyear.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Kyear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kyear.Location = New System.Drawing.Point(83, 143)
        Me.Kyear.Name = "Kyear"
        Me.Kyear.Size = New System.Drawing.Size(67, 20)
        Me.Kyear.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Kyear.Enabled = True
        Me.Kyear.ReadOnly = False
        Me.Kyear.TabIndex = 0
        Me.Kyear.Visible = True
        '
        'Syear
        '
        Me.Syear.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Syear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Syear.Location = New System.Drawing.Point(83, 200)
        Me.Syear.Name = "Syear"
        Me.Syear.Size = New System.Drawing.Size(67, 20)
        Me.Syear.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Syear.Enabled = True
        Me.Syear.ReadOnly = False
        Me.Syear.TabIndex = 2
        Me.Syear.Visible = True
        '
        'Smonth
        '
        Me.Smonth.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Smonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Smonth.Location = New System.Drawing.Point(192, 200)
        Me.Smonth.Name = "Smonth"
        Me.Smonth.Size = New System.Drawing.Size(67, 20)
        Me.Smonth.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Smonth.Enabled = True
        Me.Smonth.ReadOnly = False
        Me.Smonth.TabIndex = 3
        Me.Smonth.Visible = True
        '
        'FDout
        '
        Me.FDout.BackColor = System.Drawing.SystemColors.Control
        Me.FDout.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FDout.Location = New System.Drawing.Point(177, 52)
        Me.FDout.Name = "FDout"
        Me.FDout.Size = New System.Drawing.Size(110, 30)
        Me.FDout.Text = "書き込み開始"
        Me.FDout.Enabled = True
        Me.FDout.TabIndex = 5
        Me.FDout.Visible = True
        '
        'BackMenu
        '
        Me.BackMenu.BackColor = System.Drawing.SystemColors.Control
        Me.BackMenu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BackMenu.Location = New System.Drawing.Point(30, 52)
        Me.BackMenu.Name = "BackMenu"
        Me.BackMenu.Size = New System.Drawing.Size(116, 30)
        Me.BackMenu.Text = "メニューに戻る"
        Me.BackMenu.Enabled = True
        Me.BackMenu.TabIndex = 4
        Me.BackMenu.Visible = True
        '
        'ラベル11
        '
        Me.ラベル11.BackColor = System.Drawing.Color.Transparent
        Me.ラベル11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル11.Location = New System.Drawing.Point(30, 105)
        Me.ラベル11.Name = "ラベル11"
        Me.ラベル11.Size = New System.Drawing.Size(282, 27)
        Me.ラベル11.Text = "出力データの計算年月を指定してください"
        Me.ラベル11.Visible = True
        '
        'ラベル13
        '
        Me.ラベル13.BackColor = System.Drawing.Color.Transparent
        Me.ラベル13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル13.Location = New System.Drawing.Point(158, 143)
        Me.ラベル13.Name = "ラベル13"
        Me.ラベル13.Size = New System.Drawing.Size(21, 19)
        Me.ラベル13.Text = "年"
        Me.ラベル13.Visible = True
        '
        'ラベル14
        '
        Me.ラベル14.BackColor = System.Drawing.Color.Transparent
        Me.ラベル14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル14.Location = New System.Drawing.Point(264, 143)
        Me.ラベル14.Name = "ラベル14"
        Me.ラベル14.Size = New System.Drawing.Size(21, 19)
        Me.ラベル14.Text = "月"
        Me.ラベル14.Visible = True
        '
        'ラベル15
        '
        Me.ラベル15.BackColor = System.Drawing.Color.Transparent
        Me.ラベル15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル15.Location = New System.Drawing.Point(30, 173)
        Me.ラベル15.Name = "ラベル15"
        Me.ラベル15.Size = New System.Drawing.Size(280, 22)
        Me.ラベル15.Text = "出力データの請求年月を指定してください"
        Me.ラベル15.Visible = True
        '
        'ラベル32
        '
        Me.ラベル32.BackColor = System.Drawing.Color.Transparent
        Me.ラベル32.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル32.Location = New System.Drawing.Point(41, 143)
        Me.ラベル32.Name = "ラベル32"
        Me.ラベル32.Size = New System.Drawing.Size(61, 23)
        Me.ラベル32.Text = "西暦"
        Me.ラベル32.Visible = True
        '
        'ラベル66
        '
        Me.ラベル66.BackColor = System.Drawing.Color.Transparent
        Me.ラベル66.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル66.Location = New System.Drawing.Point(41, 200)
        Me.ラベル66.Name = "ラベル66"
        Me.ラベル66.Size = New System.Drawing.Size(61, 22)
        Me.ラベル66.Text = "西暦"
        Me.ラベル66.Visible = True
        '
        'ラベル67
        '
        Me.ラベル67.BackColor = System.Drawing.Color.Transparent
        Me.ラベル67.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル67.Location = New System.Drawing.Point(158, 200)
        Me.ラベル67.Name = "ラベル67"
        Me.ラベル67.Size = New System.Drawing.Size(21, 19)
        Me.ラベル67.Text = "年"
        Me.ラベル67.Visible = True
        '
        'ラベル69
        '
        Me.ラベル69.BackColor = System.Drawing.Color.Transparent
        Me.ラベル69.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル69.Location = New System.Drawing.Point(264, 200)
        Me.ラベル69.Name = "ラベル69"
        Me.ラベル69.Size = New System.Drawing.Size(21, 19)
        Me.ラベル69.Text = "月"
        Me.ラベル69.Visible = True
        '
        'title
        '
        Me.title.BackColor = System.Drawing.Color.Transparent
        Me.title.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.title.Location = New System.Drawing.Point(8, 8)
        Me.title.Name = "title"
        Me.title.Size = New System.Drawing.Size(237, 26)
        Me.title.Text = "レセ電算請求データ出力"
        Me.title.Visible = True
        '
        'ラベル24
        '
        Me.ラベル24.BackColor = System.Drawing.Color.Transparent
        Me.ラベル24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル24.Location = New System.Drawing.Point(3, 12)
        Me.ラベル24.Name = "ラベル24"
        Me.ラベル24.Size = New System.Drawing.Size(87, 19)
        Me.ラベル24.Text = "進捗状況"
        Me.ラベル24.Visible = True
        '
        'label_status
        '
        Me.label_status.BackColor = System.Drawing.Color.Transparent
        Me.label_status.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label_status.Location = New System.Drawing.Point(22, 328)
        Me.label_status.Name = "label_status"
        Me.label_status.Size = New System.Drawing.Size(290, 53)
        Me.label_status.Text = ""
        Me.label_status.Visible = True
        '
        'ラベル53
        '
        Me.ラベル53.BackColor = System.Drawing.Color.Transparent
        Me.ラベル53.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル53.Location = New System.Drawing.Point(45, 260)
        Me.ラベル53.Name = "ラベル53"
        Me.ラベル53.Size = New System.Drawing.Size(263, 20)
        Me.ラベル53.Text = "今日をデータ提出日としない"
        Me.ラベル53.Visible = True
        '
        'date_check
        '
        Me.date_check.Location = New System.Drawing.Point(27, 264)
        Me.date_check.Name = "date_check"
        Me.date_check.Size = New System.Drawing.Size(20, 19)
        Me.date_check.Enabled = True
        Me.date_check.TabIndex = 7
        Me.date_check.Visible = True
        '
        'フレーム23
        '
        Me.フレーム23.Controls.Add(Me.ラベル24)
        Me.フレーム23.BackColor = System.Drawing.Color.Transparent
        Me.フレーム23.Location = New System.Drawing.Point(15, 294)
        Me.フレーム23.Name = "フレーム23"
        Me.フレーム23.Size = New System.Drawing.Size(310, 92)
        '
        'ボックス10
        '
        Me.ボックス10.BackColor = System.Drawing.Color.Transparent
        Me.ボックス10.Location = New System.Drawing.Point(15, 98)
        Me.ボックス10.Name = "ボックス10"
        Me.ボックス10.Size = New System.Drawing.Size(310, 147)
        Me.ボックス10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'KenshinFDOut
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(128, 255, 255)
        Me.ClientSize = New System.Drawing.Size(340, 396)
        Me.Controls.Add(Me.Kmonth)
        Me.Controls.Add(Me.Kyear)
        Me.Controls.Add(Me.Syear)
        Me.Controls.Add(Me.Smonth)
        Me.Controls.Add(Me.FDout)
        Me.Controls.Add(Me.BackMenu)
        Me.Controls.Add(Me.ラベル11)
        Me.Controls.Add(Me.ラベル13)
        Me.Controls.Add(Me.ラベル14)
        Me.Controls.Add(Me.ラベル15)
        Me.Controls.Add(Me.ラベル32)
        Me.Controls.Add(Me.ラベル66)
        Me.Controls.Add(Me.ラベル67)
        Me.Controls.Add(Me.ラベル69)
        Me.Controls.Add(Me.title)
        Me.Controls.Add(Me.label_status)
        Me.Controls.Add(Me.ラベル53)
        Me.Controls.Add(Me.date_check)
        Me.Controls.Add(Me.フレーム23)
        Me.Controls.Add(Me.ボックス10)
        Me.Name = "KenshinFDOut"
        Me.Text = "レセプト電算化ファイル出力"
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        Me.フレーム23.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
