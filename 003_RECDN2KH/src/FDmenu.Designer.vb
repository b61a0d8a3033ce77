<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDmenu
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.GoFDoutForm = New System.Windows.Forms.Button
		Me.GoFDconvMV = New System.Windows.Forms.Button
		Me.GoFDdump = New System.Windows.Forms.Button
		Me.GOch_FDout = New System.Windows.Forms.Button
		Me.コマンド13 = New System.Windows.Forms.Button
		Me.コマンド19 = New System.Windows.Forms.Button
		Me.receipt_shosai = New System.Windows.Forms.Button
		Me.コマンド32 = New System.Windows.Forms.Button
		Me.コマンド33 = New System.Windows.Forms.Button
		Me.コマンド36 = New System.Windows.Forms.Button
		Me.ラベル24 = New System.Windows.Forms.Label
		Me.ラベル1 = New System.Windows.Forms.Label
		Me.ラベル5 = New System.Windows.Forms.Label
		Me.ラベル11 = New System.Windows.Forms.Label
		Me.ラベル15 = New System.Windows.Forms.Label
		Me.ラベル18 = New System.Windows.Forms.Label
		Me.ラベル21 = New System.Windows.Forms.Label
		Me.ラベル22 = New System.Windows.Forms.Label
		Me.viewer_label = New System.Windows.Forms.Label
		Me.status_label = New System.Windows.Forms.Label
		Me.label_status1 = New System.Windows.Forms.Label
		Me.フレーム23 = New System.Windows.Forms.GroupBox
		Me.フレーム0 = New System.Windows.Forms.GroupBox
		Me.フレーム4 = New System.Windows.Forms.GroupBox
		Me.フレーム10 = New System.Windows.Forms.GroupBox
		Me.フレーム14 = New System.Windows.Forms.GroupBox
		Me.フレーム20 = New System.Windows.Forms.GroupBox
		Me.viewer_flame = New System.Windows.Forms.Label
		Me.status_flame = New System.Windows.Forms.Label
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.GoFDoutForm_Tsuki = New System.Windows.Forms.Button
		Me.フレーム23.SuspendLayout()
		Me.フレーム0.SuspendLayout()
		Me.フレーム4.SuspendLayout()
		Me.フレーム10.SuspendLayout()
		Me.フレーム14.SuspendLayout()
		Me.フレーム20.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'GoFDoutForm
		'
		Me.GoFDoutForm.BackColor = System.Drawing.SystemColors.Control
		Me.GoFDoutForm.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GoFDoutForm.Location = New System.Drawing.Point(204, 30)
		Me.GoFDoutForm.Name = "GoFDoutForm"
		Me.GoFDoutForm.Size = New System.Drawing.Size(98, 42)
		Me.GoFDoutForm.TabIndex = 2
		Me.GoFDoutForm.Text = "FD・MO作成フォームへ"
		Me.GoFDoutForm.UseVisualStyleBackColor = False
		'
		'GoFDconvMV
		'
		Me.GoFDconvMV.BackColor = System.Drawing.SystemColors.Control
		Me.GoFDconvMV.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GoFDconvMV.Location = New System.Drawing.Point(167, 208)
		Me.GoFDconvMV.Name = "GoFDconvMV"
		Me.GoFDconvMV.Size = New System.Drawing.Size(136, 49)
		Me.GoFDconvMV.TabIndex = 3
		Me.GoFDconvMV.Text = "マルチボリューム処理フォームへ"
		Me.GoFDconvMV.UseVisualStyleBackColor = False
		'
		'GoFDdump
		'
		Me.GoFDdump.BackColor = System.Drawing.SystemColors.Control
		Me.GoFDdump.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GoFDdump.Location = New System.Drawing.Point(186, 317)
		Me.GoFDdump.Name = "GoFDdump"
		Me.GoFDdump.Size = New System.Drawing.Size(118, 42)
		Me.GoFDdump.TabIndex = 5
		Me.GoFDdump.Text = "レセプト内容表示フォームへ"
		Me.GoFDdump.UseVisualStyleBackColor = False
		'
		'GOch_FDout
		'
		Me.GOch_FDout.BackColor = System.Drawing.SystemColors.Control
		Me.GOch_FDout.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GOch_FDout.Location = New System.Drawing.Point(181, 42)
		Me.GOch_FDout.Name = "GOch_FDout"
		Me.GOch_FDout.Size = New System.Drawing.Size(110, 42)
		Me.GOch_FDout.TabIndex = 7
		Me.GOch_FDout.Text = "データチェックフォームへ"
		Me.GOch_FDout.UseVisualStyleBackColor = False
		'
		'コマンド13
		'
		Me.コマンド13.BackColor = System.Drawing.SystemColors.Control
		Me.コマンド13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.コマンド13.Location = New System.Drawing.Point(536, 113)
		Me.コマンド13.Name = "コマンド13"
		Me.コマンド13.Size = New System.Drawing.Size(102, 42)
		Me.コマンド13.TabIndex = 8
		Me.コマンド13.Text = "レポート表示"
		Me.コマンド13.UseVisualStyleBackColor = False
		'
		'コマンド19
		'
		Me.コマンド19.BackColor = System.Drawing.SystemColors.Control
		Me.コマンド19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.コマンド19.Location = New System.Drawing.Point(525, 238)
		Me.コマンド19.Name = "コマンド19"
		Me.コマンド19.Size = New System.Drawing.Size(114, 42)
		Me.コマンド19.TabIndex = 10
		Me.コマンド19.Text = "バージョン情報を見る"
		Me.コマンド19.UseVisualStyleBackColor = False
		'
		'receipt_shosai
		'
		Me.receipt_shosai.BackColor = System.Drawing.SystemColors.Control
		Me.receipt_shosai.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.receipt_shosai.Location = New System.Drawing.Point(529, 343)
		Me.receipt_shosai.Name = "receipt_shosai"
		Me.receipt_shosai.Size = New System.Drawing.Size(109, 42)
		Me.receipt_shosai.TabIndex = 12
		Me.receipt_shosai.Text = "レセプト内容詳表示"
		Me.receipt_shosai.UseVisualStyleBackColor = False
		'
		'コマンド32
		'
		Me.コマンド32.BackColor = System.Drawing.SystemColors.Control
		Me.コマンド32.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.コマンド32.Location = New System.Drawing.Point(12, 545)
		Me.コマンド32.Name = "コマンド32"
		Me.コマンド32.Size = New System.Drawing.Size(120, 55)
		Me.コマンド32.TabIndex = 13
		Me.コマンド32.Text = "特定健診XMLファイル作成フォームへ"
		Me.コマンド32.UseVisualStyleBackColor = False
		'
		'コマンド33
		'
		Me.コマンド33.BackColor = System.Drawing.SystemColors.Control
		Me.コマンド33.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.コマンド33.Location = New System.Drawing.Point(91, 487)
		Me.コマンド33.Name = "コマンド33"
		Me.コマンド33.Size = New System.Drawing.Size(113, 42)
		Me.コマンド33.TabIndex = 14
		Me.コマンド33.Text = "返戻患者登録/確認フォームへ"
		Me.コマンド33.UseVisualStyleBackColor = False
		'
		'コマンド36
		'
		Me.コマンド36.BackColor = System.Drawing.SystemColors.Control
		Me.コマンド36.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.コマンド36.Location = New System.Drawing.Point(140, 544)
		Me.コマンド36.Name = "コマンド36"
		Me.コマンド36.Size = New System.Drawing.Size(170, 56)
		Me.コマンド36.TabIndex = 15
		Me.コマンド36.Text = "特定保健指導XMLファイル作成フォームへ"
		Me.コマンド36.UseVisualStyleBackColor = False
		'
		'ラベル24
		'
		Me.ラベル24.BackColor = System.Drawing.Color.Transparent
		Me.ラベル24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ラベル24.Location = New System.Drawing.Point(12, 12)
		Me.ラベル24.Name = "ラベル24"
		Me.ラベル24.Size = New System.Drawing.Size(113, 23)
		Me.ラベル24.TabIndex = 0
		Me.ラベル24.Text = "FD・MO出力"
		'
		'ラベル1
		'
		Me.ラベル1.BackColor = System.Drawing.Color.Transparent
		Me.ラベル1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ラベル1.Location = New System.Drawing.Point(12, 12)
		Me.ラベル1.Name = "ラベル1"
		Me.ラベル1.Size = New System.Drawing.Size(238, 26)
		Me.ラベル1.TabIndex = 0
		Me.ラベル1.Text = "マルチボリューム対応処理"
		'
		'ラベル5
		'
		Me.ラベル5.BackColor = System.Drawing.Color.Transparent
		Me.ラベル5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ラベル5.Location = New System.Drawing.Point(12, 13)
		Me.ラベル5.Name = "ラベル5"
		Me.ラベル5.Size = New System.Drawing.Size(254, 26)
		Me.ラベル5.TabIndex = 0
		Me.ラベル5.Text = "レセ電算請求データ内容表示"
		'
		'ラベル11
		'
		Me.ラベル11.BackColor = System.Drawing.Color.Transparent
		Me.ラベル11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ラベル11.Location = New System.Drawing.Point(12, 13)
		Me.ラベル11.Name = "ラベル11"
		Me.ラベル11.Size = New System.Drawing.Size(236, 26)
		Me.ラベル11.TabIndex = 0
		Me.ラベル11.Text = "レセ電算請求データチェック"
		'
		'ラベル15
		'
		Me.ラベル15.BackColor = System.Drawing.Color.Transparent
		Me.ラベル15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ラベル15.Location = New System.Drawing.Point(12, 12)
		Me.ラベル15.Name = "ラベル15"
		Me.ラベル15.Size = New System.Drawing.Size(293, 23)
		Me.ラベル15.TabIndex = 0
		Me.ラベル15.Text = "チェックルール一覧表示"
		'
		'ラベル18
		'
		Me.ラベル18.BackColor = System.Drawing.Color.Transparent
		Me.ラベル18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ラベル18.Location = New System.Drawing.Point(340, 45)
		Me.ラベル18.Name = "ラベル18"
		Me.ラベル18.Size = New System.Drawing.Size(299, 65)
		Me.ラベル18.TabIndex = 16
		Me.ラベル18.Text = "レセ電算請求データ作成時や「レセ電算請求データチェック」機能において、同データに対して" & _
		"行っているチェックのルール一覧をレポート表示します。"
		'
		'ラベル21
		'
		Me.ラベル21.BackColor = System.Drawing.Color.Transparent
		Me.ラベル21.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ラベル21.Location = New System.Drawing.Point(12, 12)
		Me.ラベル21.Name = "ラベル21"
		Me.ラベル21.Size = New System.Drawing.Size(293, 23)
		Me.ラベル21.TabIndex = 0
		Me.ラベル21.Text = "バージョン情報開示"
		'
		'ラベル22
		'
		Me.ラベル22.BackColor = System.Drawing.Color.Transparent
		Me.ラベル22.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ラベル22.Location = New System.Drawing.Point(340, 204)
		Me.ラベル22.Name = "ラベル22"
		Me.ラベル22.Size = New System.Drawing.Size(299, 34)
		Me.ラベル22.TabIndex = 17
		Me.ラベル22.Text = "本プログラムのバージョン情報を見ることができます。"
		'
		'viewer_label
		'
		Me.viewer_label.BackColor = System.Drawing.Color.Transparent
		Me.viewer_label.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.viewer_label.Location = New System.Drawing.Point(347, 313)
		Me.viewer_label.Name = "viewer_label"
		Me.viewer_label.Size = New System.Drawing.Size(276, 22)
		Me.viewer_label.TabIndex = 18
		Me.viewer_label.Text = "レセ電算請求データ詳細表示"
		'
		'status_label
		'
		Me.status_label.BackColor = System.Drawing.Color.Transparent
		Me.status_label.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.status_label.Location = New System.Drawing.Point(348, 427)
		Me.status_label.Name = "status_label"
		Me.status_label.Size = New System.Drawing.Size(85, 20)
		Me.status_label.TabIndex = 19
		Me.status_label.Text = "進捗状況"
		'
		'label_status1
		'
		Me.label_status1.BackColor = System.Drawing.Color.Transparent
		Me.label_status1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.label_status1.Location = New System.Drawing.Point(343, 453)
		Me.label_status1.Name = "label_status1"
		Me.label_status1.Size = New System.Drawing.Size(292, 48)
		Me.label_status1.TabIndex = 20
		'
		'フレーム23
		'
		Me.フレーム23.BackColor = System.Drawing.Color.Transparent
		Me.フレーム23.Controls.Add(Me.ラベル24)
		Me.フレーム23.Location = New System.Drawing.Point(11, 7)
		Me.フレーム23.Name = "フレーム23"
		Me.フレーム23.Size = New System.Drawing.Size(310, 77)
		Me.フレーム23.TabIndex = 21
		Me.フレーム23.TabStop = False
		'
		'フレーム0
		'
		Me.フレーム0.BackColor = System.Drawing.Color.Transparent
		Me.フレーム0.Controls.Add(Me.ラベル1)
		Me.フレーム0.Location = New System.Drawing.Point(12, 166)
		Me.フレーム0.Name = "フレーム0"
		Me.フレーム0.Size = New System.Drawing.Size(310, 102)
		Me.フレーム0.TabIndex = 22
		Me.フレーム0.TabStop = False
		'
		'フレーム4
		'
		Me.フレーム4.BackColor = System.Drawing.Color.Transparent
		Me.フレーム4.Controls.Add(Me.ラベル5)
		Me.フレーム4.Location = New System.Drawing.Point(12, 275)
		Me.フレーム4.Name = "フレーム4"
		Me.フレーム4.Size = New System.Drawing.Size(310, 91)
		Me.フレーム4.TabIndex = 23
		Me.フレーム4.TabStop = False
		'
		'フレーム10
		'
		Me.フレーム10.BackColor = System.Drawing.Color.Transparent
		Me.フレーム10.Controls.Add(Me.ラベル11)
		Me.フレーム10.Controls.Add(Me.GOch_FDout)
		Me.フレーム10.Location = New System.Drawing.Point(12, 377)
		Me.フレーム10.Name = "フレーム10"
		Me.フレーム10.Size = New System.Drawing.Size(310, 98)
		Me.フレーム10.TabIndex = 24
		Me.フレーム10.TabStop = False
		'
		'フレーム14
		'
		Me.フレーム14.BackColor = System.Drawing.Color.Transparent
		Me.フレーム14.Controls.Add(Me.ラベル15)
		Me.フレーム14.Location = New System.Drawing.Point(336, 7)
		Me.フレーム14.Name = "フレーム14"
		Me.フレーム14.Size = New System.Drawing.Size(310, 159)
		Me.フレーム14.TabIndex = 25
		Me.フレーム14.TabStop = False
		'
		'フレーム20
		'
		Me.フレーム20.BackColor = System.Drawing.Color.Transparent
		Me.フレーム20.Controls.Add(Me.ラベル21)
		Me.フレーム20.Location = New System.Drawing.Point(336, 166)
		Me.フレーム20.Name = "フレーム20"
		Me.フレーム20.Size = New System.Drawing.Size(310, 124)
		Me.フレーム20.TabIndex = 26
		Me.フレーム20.TabStop = False
		'
		'viewer_flame
		'
		Me.viewer_flame.BackColor = System.Drawing.Color.Transparent
		Me.viewer_flame.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.viewer_flame.Location = New System.Drawing.Point(336, 306)
		Me.viewer_flame.Name = "viewer_flame"
		Me.viewer_flame.Size = New System.Drawing.Size(310, 90)
		Me.viewer_flame.TabIndex = 27
		'
		'status_flame
		'
		Me.status_flame.BackColor = System.Drawing.Color.Transparent
		Me.status_flame.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.status_flame.Location = New System.Drawing.Point(336, 415)
		Me.status_flame.Name = "status_flame"
		Me.status_flame.Size = New System.Drawing.Size(310, 97)
		Me.status_flame.TabIndex = 28
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox1.Controls.Add(Me.GoFDoutForm_Tsuki)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Location = New System.Drawing.Point(11, 89)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(310, 77)
		Me.GroupBox1.TabIndex = 21
		Me.GroupBox1.TabStop = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.Location = New System.Drawing.Point(12, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(237, 23)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "FD・MO出力（請求月指定）"
		'
		'GoFDoutForm_Tsuki
		'
		Me.GoFDoutForm_Tsuki.BackColor = System.Drawing.SystemColors.Control
		Me.GoFDoutForm_Tsuki.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GoFDoutForm_Tsuki.Location = New System.Drawing.Point(194, 32)
		Me.GoFDoutForm_Tsuki.Name = "GoFDoutForm_Tsuki"
		Me.GoFDoutForm_Tsuki.Size = New System.Drawing.Size(98, 42)
		Me.GoFDoutForm_Tsuki.TabIndex = 2
		Me.GoFDoutForm_Tsuki.Text = "FD・MO作成フォームへ"
		Me.GoFDoutForm_Tsuki.UseVisualStyleBackColor = False
		'
		'FDmenu
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(661, 606)
		Me.Controls.Add(Me.GoFDoutForm)
		Me.Controls.Add(Me.GoFDconvMV)
		Me.Controls.Add(Me.GoFDdump)
		Me.Controls.Add(Me.コマンド13)
		Me.Controls.Add(Me.コマンド19)
		Me.Controls.Add(Me.receipt_shosai)
		Me.Controls.Add(Me.コマンド32)
		Me.Controls.Add(Me.コマンド33)
		Me.Controls.Add(Me.コマンド36)
		Me.Controls.Add(Me.ラベル18)
		Me.Controls.Add(Me.ラベル22)
		Me.Controls.Add(Me.viewer_label)
		Me.Controls.Add(Me.status_label)
		Me.Controls.Add(Me.label_status1)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.フレーム23)
		Me.Controls.Add(Me.フレーム0)
		Me.Controls.Add(Me.フレーム4)
		Me.Controls.Add(Me.フレーム10)
		Me.Controls.Add(Me.フレーム14)
		Me.Controls.Add(Me.フレーム20)
		Me.Controls.Add(Me.viewer_flame)
		Me.Controls.Add(Me.status_flame)
		Me.Name = "FDmenu"
		Me.フレーム23.ResumeLayout(False)
		Me.フレーム0.ResumeLayout(False)
		Me.フレーム4.ResumeLayout(False)
		Me.フレーム10.ResumeLayout(False)
		Me.フレーム14.ResumeLayout(False)
		Me.フレーム20.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'記述を求めるスタートアッププロシージャまたは Main プロシージャ
	'は Windows フォーム デザイナを使用する場合、必須です。
	'Windows フォーム デザイナを使用して変更してください。
	'コード エディタを使用しないでください。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents GoFDoutForm As System.Windows.Forms.Button
	Friend WithEvents GoFDconvMV As System.Windows.Forms.Button
	Friend WithEvents GoFDdump As System.Windows.Forms.Button
	Friend WithEvents GOch_FDout As System.Windows.Forms.Button
	Friend WithEvents コマンド13 As System.Windows.Forms.Button
	Friend WithEvents コマンド19 As System.Windows.Forms.Button
	Friend WithEvents receipt_shosai As System.Windows.Forms.Button
	Friend WithEvents コマンド32 As System.Windows.Forms.Button
	Friend WithEvents コマンド33 As System.Windows.Forms.Button
	Friend WithEvents コマンド36 As System.Windows.Forms.Button
	Friend WithEvents ラベル24 As System.Windows.Forms.Label
	Friend WithEvents ラベル1 As System.Windows.Forms.Label
	Friend WithEvents ラベル5 As System.Windows.Forms.Label
	Friend WithEvents ラベル11 As System.Windows.Forms.Label
	Friend WithEvents ラベル15 As System.Windows.Forms.Label
	Friend WithEvents ラベル18 As System.Windows.Forms.Label
	Friend WithEvents ラベル21 As System.Windows.Forms.Label
	Friend WithEvents ラベル22 As System.Windows.Forms.Label
	Friend WithEvents viewer_label As System.Windows.Forms.Label
	Friend WithEvents status_label As System.Windows.Forms.Label
	Friend WithEvents label_status1 As System.Windows.Forms.Label
	Friend WithEvents フレーム23 As System.Windows.Forms.GroupBox
	Friend WithEvents フレーム0 As System.Windows.Forms.GroupBox
	Friend WithEvents フレーム4 As System.Windows.Forms.GroupBox
	Friend WithEvents フレーム10 As System.Windows.Forms.GroupBox
	Friend WithEvents フレーム14 As System.Windows.Forms.GroupBox
	Friend WithEvents フレーム20 As System.Windows.Forms.GroupBox
	Friend WithEvents viewer_flame As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GoFDoutForm_Tsuki As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents status_flame As System.Windows.Forms.Label
#End Region
End Class
