<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDdump_Exp_Kokuho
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

    Friend WithEvents ラベル見出し As System.Windows.Forms.Label
    Friend WithEvents フレーム保険者 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_kennai As System.Windows.Forms.RadioButton
    Friend WithEvents rb_kengai As System.Windows.Forms.RadioButton
    Friend WithEvents rb_hokenja As System.Windows.Forms.RadioButton
    Friend WithEvents txt_hokennum As System.Windows.Forms.TextBox
    Friend WithEvents フレーム保険種類 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_kokuho As System.Windows.Forms.RadioButton
    Friend WithEvents rb_kouhi As System.Windows.Forms.RadioButton
    Friend WithEvents rb_roujin As System.Windows.Forms.RadioButton
    Friend WithEvents rb_taishoku As System.Windows.Forms.RadioButton
    Friend WithEvents rb_roujingai As System.Windows.Forms.RadioButton
    Friend WithEvents rb_subete As System.Windows.Forms.RadioButton
    Friend WithEvents chb_ihorou_kubun As System.Windows.Forms.CheckBox
    Friend WithEvents combobox_ihorou_kubun As System.Windows.Forms.ComboBox
    Friend WithEvents chb_tanhei As System.Windows.Forms.CheckBox
    Friend WithEvents フレーム単併 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_tandoku As System.Windows.Forms.RadioButton
    Friend WithEvents rb_heiyou As System.Windows.Forms.RadioButton
    Friend WithEvents chb_kouhi_hobetu As System.Windows.Forms.CheckBox
    Friend WithEvents combobox_kouhi_hobetu As System.Windows.Forms.ComboBox
    Friend WithEvents chb_gaizainyu As System.Windows.Forms.CheckBox
    Friend WithEvents フレーム外在入 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_gairai As System.Windows.Forms.RadioButton
    Friend WithEvents rb_zaitaku As System.Windows.Forms.RadioButton
    Friend WithEvents rb_nyuin As System.Windows.Forms.RadioButton
    Friend WithEvents ラベル説明 As System.Windows.Forms.Label
    Friend WithEvents btnMeisai As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ラベル見出し = New System.Windows.Forms.Label()
        Me.フレーム保険者 = New System.Windows.Forms.GroupBox()
        Me.rb_kennai = New System.Windows.Forms.RadioButton()
        Me.rb_kengai = New System.Windows.Forms.RadioButton()
        Me.rb_hokenja = New System.Windows.Forms.RadioButton()
        Me.txt_hokennum = New System.Windows.Forms.TextBox()
        Me.フレーム保険種類 = New System.Windows.Forms.GroupBox()
        Me.rb_kokuho = New System.Windows.Forms.RadioButton()
        Me.rb_kouhi = New System.Windows.Forms.RadioButton()
        Me.rb_roujin = New System.Windows.Forms.RadioButton()
        Me.rb_taishoku = New System.Windows.Forms.RadioButton()
        Me.rb_roujingai = New System.Windows.Forms.RadioButton()
        Me.rb_subete = New System.Windows.Forms.RadioButton()
        Me.chb_ihorou_kubun = New System.Windows.Forms.CheckBox()
        Me.combobox_ihorou_kubun = New System.Windows.Forms.ComboBox()
        Me.chb_tanhei = New System.Windows.Forms.CheckBox()
        Me.フレーム単併 = New System.Windows.Forms.GroupBox()
        Me.rb_tandoku = New System.Windows.Forms.RadioButton()
        Me.rb_heiyou = New System.Windows.Forms.RadioButton()
        Me.chb_kouhi_hobetu = New System.Windows.Forms.CheckBox()
        Me.combobox_kouhi_hobetu = New System.Windows.Forms.ComboBox()
        Me.chb_gaizainyu = New System.Windows.Forms.CheckBox()
        Me.フレーム外在入 = New System.Windows.Forms.GroupBox()
        Me.rb_gairai = New System.Windows.Forms.RadioButton()
        Me.rb_zaitaku = New System.Windows.Forms.RadioButton()
        Me.rb_nyuin = New System.Windows.Forms.RadioButton()
        Me.ラベル説明 = New System.Windows.Forms.Label()
        Me.btnMeisai = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.フレーム保険者.SuspendLayout()
        Me.フレーム保険種類.SuspendLayout()
        Me.フレーム単併.SuspendLayout()
        Me.フレーム外在入.SuspendLayout()
        Me.SuspendLayout()
        '
        'ラベル見出し
        '
        Me.ラベル見出し.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル見出し.Location = New System.Drawing.Point(12, 9)
        Me.ラベル見出し.Name = "ラベル見出し"
        Me.ラベル見出し.Size = New System.Drawing.Size(520, 24)
        Me.ラベル見出し.TabIndex = 0
        Me.ラベル見出し.Text = "明細出力条件（国保）"
        '
        'フレーム保険者
        '
        Me.フレーム保険者.Controls.Add(Me.rb_kennai)
        Me.フレーム保険者.Controls.Add(Me.rb_kengai)
        Me.フレーム保険者.Controls.Add(Me.rb_hokenja)
        Me.フレーム保険者.Controls.Add(Me.txt_hokennum)
        Me.フレーム保険者.Location = New System.Drawing.Point(12, 40)
        Me.フレーム保険者.Name = "フレーム保険者"
        Me.フレーム保険者.Size = New System.Drawing.Size(536, 50)
        Me.フレーム保険者.TabIndex = 1
        Me.フレーム保険者.TabStop = False
        Me.フレーム保険者.Text = "保険者"
        '
        'rb_kennai
        '
        Me.rb_kennai.AutoSize = True
        Me.rb_kennai.Location = New System.Drawing.Point(16, 20)
        Me.rb_kennai.Name = "rb_kennai"
        Me.rb_kennai.Size = New System.Drawing.Size(100, 22)
        Me.rb_kennai.TabIndex = 2
        Me.rb_kennai.Tag = "1"
        Me.rb_kennai.Text = "都道府県内"
        Me.rb_kennai.Checked = True
        Me.rb_kennai.UseVisualStyleBackColor = True
        '
        'rb_kengai
        '
        Me.rb_kengai.AutoSize = True
        Me.rb_kengai.Location = New System.Drawing.Point(136, 20)
        Me.rb_kengai.Name = "rb_kengai"
        Me.rb_kengai.Size = New System.Drawing.Size(100, 22)
        Me.rb_kengai.TabIndex = 3
        Me.rb_kengai.Tag = "2"
        Me.rb_kengai.Text = "都道府県外"
        Me.rb_kengai.UseVisualStyleBackColor = True
        '
        'rb_hokenja
        '
        Me.rb_hokenja.AutoSize = True
        Me.rb_hokenja.Location = New System.Drawing.Point(256, 20)
        Me.rb_hokenja.Name = "rb_hokenja"
        Me.rb_hokenja.Size = New System.Drawing.Size(100, 22)
        Me.rb_hokenja.TabIndex = 4
        Me.rb_hokenja.Tag = "3"
        Me.rb_hokenja.Text = "保険者番号"
        Me.rb_hokenja.UseVisualStyleBackColor = True
        '
        'txt_hokennum
        '
        Me.txt_hokennum.MaxLength = 6
        Me.txt_hokennum.Location = New System.Drawing.Point(376, 18)
        Me.txt_hokennum.Name = "txt_hokennum"
        Me.txt_hokennum.Size = New System.Drawing.Size(100, 23)
        Me.txt_hokennum.TabIndex = 5
        '
        'フレーム保険種類
        '
        Me.フレーム保険種類.Controls.Add(Me.rb_kokuho)
        Me.フレーム保険種類.Controls.Add(Me.rb_kouhi)
        Me.フレーム保険種類.Controls.Add(Me.rb_roujin)
        Me.フレーム保険種類.Controls.Add(Me.rb_taishoku)
        Me.フレーム保険種類.Controls.Add(Me.rb_roujingai)
        Me.フレーム保険種類.Controls.Add(Me.rb_subete)
        Me.フレーム保険種類.Location = New System.Drawing.Point(12, 96)
        Me.フレーム保険種類.Name = "フレーム保険種類"
        Me.フレーム保険種類.Size = New System.Drawing.Size(536, 50)
        Me.フレーム保険種類.TabIndex = 6
        Me.フレーム保険種類.TabStop = False
        Me.フレーム保険種類.Text = "保険の種類"
        '
        'rb_kokuho
        '
        Me.rb_kokuho.Location = New System.Drawing.Point(12, 20)
        Me.rb_kokuho.Name = "rb_kokuho"
        Me.rb_kokuho.Size = New System.Drawing.Size(84, 22)
        Me.rb_kokuho.TabIndex = 7
        Me.rb_kokuho.Tag = "1"
        Me.rb_kokuho.Text = "国保"
        Me.rb_kokuho.UseVisualStyleBackColor = True
        '
        'rb_kouhi
        '
        Me.rb_kouhi.Location = New System.Drawing.Point(98, 20)
        Me.rb_kouhi.Name = "rb_kouhi"
        Me.rb_kouhi.Size = New System.Drawing.Size(84, 22)
        Me.rb_kouhi.TabIndex = 8
        Me.rb_kouhi.Tag = "2"
        Me.rb_kouhi.Text = "公費"
        Me.rb_kouhi.UseVisualStyleBackColor = True
        '
        'rb_roujin
        '
        Me.rb_roujin.Location = New System.Drawing.Point(184, 20)
        Me.rb_roujin.Name = "rb_roujin"
        Me.rb_roujin.Size = New System.Drawing.Size(84, 22)
        Me.rb_roujin.TabIndex = 9
        Me.rb_roujin.Tag = "3"
        Me.rb_roujin.Text = "老人"
        Me.rb_roujin.UseVisualStyleBackColor = True
        '
        'rb_taishoku
        '
        Me.rb_taishoku.Location = New System.Drawing.Point(270, 20)
        Me.rb_taishoku.Name = "rb_taishoku"
        Me.rb_taishoku.Size = New System.Drawing.Size(84, 22)
        Me.rb_taishoku.TabIndex = 10
        Me.rb_taishoku.Tag = "4"
        Me.rb_taishoku.Text = "退職"
        Me.rb_taishoku.UseVisualStyleBackColor = True
        '
        'rb_roujingai
        '
        Me.rb_roujingai.Location = New System.Drawing.Point(356, 20)
        Me.rb_roujingai.Name = "rb_roujingai"
        Me.rb_roujingai.Size = New System.Drawing.Size(84, 22)
        Me.rb_roujingai.TabIndex = 11
        Me.rb_roujingai.Tag = "5"
        Me.rb_roujingai.Text = "老人以外"
        Me.rb_roujingai.UseVisualStyleBackColor = True
        '
        'rb_subete
        '
        Me.rb_subete.Location = New System.Drawing.Point(442, 20)
        Me.rb_subete.Name = "rb_subete"
        Me.rb_subete.Size = New System.Drawing.Size(84, 22)
        Me.rb_subete.TabIndex = 12
        Me.rb_subete.Tag = "6"
        Me.rb_subete.Text = "全て"
        Me.rb_subete.Checked = True
        Me.rb_subete.UseVisualStyleBackColor = True
        '
        'chb_ihorou_kubun
        '
        Me.chb_ihorou_kubun.AutoSize = True
        Me.chb_ihorou_kubun.Location = New System.Drawing.Point(12, 162)
        Me.chb_ihorou_kubun.Name = "chb_ihorou_kubun"
        Me.chb_ihorou_kubun.Size = New System.Drawing.Size(130, 22)
        Me.chb_ihorou_kubun.TabIndex = 13
        Me.chb_ihorou_kubun.Text = "様式の区分"
        Me.chb_ihorou_kubun.UseVisualStyleBackColor = True
        '
        'combobox_ihorou_kubun
        '
        Me.combobox_ihorou_kubun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combobox_ihorou_kubun.Location = New System.Drawing.Point(150, 160)
        Me.combobox_ihorou_kubun.Name = "combobox_ihorou_kubun"
        Me.combobox_ihorou_kubun.Size = New System.Drawing.Size(300, 23)
        Me.combobox_ihorou_kubun.TabIndex = 14
        '
        'chb_tanhei
        '
        Me.chb_tanhei.AutoSize = True
        Me.chb_tanhei.Location = New System.Drawing.Point(12, 204)
        Me.chb_tanhei.Name = "chb_tanhei"
        Me.chb_tanhei.Size = New System.Drawing.Size(130, 22)
        Me.chb_tanhei.TabIndex = 15
        Me.chb_tanhei.Text = "単独・併用"
        Me.chb_tanhei.UseVisualStyleBackColor = True
        '
        'フレーム単併
        '
        Me.フレーム単併.Controls.Add(Me.rb_tandoku)
        Me.フレーム単併.Controls.Add(Me.rb_heiyou)
        Me.フレーム単併.Location = New System.Drawing.Point(150, 188)
        Me.フレーム単併.Name = "フレーム単併"
        Me.フレーム単併.Size = New System.Drawing.Size(398, 46)
        Me.フレーム単併.TabIndex = 16
        Me.フレーム単併.TabStop = False
        Me.フレーム単併.Text = ""
        '
        'rb_tandoku
        '
        Me.rb_tandoku.AutoSize = True
        Me.rb_tandoku.Location = New System.Drawing.Point(16, 16)
        Me.rb_tandoku.Name = "rb_tandoku"
        Me.rb_tandoku.Size = New System.Drawing.Size(100, 22)
        Me.rb_tandoku.TabIndex = 17
        Me.rb_tandoku.Tag = "0"
        Me.rb_tandoku.Text = "単独"
        Me.rb_tandoku.Checked = True
        Me.rb_tandoku.UseVisualStyleBackColor = True
        '
        'rb_heiyou
        '
        Me.rb_heiyou.AutoSize = True
        Me.rb_heiyou.Location = New System.Drawing.Point(136, 16)
        Me.rb_heiyou.Name = "rb_heiyou"
        Me.rb_heiyou.Size = New System.Drawing.Size(100, 22)
        Me.rb_heiyou.TabIndex = 18
        Me.rb_heiyou.Tag = "1"
        Me.rb_heiyou.Text = "公費併用"
        Me.rb_heiyou.UseVisualStyleBackColor = True
        '
        'chb_kouhi_hobetu
        '
        Me.chb_kouhi_hobetu.AutoSize = True
        Me.chb_kouhi_hobetu.Location = New System.Drawing.Point(12, 248)
        Me.chb_kouhi_hobetu.Name = "chb_kouhi_hobetu"
        Me.chb_kouhi_hobetu.Size = New System.Drawing.Size(130, 22)
        Me.chb_kouhi_hobetu.TabIndex = 19
        Me.chb_kouhi_hobetu.Text = "公費の法別"
        Me.chb_kouhi_hobetu.UseVisualStyleBackColor = True
        '
        'combobox_kouhi_hobetu
        '
        Me.combobox_kouhi_hobetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combobox_kouhi_hobetu.Location = New System.Drawing.Point(150, 246)
        Me.combobox_kouhi_hobetu.Name = "combobox_kouhi_hobetu"
        Me.combobox_kouhi_hobetu.Size = New System.Drawing.Size(300, 23)
        Me.combobox_kouhi_hobetu.TabIndex = 20
        '
        'chb_gaizainyu
        '
        Me.chb_gaizainyu.AutoSize = True
        Me.chb_gaizainyu.Location = New System.Drawing.Point(12, 292)
        Me.chb_gaizainyu.Name = "chb_gaizainyu"
        Me.chb_gaizainyu.Size = New System.Drawing.Size(130, 22)
        Me.chb_gaizainyu.TabIndex = 21
        Me.chb_gaizainyu.Text = "外来・在宅・入院"
        Me.chb_gaizainyu.UseVisualStyleBackColor = True
        '
        'フレーム外在入
        '
        Me.フレーム外在入.Controls.Add(Me.rb_gairai)
        Me.フレーム外在入.Controls.Add(Me.rb_zaitaku)
        Me.フレーム外在入.Controls.Add(Me.rb_nyuin)
        Me.フレーム外在入.Location = New System.Drawing.Point(150, 276)
        Me.フレーム外在入.Name = "フレーム外在入"
        Me.フレーム外在入.Size = New System.Drawing.Size(398, 46)
        Me.フレーム外在入.TabIndex = 22
        Me.フレーム外在入.TabStop = False
        Me.フレーム外在入.Text = ""
        '
        'rb_gairai
        '
        Me.rb_gairai.AutoSize = True
        Me.rb_gairai.Location = New System.Drawing.Point(16, 16)
        Me.rb_gairai.Name = "rb_gairai"
        Me.rb_gairai.Size = New System.Drawing.Size(100, 22)
        Me.rb_gairai.TabIndex = 23
        Me.rb_gairai.Tag = "0"
        Me.rb_gairai.Text = "外来"
        Me.rb_gairai.Checked = True
        Me.rb_gairai.UseVisualStyleBackColor = True
        '
        'rb_zaitaku
        '
        Me.rb_zaitaku.AutoSize = True
        Me.rb_zaitaku.Location = New System.Drawing.Point(136, 16)
        Me.rb_zaitaku.Name = "rb_zaitaku"
        Me.rb_zaitaku.Size = New System.Drawing.Size(100, 22)
        Me.rb_zaitaku.TabIndex = 24
        Me.rb_zaitaku.Tag = "1"
        Me.rb_zaitaku.Text = "在宅"
        Me.rb_zaitaku.UseVisualStyleBackColor = True
        '
        'rb_nyuin
        '
        Me.rb_nyuin.AutoSize = True
        Me.rb_nyuin.Location = New System.Drawing.Point(256, 16)
        Me.rb_nyuin.Name = "rb_nyuin"
        Me.rb_nyuin.Size = New System.Drawing.Size(100, 22)
        Me.rb_nyuin.TabIndex = 25
        Me.rb_nyuin.Tag = "2"
        Me.rb_nyuin.Text = "入院"
        Me.rb_nyuin.UseVisualStyleBackColor = True
        '
        'ラベル説明
        '
        Me.ラベル説明.Location = New System.Drawing.Point(12, 334)
        Me.ラベル説明.Name = "ラベル説明"
        Me.ラベル説明.Size = New System.Drawing.Size(536, 54)
        Me.ラベル説明.TabIndex = 26
        Me.ラベル説明.Text = "チェックした条件で絞り込みます。様式の区分・単独併用は保険の種類が国保・老人・退職のとき、公費の法別は公費のときに使います。保険者番号は6桁で指定します。"
        '
        'btnMeisai
        '
        Me.btnMeisai.Location = New System.Drawing.Point(296, 396)
        Me.btnMeisai.Name = "btnMeisai"
        Me.btnMeisai.Size = New System.Drawing.Size(120, 32)
        Me.btnMeisai.TabIndex = 27
        Me.btnMeisai.Text = "明細表示"
        Me.btnMeisai.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(428, 396)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(120, 32)
        Me.btnBack.TabIndex = 28
        Me.btnBack.Text = "戻る"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'FDdump_Exp_Kokuho
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 440)
        Me.Controls.Add(Me.ラベル見出し)
        Me.Controls.Add(Me.フレーム保険者)
        Me.Controls.Add(Me.フレーム保険種類)
        Me.Controls.Add(Me.chb_ihorou_kubun)
        Me.Controls.Add(Me.combobox_ihorou_kubun)
        Me.Controls.Add(Me.chb_tanhei)
        Me.Controls.Add(Me.フレーム単併)
        Me.Controls.Add(Me.chb_kouhi_hobetu)
        Me.Controls.Add(Me.combobox_kouhi_hobetu)
        Me.Controls.Add(Me.chb_gaizainyu)
        Me.Controls.Add(Me.フレーム外在入)
        Me.Controls.Add(Me.ラベル説明)
        Me.Controls.Add(Me.btnMeisai)
        Me.Controls.Add(Me.btnBack)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "FDdump_Exp_Kokuho"
        Me.Text = "明細出力条件（国保）"
        Me.フレーム保険者.ResumeLayout(False)
        Me.フレーム保険者.PerformLayout()
        Me.フレーム保険種類.ResumeLayout(False)
        Me.フレーム保険種類.PerformLayout()
        Me.フレーム単併.ResumeLayout(False)
        Me.フレーム単併.PerformLayout()
        Me.フレーム外在入.ResumeLayout(False)
        Me.フレーム外在入.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
