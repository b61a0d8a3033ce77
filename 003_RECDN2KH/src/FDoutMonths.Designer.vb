<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDoutMonths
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
    Friend WithEvents btnAddMonth As System.Windows.Forms.Button
    Friend WithEvents lstMonths As System.Windows.Forms.ListBox
    Friend WithEvents btnDeleteMonth As System.Windows.Forms.Button
    Friend WithEvents FDbutton As System.Windows.Forms.RadioButton
    Friend WithEvents MObutton As System.Windows.Forms.RadioButton
    Friend WithEvents optCheckYes As System.Windows.Forms.RadioButton
    Friend WithEvents optCheckNo As System.Windows.Forms.RadioButton
    Friend WithEvents kokuho As System.Windows.Forms.RadioButton
    Friend WithEvents shaho As System.Windows.Forms.RadioButton
    Friend WithEvents FDout As System.Windows.Forms.Button
    Friend WithEvents BackMenu As System.Windows.Forms.Button
    Friend WithEvents btnSabun As System.Windows.Forms.Button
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
    Friend WithEvents ラベル41 As System.Windows.Forms.Label
    Friend WithEvents ラベル52 As System.Windows.Forms.Label
    Friend WithEvents FDlabel As System.Windows.Forms.Label
    Friend WithEvents MOlabel As System.Windows.Forms.Label
    Friend WithEvents lblCheckYes As System.Windows.Forms.Label
    Friend WithEvents lblCheckNo As System.Windows.Forms.Label
    Friend WithEvents ラベル44 As System.Windows.Forms.Label
    Friend WithEvents ラベル45 As System.Windows.Forms.Label
    Friend WithEvents ラベル47 As System.Windows.Forms.Label
    Friend WithEvents ラベル49 As System.Windows.Forms.Label
    Friend WithEvents chb_fukuhon As System.Windows.Forms.CheckBox
    Friend WithEvents フレーム23 As System.Windows.Forms.GroupBox
    Friend WithEvents DriveType As System.Windows.Forms.GroupBox
    Friend WithEvents frmDataCheck As System.Windows.Forms.GroupBox
    Friend WithEvents optTeisyutu As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ボックス10 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Kmonth = New System.Windows.Forms.TextBox()
        Me.Kyear = New System.Windows.Forms.TextBox()
        Me.Syear = New System.Windows.Forms.TextBox()
        Me.Smonth = New System.Windows.Forms.TextBox()
        Me.btnAddMonth = New System.Windows.Forms.Button()
        Me.lstMonths = New System.Windows.Forms.ListBox()
        Me.btnDeleteMonth = New System.Windows.Forms.Button()
        Me.FDbutton = New System.Windows.Forms.RadioButton()
        Me.MObutton = New System.Windows.Forms.RadioButton()
        Me.optCheckYes = New System.Windows.Forms.RadioButton()
        Me.optCheckNo = New System.Windows.Forms.RadioButton()
        Me.kokuho = New System.Windows.Forms.RadioButton()
        Me.shaho = New System.Windows.Forms.RadioButton()
        Me.FDout = New System.Windows.Forms.Button()
        Me.BackMenu = New System.Windows.Forms.Button()
        Me.btnSabun = New System.Windows.Forms.Button()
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
        Me.ラベル41 = New System.Windows.Forms.Label()
        Me.ラベル52 = New System.Windows.Forms.Label()
        Me.FDlabel = New System.Windows.Forms.Label()
        Me.MOlabel = New System.Windows.Forms.Label()
        Me.lblCheckYes = New System.Windows.Forms.Label()
        Me.lblCheckNo = New System.Windows.Forms.Label()
        Me.ラベル44 = New System.Windows.Forms.Label()
        Me.ラベル45 = New System.Windows.Forms.Label()
        Me.ラベル47 = New System.Windows.Forms.Label()
        Me.ラベル49 = New System.Windows.Forms.Label()
        Me.chb_fukuhon = New System.Windows.Forms.CheckBox()
        Me.フレーム23 = New System.Windows.Forms.GroupBox()
        Me.DriveType = New System.Windows.Forms.GroupBox()
        Me.frmDataCheck = New System.Windows.Forms.GroupBox()
        Me.optTeisyutu = New System.Windows.Forms.GroupBox()
        Me.ボックス10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.フレーム23.SuspendLayout()
        Me.DriveType.SuspendLayout()
        Me.frmDataCheck.SuspendLayout()
        Me.optTeisyutu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Kmonth
        '
        Me.Kmonth.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Kmonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kmonth.Location = New System.Drawing.Point(196, 86)
        Me.Kmonth.Name = "Kmonth"
        Me.Kmonth.Size = New System.Drawing.Size(60, 23)
        Me.Kmonth.TabIndex = 1
        '
        'Kyear
        '
        Me.Kyear.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Kyear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kyear.Location = New System.Drawing.Point(83, 86)
        Me.Kyear.Name = "Kyear"
        Me.Kyear.Size = New System.Drawing.Size(71, 23)
        Me.Kyear.TabIndex = 0
        '
        'Syear
        '
        Me.Syear.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Syear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Syear.Location = New System.Drawing.Point(83, 158)
        Me.Syear.Name = "Syear"
        Me.Syear.Size = New System.Drawing.Size(67, 23)
        Me.Syear.TabIndex = 2
        '
        'Smonth
        '
        Me.Smonth.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.Smonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Smonth.Location = New System.Drawing.Point(196, 158)
        Me.Smonth.Name = "Smonth"
        Me.Smonth.Size = New System.Drawing.Size(60, 23)
        Me.Smonth.TabIndex = 3
        '
        'btnAddMonth
        '
        Me.btnAddMonth.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddMonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAddMonth.Location = New System.Drawing.Point(37, 200)
        Me.btnAddMonth.Name = "btnAddMonth"
        Me.btnAddMonth.Size = New System.Drawing.Size(97, 26)
        Me.btnAddMonth.TabIndex = 4
        Me.btnAddMonth.Text = "リストに追加(月)"
        Me.btnAddMonth.UseVisualStyleBackColor = False
        '
        'lstMonths
        '
        Me.lstMonths.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.lstMonths.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstMonths.ItemHeight = 16
        Me.lstMonths.Location = New System.Drawing.Point(26, 261)
        Me.lstMonths.Name = "lstMonths"
        Me.lstMonths.Size = New System.Drawing.Size(332, 84)
        Me.lstMonths.TabIndex = 6
        '
        'btnDeleteMonth
        '
        Me.btnDeleteMonth.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteMonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDeleteMonth.Location = New System.Drawing.Point(238, 200)
        Me.btnDeleteMonth.Name = "btnDeleteMonth"
        Me.btnDeleteMonth.Size = New System.Drawing.Size(91, 26)
        Me.btnDeleteMonth.TabIndex = 5
        Me.btnDeleteMonth.Text = "リストから削除"
        Me.btnDeleteMonth.UseVisualStyleBackColor = False
        '
        'FDbutton
        '
        Me.FDbutton.Checked = True
        Me.FDbutton.Location = New System.Drawing.Point(42, 36)
        Me.FDbutton.Name = "FDbutton"
        Me.FDbutton.Size = New System.Drawing.Size(17, 19)
        Me.FDbutton.TabIndex = 4
        Me.FDbutton.TabStop = True
        Me.FDbutton.Tag = "1"
        '
        'MObutton
        '
        Me.MObutton.Location = New System.Drawing.Point(186, 36)
        Me.MObutton.Name = "MObutton"
        Me.MObutton.Size = New System.Drawing.Size(17, 19)
        Me.MObutton.TabIndex = 3
        Me.MObutton.Tag = "2"
        '
        'optCheckYes
        '
        Me.optCheckYes.Checked = True
        Me.optCheckYes.Location = New System.Drawing.Point(42, 38)
        Me.optCheckYes.Name = "optCheckYes"
        Me.optCheckYes.Size = New System.Drawing.Size(17, 16)
        Me.optCheckYes.TabIndex = 3
        Me.optCheckYes.TabStop = True
        Me.optCheckYes.Tag = "1"
        '
        'optCheckNo
        '
        Me.optCheckNo.Location = New System.Drawing.Point(186, 38)
        Me.optCheckNo.Name = "optCheckNo"
        Me.optCheckNo.Size = New System.Drawing.Size(17, 16)
        Me.optCheckNo.TabIndex = 2
        Me.optCheckNo.Tag = "0"
        '
        'kokuho
        '
        Me.kokuho.Checked = True
        Me.kokuho.Location = New System.Drawing.Point(42, 35)
        Me.kokuho.Name = "kokuho"
        Me.kokuho.Size = New System.Drawing.Size(17, 16)
        Me.kokuho.TabIndex = 4
        Me.kokuho.TabStop = True
        Me.kokuho.Tag = "1"
        '
        'shaho
        '
        Me.shaho.Location = New System.Drawing.Point(186, 35)
        Me.shaho.Name = "shaho"
        Me.shaho.Size = New System.Drawing.Size(17, 16)
        Me.shaho.TabIndex = 3
        Me.shaho.Tag = "2"
        '
        'FDout
        '
        Me.FDout.BackColor = System.Drawing.SystemColors.Control
        Me.FDout.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FDout.Location = New System.Drawing.Point(556, 241)
        Me.FDout.Name = "FDout"
        Me.FDout.Size = New System.Drawing.Size(110, 30)
        Me.FDout.TabIndex = 12
        Me.FDout.Text = "書き込み開始"
        Me.FDout.UseVisualStyleBackColor = False
        '
        'BackMenu
        '
        Me.BackMenu.BackColor = System.Drawing.SystemColors.Control
        Me.BackMenu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BackMenu.Location = New System.Drawing.Point(408, 241)
        Me.BackMenu.Name = "BackMenu"
        Me.BackMenu.Size = New System.Drawing.Size(116, 30)
        Me.BackMenu.TabIndex = 11
        Me.BackMenu.Text = "メニューに戻る"
        Me.BackMenu.UseVisualStyleBackColor = False
        '
        'btnSabun
        '
        Me.btnSabun.BackColor = System.Drawing.SystemColors.Control
        Me.btnSabun.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSabun.Location = New System.Drawing.Point(139, 200)
        Me.btnSabun.Name = "btnSabun"
        Me.btnSabun.Size = New System.Drawing.Size(91, 26)
        Me.btnSabun.TabIndex = 14
        Me.btnSabun.Text = "差分請求"
        Me.btnSabun.UseVisualStyleBackColor = False
        '
        'ラベル11
        '
        Me.ラベル11.BackColor = System.Drawing.Color.Transparent
        Me.ラベル11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル11.Location = New System.Drawing.Point(30, 53)
        Me.ラベル11.Name = "ラベル11"
        Me.ラベル11.Size = New System.Drawing.Size(282, 27)
        Me.ラベル11.TabIndex = 15
        Me.ラベル11.Text = "出力データの計算年月を指定してください"
        '
        'ラベル13
        '
        Me.ラベル13.BackColor = System.Drawing.Color.Transparent
        Me.ラベル13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル13.Location = New System.Drawing.Point(158, 86)
        Me.ラベル13.Name = "ラベル13"
        Me.ラベル13.Size = New System.Drawing.Size(21, 19)
        Me.ラベル13.TabIndex = 16
        Me.ラベル13.Text = "年"
        '
        'ラベル14
        '
        Me.ラベル14.BackColor = System.Drawing.Color.Transparent
        Me.ラベル14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル14.Location = New System.Drawing.Point(264, 86)
        Me.ラベル14.Name = "ラベル14"
        Me.ラベル14.Size = New System.Drawing.Size(21, 19)
        Me.ラベル14.TabIndex = 17
        Me.ラベル14.Text = "月"
        '
        'ラベル15
        '
        Me.ラベル15.BackColor = System.Drawing.Color.Transparent
        Me.ラベル15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル15.Location = New System.Drawing.Point(30, 120)
        Me.ラベル15.Name = "ラベル15"
        Me.ラベル15.Size = New System.Drawing.Size(280, 22)
        Me.ラベル15.TabIndex = 18
        Me.ラベル15.Text = "出力データの請求年月を指定してください"
        '
        'ラベル32
        '
        Me.ラベル32.BackColor = System.Drawing.Color.Transparent
        Me.ラベル32.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル32.Location = New System.Drawing.Point(41, 86)
        Me.ラベル32.Name = "ラベル32"
        Me.ラベル32.Size = New System.Drawing.Size(49, 23)
        Me.ラベル32.TabIndex = 19
        Me.ラベル32.Text = "西暦"
        '
        'ラベル66
        '
        Me.ラベル66.BackColor = System.Drawing.Color.Transparent
        Me.ラベル66.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル66.Location = New System.Drawing.Point(41, 158)
        Me.ラベル66.Name = "ラベル66"
        Me.ラベル66.Size = New System.Drawing.Size(61, 26)
        Me.ラベル66.TabIndex = 20
        Me.ラベル66.Text = "西暦"
        '
        'ラベル67
        '
        Me.ラベル67.BackColor = System.Drawing.Color.Transparent
        Me.ラベル67.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル67.Location = New System.Drawing.Point(158, 158)
        Me.ラベル67.Name = "ラベル67"
        Me.ラベル67.Size = New System.Drawing.Size(21, 19)
        Me.ラベル67.TabIndex = 21
        Me.ラベル67.Text = "年"
        '
        'ラベル69
        '
        Me.ラベル69.BackColor = System.Drawing.Color.Transparent
        Me.ラベル69.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル69.Location = New System.Drawing.Point(264, 158)
        Me.ラベル69.Name = "ラベル69"
        Me.ラベル69.Size = New System.Drawing.Size(21, 19)
        Me.ラベル69.TabIndex = 22
        Me.ラベル69.Text = "月"
        '
        'title
        '
        Me.title.BackColor = System.Drawing.Color.Transparent
        Me.title.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.title.Location = New System.Drawing.Point(15, 8)
        Me.title.Name = "title"
        Me.title.Size = New System.Drawing.Size(237, 26)
        Me.title.TabIndex = 23
        Me.title.Text = "レセ電算請求データ出力"
        '
        'ラベル24
        '
        Me.ラベル24.BackColor = System.Drawing.Color.Transparent
        Me.ラベル24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル24.Location = New System.Drawing.Point(12, 12)
        Me.ラベル24.Name = "ラベル24"
        Me.ラベル24.Size = New System.Drawing.Size(87, 19)
        Me.ラベル24.TabIndex = 0
        Me.ラベル24.Text = "進捗状況"
        '
        'label_status
        '
        Me.label_status.BackColor = System.Drawing.Color.Transparent
        Me.label_status.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label_status.Location = New System.Drawing.Point(397, 306)
        Me.label_status.Name = "label_status"
        Me.label_status.Size = New System.Drawing.Size(290, 53)
        Me.label_status.TabIndex = 24
        '
        'ラベル41
        '
        Me.ラベル41.BackColor = System.Drawing.Color.Transparent
        Me.ラベル41.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル41.Location = New System.Drawing.Point(480, 211)
        Me.ラベル41.Name = "ラベル41"
        Me.ラベル41.Size = New System.Drawing.Size(136, 17)
        Me.ラベル41.TabIndex = 25
        Me.ラベル41.Text = "副本を作成する"
        '
        'ラベル52
        '
        Me.ラベル52.BackColor = System.Drawing.Color.Transparent
        Me.ラベル52.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル52.Location = New System.Drawing.Point(11, 14)
        Me.ラベル52.Name = "ラベル52"
        Me.ラベル52.Size = New System.Drawing.Size(295, 21)
        Me.ラベル52.TabIndex = 2
        Me.ラベル52.Text = "データを書き込むメディアを指定してください"
        '
        'FDlabel
        '
        Me.FDlabel.BackColor = System.Drawing.Color.Transparent
        Me.FDlabel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FDlabel.Location = New System.Drawing.Point(57, 34)
        Me.FDlabel.Name = "FDlabel"
        Me.FDlabel.Size = New System.Drawing.Size(105, 19)
        Me.FDlabel.TabIndex = 1
        Me.FDlabel.Text = "フロッピーディスク"
        '
        'MOlabel
        '
        Me.MOlabel.BackColor = System.Drawing.Color.Transparent
        Me.MOlabel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MOlabel.Location = New System.Drawing.Point(201, 34)
        Me.MOlabel.Name = "MOlabel"
        Me.MOlabel.Size = New System.Drawing.Size(34, 19)
        Me.MOlabel.TabIndex = 0
        Me.MOlabel.Text = "MO"
        '
        'lblCheckYes
        '
        Me.lblCheckYes.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckYes.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCheckYes.Location = New System.Drawing.Point(57, 38)
        Me.lblCheckYes.Name = "lblCheckYes"
        Me.lblCheckYes.Size = New System.Drawing.Size(68, 15)
        Me.lblCheckYes.TabIndex = 1
        Me.lblCheckYes.Text = "する"
        '
        'lblCheckNo
        '
        Me.lblCheckNo.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckNo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCheckNo.Location = New System.Drawing.Point(201, 38)
        Me.lblCheckNo.Name = "lblCheckNo"
        Me.lblCheckNo.Size = New System.Drawing.Size(68, 15)
        Me.lblCheckNo.TabIndex = 0
        Me.lblCheckNo.Text = "しない"
        '
        'ラベル44
        '
        Me.ラベル44.BackColor = System.Drawing.Color.Transparent
        Me.ラベル44.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル44.Location = New System.Drawing.Point(397, 162)
        Me.ラベル44.Name = "ラベル44"
        Me.ラベル44.Size = New System.Drawing.Size(253, 16)
        Me.ラベル44.TabIndex = 26
        Me.ラベル44.Text = "出力後、すぐにデータチェックをしますか？"
        '
        'ラベル45
        '
        Me.ラベル45.BackColor = System.Drawing.Color.FromArgb(128, 255, 255)
        Me.ラベル45.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル45.Location = New System.Drawing.Point(12, 12)
        Me.ラベル45.Name = "ラベル45"
        Me.ラベル45.Size = New System.Drawing.Size(61, 15)
        Me.ラベル45.TabIndex = 2
        Me.ラベル45.Text = "提出先"
        '
        'ラベル47
        '
        Me.ラベル47.BackColor = System.Drawing.Color.Transparent
        Me.ラベル47.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル47.Location = New System.Drawing.Point(57, 35)
        Me.ラベル47.Name = "ラベル47"
        Me.ラベル47.Size = New System.Drawing.Size(68, 15)
        Me.ラベル47.TabIndex = 1
        Me.ラベル47.Text = "国保連合会"
        '
        'ラベル49
        '
        Me.ラベル49.BackColor = System.Drawing.Color.Transparent
        Me.ラベル49.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル49.Location = New System.Drawing.Point(201, 35)
        Me.ラベル49.Name = "ラベル49"
        Me.ラベル49.Size = New System.Drawing.Size(68, 15)
        Me.ラベル49.TabIndex = 0
        Me.ラベル49.Text = "支払基金"
        '
        'chb_fukuhon
        '
        Me.chb_fukuhon.Location = New System.Drawing.Point(465, 213)
        Me.chb_fukuhon.Name = "chb_fukuhon"
        Me.chb_fukuhon.Size = New System.Drawing.Size(17, 16)
        Me.chb_fukuhon.TabIndex = 10
        '
        'フレーム23
        '
        Me.フレーム23.BackColor = System.Drawing.Color.Transparent
        Me.フレーム23.Controls.Add(Me.ラベル24)
        Me.フレーム23.Location = New System.Drawing.Point(385, 275)
        Me.フレーム23.Name = "フレーム23"
        Me.フレーム23.Size = New System.Drawing.Size(310, 91)
        Me.フレーム23.TabIndex = 27
        Me.フレーム23.TabStop = False
        '
        'DriveType
        '
        Me.DriveType.BackColor = System.Drawing.Color.Transparent
        Me.DriveType.Controls.Add(Me.MOlabel)
        Me.DriveType.Controls.Add(Me.FDlabel)
        Me.DriveType.Controls.Add(Me.ラベル52)
        Me.DriveType.Controls.Add(Me.MObutton)
        Me.DriveType.Controls.Add(Me.FDbutton)
        Me.DriveType.Location = New System.Drawing.Point(385, 86)
        Me.DriveType.Name = "DriveType"
        Me.DriveType.Size = New System.Drawing.Size(310, 61)
        Me.DriveType.TabIndex = 28
        Me.DriveType.TabStop = False
        '
        'frmDataCheck
        '
        Me.frmDataCheck.BackColor = System.Drawing.Color.Transparent
        Me.frmDataCheck.Controls.Add(Me.lblCheckNo)
        Me.frmDataCheck.Controls.Add(Me.lblCheckYes)
        Me.frmDataCheck.Controls.Add(Me.optCheckNo)
        Me.frmDataCheck.Controls.Add(Me.optCheckYes)
        Me.frmDataCheck.Location = New System.Drawing.Point(385, 143)
        Me.frmDataCheck.Name = "frmDataCheck"
        Me.frmDataCheck.Size = New System.Drawing.Size(309, 61)
        Me.frmDataCheck.TabIndex = 29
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
        Me.optTeisyutu.Location = New System.Drawing.Point(385, 29)
        Me.optTeisyutu.Name = "optTeisyutu"
        Me.optTeisyutu.Size = New System.Drawing.Size(309, 61)
        Me.optTeisyutu.TabIndex = 30
        Me.optTeisyutu.TabStop = False
        '
        'ボックス10
        '
        Me.ボックス10.BackColor = System.Drawing.Color.Transparent
        Me.ボックス10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ボックス10.Location = New System.Drawing.Point(15, 37)
        Me.ボックス10.Name = "ボックス10"
        Me.ボックス10.Size = New System.Drawing.Size(355, 328)
        Me.ボックス10.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 238)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "計算年月"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(168, 238)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "請求年月"
        '
        'FDoutMonths
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(128, 255, 255)
        Me.ClientSize = New System.Drawing.Size(706, 393)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Kmonth)
        Me.Controls.Add(Me.Kyear)
        Me.Controls.Add(Me.Syear)
        Me.Controls.Add(Me.Smonth)
        Me.Controls.Add(Me.btnAddMonth)
        Me.Controls.Add(Me.lstMonths)
        Me.Controls.Add(Me.btnDeleteMonth)
        Me.Controls.Add(Me.FDout)
        Me.Controls.Add(Me.BackMenu)
        Me.Controls.Add(Me.btnSabun)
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
        Me.Controls.Add(Me.ラベル41)
        Me.Controls.Add(Me.ラベル44)
        Me.Controls.Add(Me.chb_fukuhon)
        Me.Controls.Add(Me.フレーム23)
        Me.Controls.Add(Me.DriveType)
        Me.Controls.Add(Me.frmDataCheck)
        Me.Controls.Add(Me.optTeisyutu)
        Me.Controls.Add(Me.ボックス10)
        Me.Name = "FDoutMonths"
        Me.Text = "レセプト電算化ファイル出力"
        Me.フレーム23.ResumeLayout(False)
        Me.DriveType.ResumeLayout(False)
        Me.frmDataCheck.ResumeLayout(False)
        Me.optTeisyutu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
