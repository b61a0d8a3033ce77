<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDoutSeikyuMonth
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Syear As System.Windows.Forms.TextBox
    Friend WithEvents Smonth As System.Windows.Forms.TextBox
    Friend WithEvents FDbutton As System.Windows.Forms.RadioButton
    Friend WithEvents MObutton As System.Windows.Forms.RadioButton
    Friend WithEvents FDout As System.Windows.Forms.Button
    Friend WithEvents BackMenu As System.Windows.Forms.Button
    Friend WithEvents optCheckYes As System.Windows.Forms.RadioButton
    Friend WithEvents optCheckNo As System.Windows.Forms.RadioButton
    Friend WithEvents kokuho As System.Windows.Forms.RadioButton
    Friend WithEvents shaho As System.Windows.Forms.RadioButton
    Friend WithEvents ラベル15 As System.Windows.Forms.Label
    Friend WithEvents ラベル66 As System.Windows.Forms.Label
    Friend WithEvents ラベル67 As System.Windows.Forms.Label
    Friend WithEvents ラベル69 As System.Windows.Forms.Label
    Friend WithEvents title As System.Windows.Forms.Label
    Friend WithEvents ラベル52 As System.Windows.Forms.Label
    Friend WithEvents FDlabel As System.Windows.Forms.Label
    Friend WithEvents MOlabel As System.Windows.Forms.Label
    Friend WithEvents ラベル24 As System.Windows.Forms.Label
    Friend WithEvents label_status As System.Windows.Forms.Label
    Friend WithEvents ラベル41 As System.Windows.Forms.Label
    Friend WithEvents lblCheckYes As System.Windows.Forms.Label
    Friend WithEvents lblCheckNo As System.Windows.Forms.Label
    Friend WithEvents ラベル44 As System.Windows.Forms.Label
    Friend WithEvents ラベル45 As System.Windows.Forms.Label
    Friend WithEvents ラベル47 As System.Windows.Forms.Label
    Friend WithEvents ラベル49 As System.Windows.Forms.Label
    Friend WithEvents chb_fukuhon As System.Windows.Forms.CheckBox
    Friend WithEvents DriveType As System.Windows.Forms.GroupBox
    Friend WithEvents フレーム23 As System.Windows.Forms.GroupBox
    Friend WithEvents frmDataCheck As System.Windows.Forms.GroupBox
    Friend WithEvents optTeisyutu As System.Windows.Forms.GroupBox
    Friend WithEvents ボックス10 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Syear = New System.Windows.Forms.TextBox()
        Me.Smonth = New System.Windows.Forms.TextBox()
        Me.FDbutton = New System.Windows.Forms.RadioButton()
        Me.MObutton = New System.Windows.Forms.RadioButton()
        Me.FDout = New System.Windows.Forms.Button()
        Me.BackMenu = New System.Windows.Forms.Button()
        Me.optCheckYes = New System.Windows.Forms.RadioButton()
        Me.optCheckNo = New System.Windows.Forms.RadioButton()
        Me.kokuho = New System.Windows.Forms.RadioButton()
        Me.shaho = New System.Windows.Forms.RadioButton()
        Me.ラベル15 = New System.Windows.Forms.Label()
        Me.ラベル66 = New System.Windows.Forms.Label()
        Me.ラベル67 = New System.Windows.Forms.Label()
        Me.ラベル69 = New System.Windows.Forms.Label()
        Me.title = New System.Windows.Forms.Label()
        Me.ラベル52 = New System.Windows.Forms.Label()
        Me.FDlabel = New System.Windows.Forms.Label()
        Me.MOlabel = New System.Windows.Forms.Label()
        Me.ラベル24 = New System.Windows.Forms.Label()
        Me.label_status = New System.Windows.Forms.Label()
        Me.ラベル41 = New System.Windows.Forms.Label()
        Me.lblCheckYes = New System.Windows.Forms.Label()
        Me.lblCheckNo = New System.Windows.Forms.Label()
        Me.ラベル44 = New System.Windows.Forms.Label()
        Me.ラベル45 = New System.Windows.Forms.Label()
        Me.ラベル47 = New System.Windows.Forms.Label()
        Me.ラベル49 = New System.Windows.Forms.Label()
        Me.chb_fukuhon = New System.Windows.Forms.CheckBox()
        Me.DriveType = New System.Windows.Forms.GroupBox()
        Me.フレーム23 = New System.Windows.Forms.GroupBox()
        Me.frmDataCheck = New System.Windows.Forms.GroupBox()
        Me.optTeisyutu = New System.Windows.Forms.GroupBox()
        Me.ボックス10 = New System.Windows.Forms.Label()
        Me.DriveType.SuspendLayout()
        Me.フレーム23.SuspendLayout()
        Me.frmDataCheck.SuspendLayout()
        Me.optTeisyutu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Syear
        '
        Me.Syear.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Syear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Syear.Location = New System.Drawing.Point(81, 72)
        Me.Syear.Name = "Syear"
        Me.Syear.Size = New System.Drawing.Size(67, 23)
        Me.Syear.TabIndex = 2
        '
        'Smonth
        '
        Me.Smonth.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Smonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Smonth.Location = New System.Drawing.Point(194, 72)
        Me.Smonth.Name = "Smonth"
        Me.Smonth.Size = New System.Drawing.Size(67, 23)
        Me.Smonth.TabIndex = 3
        '
        'FDbutton
        '
        Me.FDbutton.Checked = True
        Me.FDbutton.Location = New System.Drawing.Point(41, 36)
        Me.FDbutton.Name = "FDbutton"
        Me.FDbutton.Size = New System.Drawing.Size(17, 19)
        Me.FDbutton.TabIndex = 4
        Me.FDbutton.TabStop = True
        Me.FDbutton.Tag = "1"
        '
        'MObutton
        '
        Me.MObutton.Location = New System.Drawing.Point(185, 37)
        Me.MObutton.Name = "MObutton"
        Me.MObutton.Size = New System.Drawing.Size(17, 19)
        Me.MObutton.TabIndex = 3
        Me.MObutton.Tag = "2"
        '
        'FDout
        '
        Me.FDout.BackColor = System.Drawing.SystemColors.Control
        Me.FDout.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FDout.Location = New System.Drawing.Point(185, 331)
        Me.FDout.Name = "FDout"
        Me.FDout.Size = New System.Drawing.Size(110, 30)
        Me.FDout.TabIndex = 9
        Me.FDout.Text = "書き込み開始"
        Me.FDout.UseVisualStyleBackColor = False
        '
        'BackMenu
        '
        Me.BackMenu.BackColor = System.Drawing.SystemColors.Control
        Me.BackMenu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BackMenu.Location = New System.Drawing.Point(41, 331)
        Me.BackMenu.Name = "BackMenu"
        Me.BackMenu.Size = New System.Drawing.Size(116, 30)
        Me.BackMenu.TabIndex = 8
        Me.BackMenu.Text = "メニューに戻る"
        Me.BackMenu.UseVisualStyleBackColor = False
        '
        'optCheckYes
        '
        Me.optCheckYes.Checked = True
        Me.optCheckYes.Location = New System.Drawing.Point(41, 38)
        Me.optCheckYes.Name = "optCheckYes"
        Me.optCheckYes.Size = New System.Drawing.Size(17, 16)
        Me.optCheckYes.TabIndex = 3
        Me.optCheckYes.TabStop = True
        Me.optCheckYes.Tag = "1"
        '
        'optCheckNo
        '
        Me.optCheckNo.Location = New System.Drawing.Point(185, 38)
        Me.optCheckNo.Name = "optCheckNo"
        Me.optCheckNo.Size = New System.Drawing.Size(17, 16)
        Me.optCheckNo.TabIndex = 2
        Me.optCheckNo.Tag = "0"
        '
        'kokuho
        '
        Me.kokuho.Checked = True
        Me.kokuho.Location = New System.Drawing.Point(41, 35)
        Me.kokuho.Name = "kokuho"
        Me.kokuho.Size = New System.Drawing.Size(17, 16)
        Me.kokuho.TabIndex = 4
        Me.kokuho.TabStop = True
        Me.kokuho.Tag = "1"
        '
        'shaho
        '
        Me.shaho.Location = New System.Drawing.Point(185, 35)
        Me.shaho.Name = "shaho"
        Me.shaho.Size = New System.Drawing.Size(17, 16)
        Me.shaho.TabIndex = 3
        Me.shaho.Tag = "2"
        '
        'ラベル15
        '
        Me.ラベル15.BackColor = System.Drawing.Color.Transparent
        Me.ラベル15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル15.Location = New System.Drawing.Point(22, 48)
        Me.ラベル15.Name = "ラベル15"
        Me.ラベル15.Size = New System.Drawing.Size(299, 22)
        Me.ラベル15.TabIndex = 13
        Me.ラベル15.Text = "出力データの請求年月を指定してください"
        '
        'ラベル66
        '
        Me.ラベル66.BackColor = System.Drawing.Color.Transparent
        Me.ラベル66.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル66.Location = New System.Drawing.Point(39, 72)
        Me.ラベル66.Name = "ラベル66"
        Me.ラベル66.Size = New System.Drawing.Size(61, 22)
        Me.ラベル66.TabIndex = 15
        Me.ラベル66.Text = "西暦"
        '
        'ラベル67
        '
        Me.ラベル67.BackColor = System.Drawing.Color.Transparent
        Me.ラベル67.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル67.Location = New System.Drawing.Point(156, 72)
        Me.ラベル67.Name = "ラベル67"
        Me.ラベル67.Size = New System.Drawing.Size(21, 19)
        Me.ラベル67.TabIndex = 16
        Me.ラベル67.Text = "年"
        '
        'ラベル69
        '
        Me.ラベル69.BackColor = System.Drawing.Color.Transparent
        Me.ラベル69.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル69.Location = New System.Drawing.Point(262, 72)
        Me.ラベル69.Name = "ラベル69"
        Me.ラベル69.Size = New System.Drawing.Size(21, 19)
        Me.ラベル69.TabIndex = 17
        Me.ラベル69.Text = "月"
        '
        'title
        '
        Me.title.BackColor = System.Drawing.Color.Transparent
        Me.title.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.title.Location = New System.Drawing.Point(8, 8)
        Me.title.Name = "title"
        Me.title.Size = New System.Drawing.Size(237, 26)
        Me.title.TabIndex = 18
        Me.title.Text = "レセ電算請求データ出力"
        '
        'ラベル52
        '
        Me.ラベル52.BackColor = System.Drawing.Color.Transparent
        Me.ラベル52.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル52.Location = New System.Drawing.Point(11, 15)
        Me.ラベル52.Name = "ラベル52"
        Me.ラベル52.Size = New System.Drawing.Size(295, 21)
        Me.ラベル52.TabIndex = 2
        Me.ラベル52.Text = "データを書き込むメディアを指定してください"
        '
        'FDlabel
        '
        Me.FDlabel.BackColor = System.Drawing.Color.Transparent
        Me.FDlabel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FDlabel.Location = New System.Drawing.Point(56, 39)
        Me.FDlabel.Name = "FDlabel"
        Me.FDlabel.Size = New System.Drawing.Size(105, 19)
        Me.FDlabel.TabIndex = 1
        Me.FDlabel.Text = "フロッピーディスク"
        '
        'MOlabel
        '
        Me.MOlabel.BackColor = System.Drawing.Color.Transparent
        Me.MOlabel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MOlabel.Location = New System.Drawing.Point(200, 39)
        Me.MOlabel.Name = "MOlabel"
        Me.MOlabel.Size = New System.Drawing.Size(34, 19)
        Me.MOlabel.TabIndex = 0
        Me.MOlabel.Text = "MO"
        '
        'ラベル24
        '
        Me.ラベル24.BackColor = System.Drawing.Color.Transparent
        Me.ラベル24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル24.Location = New System.Drawing.Point(11, 12)
        Me.ラベル24.Name = "ラベル24"
        Me.ラベル24.Size = New System.Drawing.Size(87, 19)
        Me.ラベル24.TabIndex = 0
        Me.ラベル24.Text = "進捗状況"
        '
        'label_status
        '
        Me.label_status.BackColor = System.Drawing.Color.Transparent
        Me.label_status.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label_status.ForeColor = System.Drawing.Color.FromArgb(255, 0, 0)
        Me.label_status.Location = New System.Drawing.Point(26, 396)
        Me.label_status.Name = "label_status"
        Me.label_status.Size = New System.Drawing.Size(290, 53)
        Me.label_status.TabIndex = 19
        Me.label_status.Text = "CSVファイル出力に失敗しました。"
        '
        'ラベル41
        '
        Me.ラベル41.BackColor = System.Drawing.Color.Transparent
        Me.ラベル41.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル41.Location = New System.Drawing.Point(109, 302)
        Me.ラベル41.Name = "ラベル41"
        Me.ラベル41.Size = New System.Drawing.Size(136, 17)
        Me.ラベル41.TabIndex = 20
        Me.ラベル41.Text = "副本を作成する"
        '
        'lblCheckYes
        '
        Me.lblCheckYes.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckYes.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCheckYes.Location = New System.Drawing.Point(56, 38)
        Me.lblCheckYes.Name = "lblCheckYes"
        Me.lblCheckYes.Size = New System.Drawing.Size(68, 15)
        Me.lblCheckYes.TabIndex = 1
        Me.lblCheckYes.Text = "する"
        '
        'lblCheckNo
        '
        Me.lblCheckNo.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckNo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCheckNo.Location = New System.Drawing.Point(200, 38)
        Me.lblCheckNo.Name = "lblCheckNo"
        Me.lblCheckNo.Size = New System.Drawing.Size(68, 15)
        Me.lblCheckNo.TabIndex = 0
        Me.lblCheckNo.Text = "しない"
        '
        'ラベル44
        '
        Me.ラベル44.BackColor = System.Drawing.Color.Transparent
        Me.ラベル44.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル44.Location = New System.Drawing.Point(11, 15)
        Me.ラベル44.Name = "ラベル44"
        Me.ラベル44.Size = New System.Drawing.Size(253, 16)
        Me.ラベル44.TabIndex = 21
        Me.ラベル44.Text = "出力後、すぐにデータチェックをしますか？"
        '
        'ラベル45
        '
        Me.ラベル45.BackColor = System.Drawing.Color.FromArgb(128, 255, 255)
        Me.ラベル45.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル45.Location = New System.Drawing.Point(11, 12)
        Me.ラベル45.Name = "ラベル45"
        Me.ラベル45.Size = New System.Drawing.Size(61, 15)
        Me.ラベル45.TabIndex = 2
        Me.ラベル45.Text = "提出先"
        '
        'ラベル47
        '
        Me.ラベル47.BackColor = System.Drawing.Color.Transparent
        Me.ラベル47.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル47.Location = New System.Drawing.Point(56, 35)
        Me.ラベル47.Name = "ラベル47"
        Me.ラベル47.Size = New System.Drawing.Size(68, 15)
        Me.ラベル47.TabIndex = 1
        Me.ラベル47.Text = "国保連合会"
        '
        'ラベル49
        '
        Me.ラベル49.BackColor = System.Drawing.Color.Transparent
        Me.ラベル49.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル49.Location = New System.Drawing.Point(200, 35)
        Me.ラベル49.Name = "ラベル49"
        Me.ラベル49.Size = New System.Drawing.Size(68, 15)
        Me.ラベル49.TabIndex = 0
        Me.ラベル49.Text = "支払基金"
        '
        'chb_fukuhon
        '
        Me.chb_fukuhon.Location = New System.Drawing.Point(95, 304)
        Me.chb_fukuhon.Name = "chb_fukuhon"
        Me.chb_fukuhon.Size = New System.Drawing.Size(16, 16)
        Me.chb_fukuhon.TabIndex = 7
        '
        'DriveType
        '
        Me.DriveType.BackColor = System.Drawing.Color.Transparent
        Me.DriveType.Controls.Add(Me.MOlabel)
        Me.DriveType.Controls.Add(Me.FDlabel)
        Me.DriveType.Controls.Add(Me.ラベル52)
        Me.DriveType.Controls.Add(Me.MObutton)
        Me.DriveType.Controls.Add(Me.FDbutton)
        Me.DriveType.Location = New System.Drawing.Point(15, 167)
        Me.DriveType.Name = "DriveType"
        Me.DriveType.Size = New System.Drawing.Size(310, 61)
        Me.DriveType.TabIndex = 22
        Me.DriveType.TabStop = False
        '
        'フレーム23
        '
        Me.フレーム23.BackColor = System.Drawing.Color.Transparent
        Me.フレーム23.Controls.Add(Me.ラベル24)
        Me.フレーム23.Location = New System.Drawing.Point(15, 365)
        Me.フレーム23.Name = "フレーム23"
        Me.フレーム23.Size = New System.Drawing.Size(310, 92)
        Me.フレーム23.TabIndex = 23
        Me.フレーム23.TabStop = False
        '
        'frmDataCheck
        '
        Me.frmDataCheck.BackColor = System.Drawing.Color.Transparent
        Me.frmDataCheck.Controls.Add(Me.lblCheckNo)
        Me.frmDataCheck.Controls.Add(Me.lblCheckYes)
        Me.frmDataCheck.Controls.Add(Me.optCheckNo)
        Me.frmDataCheck.Controls.Add(Me.optCheckYes)
        Me.frmDataCheck.Controls.Add(Me.ラベル44)
        Me.frmDataCheck.Location = New System.Drawing.Point(15, 228)
        Me.frmDataCheck.Name = "frmDataCheck"
        Me.frmDataCheck.Size = New System.Drawing.Size(309, 61)
        Me.frmDataCheck.TabIndex = 24
        Me.frmDataCheck.TabStop = False
        '
        'optTeisyutu
        '
        Me.optTeisyutu.BackColor = System.Drawing.Color.Transparent
        Me.optTeisyutu.Controls.Add(Me.ラベル49)
        Me.optTeisyutu.Controls.Add(Me.ラベル47)
        Me.optTeisyutu.Controls.Add(Me.ラベル45)
        Me.optTeisyutu.Controls.Add(Me.shaho)
        Me.optTeisyutu.Controls.Add(Me.kokuho)
        Me.optTeisyutu.Location = New System.Drawing.Point(15, 105)
        Me.optTeisyutu.Name = "optTeisyutu"
        Me.optTeisyutu.Size = New System.Drawing.Size(309, 61)
        Me.optTeisyutu.TabIndex = 25
        Me.optTeisyutu.TabStop = False
        '
        'ボックス10
        '
        Me.ボックス10.BackColor = System.Drawing.Color.Transparent
        Me.ボックス10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ボックス10.Location = New System.Drawing.Point(15, 37)
        Me.ボックス10.Name = "ボックス10"
        Me.ボックス10.Size = New System.Drawing.Size(310, 65)
        Me.ボックス10.TabIndex = 26
        '
        'FDoutSeikyuMonth
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(128, 255, 255)
        Me.ClientSize = New System.Drawing.Size(340, 461)
        Me.Controls.Add(Me.Syear)
        Me.Controls.Add(Me.Smonth)
        Me.Controls.Add(Me.FDout)
        Me.Controls.Add(Me.BackMenu)
        Me.Controls.Add(Me.ラベル15)
        Me.Controls.Add(Me.ラベル66)
        Me.Controls.Add(Me.ラベル67)
        Me.Controls.Add(Me.ラベル69)
        Me.Controls.Add(Me.title)
        Me.Controls.Add(Me.label_status)
        Me.Controls.Add(Me.ラベル41)
        Me.Controls.Add(Me.chb_fukuhon)
        Me.Controls.Add(Me.DriveType)
        Me.Controls.Add(Me.フレーム23)
        Me.Controls.Add(Me.frmDataCheck)
        Me.Controls.Add(Me.optTeisyutu)
        Me.Controls.Add(Me.ボックス10)
        Me.Name = "FDoutSeikyuMonth"
        Me.Text = "レセプト電算化ファイル出力"
        Me.DriveType.ResumeLayout(False)
        Me.フレーム23.ResumeLayout(False)
        Me.frmDataCheck.ResumeLayout(False)
        Me.optTeisyutu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
