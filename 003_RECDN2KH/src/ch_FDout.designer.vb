<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ch_FDout
#Region "Windows フォーム デザイナ生成コード "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.bnt_ch_FDout = New System.Windows.Forms.Button
        Me.ch_ERlogout = New System.Windows.Forms.Button
        Me.texboxdrive = New System.Windows.Forms.TextBox
        Me.backmenu = New System.Windows.Forms.Button
        Me.ChangeMaster = New System.Windows.Forms.Button
        Me.ch_title = New System.Windows.Forms.Label
        Me.label24 = New System.Windows.Forms.Label
        Me.ラベル31 = New System.Windows.Forms.Label
        Me.ラベル34 = New System.Windows.Forms.Label
        Me.ラベル36 = New System.Windows.Forms.Label
        Me.ラベル37 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.master_label = New System.Windows.Forms.Label
        Me.label_status = New System.Windows.Forms.Label
        Me.label_check = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Frame23 = New System.Windows.Forms.GroupBox
        Me.Frame33 = New System.Windows.Forms.GroupBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.master_frame = New System.Windows.Forms.Label
        Me.Frame23.SuspendLayout()
        Me.Frame33.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'bnt_ch_FDout
        '
        Me.bnt_ch_FDout.BackColor = System.Drawing.SystemColors.Control
        Me.bnt_ch_FDout.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.bnt_ch_FDout.Location = New System.Drawing.Point(192, 170)
        Me.bnt_ch_FDout.Name = "ch_FDout"
        Me.bnt_ch_FDout.Size = New System.Drawing.Size(105, 34)
        Me.bnt_ch_FDout.Text = "チェック開始"
        Me.bnt_ch_FDout.Enabled = True
        Me.bnt_ch_FDout.TabIndex = 0
        Me.bnt_ch_FDout.Visible = True
        '
        'ch_ERlogout
        '
        Me.ch_ERlogout.BackColor = System.Drawing.SystemColors.Control
        Me.ch_ERlogout.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ch_ERlogout.Location = New System.Drawing.Point(193, 265)
        Me.ch_ERlogout.Name = "ch_ERlogout"
        Me.ch_ERlogout.Size = New System.Drawing.Size(102, 35)
        Me.ch_ERlogout.Text = "レポート表示"
        Me.ch_ERlogout.Enabled = True
        Me.ch_ERlogout.TabIndex = 2
        Me.ch_ERlogout.Visible = True
        '
        'texboxdrive
        '
        Me.texboxdrive.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.texboxdrive.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.texboxdrive.Location = New System.Drawing.Point(222, 120)
        Me.texboxdrive.Name = "texboxdrive"
        Me.texboxdrive.Size = New System.Drawing.Size(71, 19)
        Me.texboxdrive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.texboxdrive.Enabled = True
        Me.texboxdrive.ReadOnly = False
        Me.texboxdrive.TabIndex = 4
        Me.texboxdrive.Visible = True
        '
        'backmenu
        '
        Me.backmenu.BackColor = System.Drawing.SystemColors.Control
        Me.backmenu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.backmenu.Location = New System.Drawing.Point(52, 170)
        Me.backmenu.Name = "backmenu"
        Me.backmenu.Size = New System.Drawing.Size(116, 34)
        Me.backmenu.Text = "メニューに戻る"
        Me.backmenu.Enabled = True
        Me.backmenu.TabIndex = 5
        Me.backmenu.Visible = True
        '
        'ChangeMaster
        '
        Me.ChangeMaster.BackColor = System.Drawing.SystemColors.Control
        Me.ChangeMaster.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChangeMaster.Location = New System.Drawing.Point(177, 366)
        Me.ChangeMaster.Name = "ChangeMaster"
        Me.ChangeMaster.Size = New System.Drawing.Size(117, 26)
        Me.ChangeMaster.Text = "変更"
        Me.ChangeMaster.Enabled = True
        Me.ChangeMaster.TabIndex = 7
        Me.ChangeMaster.Visible = True
        '
        'ch_title
        '
        Me.ch_title.BackColor = System.Drawing.Color.Transparent
        Me.ch_title.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ch_title.Location = New System.Drawing.Point(11, 7)
        Me.ch_title.Name = "ch_title"
        Me.ch_title.Size = New System.Drawing.Size(297, 26)
        Me.ch_title.Text = "レセ電算請求データチェック"
        Me.ch_title.Visible = True
        '
        'label24
        '
        Me.label24.BackColor = System.Drawing.Color.Transparent
        Me.label24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label24.Location = New System.Drawing.Point(12, 16)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(182, 19)
        Me.label24.Text = "前回のエラーログの表示"
        Me.label24.Visible = True
        '
        'ラベル31
        '
        Me.ラベル31.BackColor = System.Drawing.Color.Transparent
        Me.ラベル31.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル31.Location = New System.Drawing.Point(30, 109)
        Me.ラベル31.Name = "ラベル31"
        Me.ラベル31.Size = New System.Drawing.Size(101, 19)
        Me.ラベル31.Text = "さい。(例：　A）"
        Me.ラベル31.Visible = True
        '
        'ラベル34
        '
        Me.ラベル34.BackColor = System.Drawing.Color.Transparent
        Me.ラベル34.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル34.Location = New System.Drawing.Point(12, 16)
        Me.ラベル34.Name = "ラベル34"
        Me.ラベル34.Size = New System.Drawing.Size(208, 19)
        Me.ラベル34.Text = "レセ電算請求データのチェック"
        Me.ラベル34.Visible = True
        '
        'ラベル36
        '
        Me.ラベル36.BackColor = System.Drawing.Color.Transparent
        Me.ラベル36.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル36.Location = New System.Drawing.Point(30, 75)
        Me.ラベル36.Name = "ラベル36"
        Me.ラベル36.Size = New System.Drawing.Size(265, 17)
        Me.ラベル36.Text = "フロッピーディスク又はMOを挿入して、"
        Me.ラベル36.Visible = True
        '
        'ラベル37
        '
        Me.ラベル37.BackColor = System.Drawing.Color.Transparent
        Me.ラベル37.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル37.Location = New System.Drawing.Point(29, 93)
        Me.ラベル37.Name = "ラベル37"
        Me.ラベル37.Size = New System.Drawing.Size(266, 17)
        Me.ラベル37.Text = "ドライブ名をアルファベット指定してくだ"
        Me.ラベル37.Visible = True
        '
        'label2
        '
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label2.Location = New System.Drawing.Point(4, 15)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(87, 19)
        Me.label2.Text = "進捗状況"
        Me.label2.Visible = True
        '
        'master_label
        '
        Me.master_label.BackColor = System.Drawing.Color.Transparent
        Me.master_label.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.master_label.Location = New System.Drawing.Point(26, 343)
        Me.master_label.Name = "master_label"
        Me.master_label.Size = New System.Drawing.Size(193, 19)
        Me.master_label.Text = "マスターの場所を変更する"
        Me.master_label.Visible = True
        '
        'label_status
        '
        Me.label_status.BackColor = System.Drawing.Color.Transparent
        Me.label_status.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label_status.Location = New System.Drawing.Point(22, 453)
        Me.label_status.Name = "label_status"
        Me.label_status.Size = New System.Drawing.Size(272, 45)
        Me.label_status.Text = " "
        Me.label_status.Visible = True
        '
        'label_check
        '
        Me.label_check.BackColor = System.Drawing.Color.Transparent
        Me.label_check.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label_check.Location = New System.Drawing.Point(57, 147)
        Me.label_check.Name = "label_check"
        Me.label_check.Size = New System.Drawing.Size(198, 15)
        Me.label_check.Text = "厚生省マスタによるチェックを行わない"
        Me.label_check.Visible = True
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(41, 147)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(291, 10)
        Me.CheckBox1.Enabled = True
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Visible = True
        '
        'Frame23
        '
        Me.Frame23.Controls.Add(Me.label24)
        Me.Frame23.BackColor = System.Drawing.Color.Transparent
        Me.Frame23.Location = New System.Drawing.Point(18, 222)
        Me.Frame23.Name = "Frame23"
        Me.Frame23.Size = New System.Drawing.Size(288, 84)
        '
        'Frame33
        '
        Me.Frame33.Controls.Add(Me.ラベル34)
        Me.Frame33.BackColor = System.Drawing.Color.Transparent
        Me.Frame33.Location = New System.Drawing.Point(18, 36)
        Me.Frame33.Name = "Frame33"
        Me.Frame33.Size = New System.Drawing.Size(305, 175)
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.label2)
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Location = New System.Drawing.Point(18, 415)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(287, 92)
        '
        'master_frame
        '
        Me.master_frame.BackColor = System.Drawing.Color.Transparent
        Me.master_frame.Location = New System.Drawing.Point(18, 325)
        Me.master_frame.Name = "master_frame"
        Me.master_frame.Size = New System.Drawing.Size(287, 76)
        Me.master_frame.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'ch_FDout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(332, 540)
        Me.Controls.Add(Me.bnt_ch_FDout)
        Me.Controls.Add(Me.ch_ERlogout)
        Me.Controls.Add(Me.texboxdrive)
        Me.Controls.Add(Me.backmenu)
        Me.Controls.Add(Me.ChangeMaster)
        Me.Controls.Add(Me.ch_title)
        Me.Controls.Add(Me.ラベル31)
        Me.Controls.Add(Me.ラベル36)
        Me.Controls.Add(Me.ラベル37)
        Me.Controls.Add(Me.master_label)
        Me.Controls.Add(Me.label_status)
        Me.Controls.Add(Me.label_check)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Frame23)
        Me.Controls.Add(Me.Frame33)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.master_frame)
        Me.Name = "ch_FDout"
        Me.Text = ""
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        Me.Frame23.ResumeLayout(False)
        Me.Frame33.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bnt_ch_FDout As System.Windows.Forms.Button
    Friend WithEvents ch_ERlogout As System.Windows.Forms.Button
    Friend WithEvents texboxdrive As System.Windows.Forms.TextBox
    Friend WithEvents backmenu As System.Windows.Forms.Button
    Friend WithEvents ChangeMaster As System.Windows.Forms.Button
    Friend WithEvents ch_title As System.Windows.Forms.Label
    Friend WithEvents label24 As System.Windows.Forms.Label
    Friend WithEvents ラベル31 As System.Windows.Forms.Label
    Friend WithEvents ラベル34 As System.Windows.Forms.Label
    Friend WithEvents ラベル36 As System.Windows.Forms.Label
    Friend WithEvents ラベル37 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents master_label As System.Windows.Forms.Label
    Friend WithEvents label_status As System.Windows.Forms.Label
    Friend WithEvents label_check As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame23 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame33 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents master_frame As System.Windows.Forms.Label
#End Region
End Class
