<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDConvMV
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'Form は コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TxtBoxDrive As System.Windows.Forms.TextBox
    Friend WithEvents TxtBoxMaisu As System.Windows.Forms.TextBox
    Friend WithEvents Multi_Submit As System.Windows.Forms.Button
    Friend WithEvents BackMenu As System.Windows.Forms.Button
    Friend WithEvents ラベル25 As System.Windows.Forms.Label
    Friend WithEvents ラベル35 As System.Windows.Forms.Label
    Friend WithEvents ラベル37 As System.Windows.Forms.Label
    Friend WithEvents ラベル4 As System.Windows.Forms.Label
    Friend WithEvents ラベル5 As System.Windows.Forms.Label
    Friend WithEvents ラベル6 As System.Windows.Forms.Label
    Friend WithEvents ラベル8 As System.Windows.Forms.Label
    Friend WithEvents label_statusConvMV As System.Windows.Forms.Label
    Friend WithEvents ラベル13 As System.Windows.Forms.Label
    Friend WithEvents フレーム24 As System.Windows.Forms.GroupBox
    Friend WithEvents フレーム7 As System.Windows.Forms.GroupBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TxtBoxDrive = New System.Windows.Forms.TextBox()
        Me.TxtBoxMaisu = New System.Windows.Forms.TextBox()
        Me.Multi_Submit = New System.Windows.Forms.Button()
        Me.BackMenu = New System.Windows.Forms.Button()
        Me.ラベル25 = New System.Windows.Forms.Label()
        Me.ラベル35 = New System.Windows.Forms.Label()
        Me.ラベル37 = New System.Windows.Forms.Label()
        Me.ラベル4 = New System.Windows.Forms.Label()
        Me.ラベル5 = New System.Windows.Forms.Label()
        Me.ラベル6 = New System.Windows.Forms.Label()
        Me.ラベル8 = New System.Windows.Forms.Label()
        Me.label_statusConvMV = New System.Windows.Forms.Label()
        Me.ラベル13 = New System.Windows.Forms.Label()
        Me.フレーム24 = New System.Windows.Forms.GroupBox()
        Me.フレーム7 = New System.Windows.Forms.GroupBox()
        Me.フレーム24.SuspendLayout()
        Me.フレーム7.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtBoxDrive
        '
        Me.TxtBoxDrive.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBoxDrive.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBoxDrive.Location = New System.Drawing.Point(226, 245)
        Me.TxtBoxDrive.Name = "TxtBoxDrive"
        Me.TxtBoxDrive.Size = New System.Drawing.Size(71, 19)
        Me.TxtBoxDrive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TxtBoxDrive.Enabled = True
        Me.TxtBoxDrive.ReadOnly = False
        Me.TxtBoxDrive.TabIndex = 1
        Me.TxtBoxDrive.Visible = True
        '
        'TxtBoxMaisu
        '
        Me.TxtBoxMaisu.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBoxMaisu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBoxMaisu.Location = New System.Drawing.Point(226, 332)
        Me.TxtBoxMaisu.Name = "TxtBoxMaisu"
        Me.TxtBoxMaisu.Size = New System.Drawing.Size(71, 19)
        Me.TxtBoxMaisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TxtBoxMaisu.Enabled = True
        Me.TxtBoxMaisu.ReadOnly = False
        Me.TxtBoxMaisu.TabIndex = 2
        Me.TxtBoxMaisu.Visible = True
        '
        'Multi_Submit
        '
        Me.Multi_Submit.BackColor = System.Drawing.SystemColors.Control
        Me.Multi_Submit.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Multi_Submit.Location = New System.Drawing.Point(192, 362)
        Me.Multi_Submit.Name = "Multi_Submit"
        Me.Multi_Submit.Size = New System.Drawing.Size(105, 34)
        Me.Multi_Submit.Text = "処理開始"
        Me.Multi_Submit.Enabled = True
        Me.Multi_Submit.TabIndex = 3
        Me.Multi_Submit.Visible = True
        '
        'BackMenu
        '
        Me.BackMenu.BackColor = System.Drawing.SystemColors.Control
        Me.BackMenu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BackMenu.Location = New System.Drawing.Point(45, 362)
        Me.BackMenu.Name = "BackMenu"
        Me.BackMenu.Size = New System.Drawing.Size(113, 34)
        Me.BackMenu.Text = "メニューに戻る"
        Me.BackMenu.Enabled = True
        Me.BackMenu.TabIndex = 4
        Me.BackMenu.Visible = True
        '
        'ラベル25
        '
        Me.ラベル25.BackColor = System.Drawing.Color.Transparent
        Me.ラベル25.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル25.Location = New System.Drawing.Point(0, -181)
        Me.ラベル25.Name = "ラベル25"
        Me.ラベル25.Size = New System.Drawing.Size(200, 23)
        Me.ラベル25.Text = "マルチボリューム対応"
        Me.ラベル25.Visible = True
        '
        'ラベル35
        '
        Me.ラベル35.BackColor = System.Drawing.Color.Transparent
        Me.ラベル35.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル35.Location = New System.Drawing.Point(23, 210)
        Me.ラベル35.Name = "ラベル35"
        Me.ラベル35.Size = New System.Drawing.Size(279, 32)
        Me.ラベル35.Text = "メディアを入れるドライブ名を指定してください。"
        Me.ラベル35.Visible = True
        '
        'ラベル37
        '
        Me.ラベル37.BackColor = System.Drawing.Color.Transparent
        Me.ラベル37.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル37.Location = New System.Drawing.Point(22, 272)
        Me.ラベル37.Name = "ラベル37"
        Me.ラベル37.Size = New System.Drawing.Size(238, 19)
        Me.ラベル37.Text = "メディアの枚数を指定してください。"
        Me.ラベル37.Visible = True
        '
        'ラベル4
        '
        Me.ラベル4.BackColor = System.Drawing.Color.Transparent
        Me.ラベル4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル4.Location = New System.Drawing.Point(18, 41)
        Me.ラベル4.Name = "ラベル4"
        Me.ラベル4.Size = New System.Drawing.Size(151, 19)
        Me.ラベル4.Text = "マルチボリュームとは"
        Me.ラベル4.Visible = True
        '
        'ラベル5
        '
        Me.ラベル5.BackColor = System.Drawing.Color.Transparent
        Me.ラベル5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル5.Location = New System.Drawing.Point(18, 60)
        Me.ラベル5.Name = "ラベル5"
        Me.ラベル5.Size = New System.Drawing.Size(310, 82)
        Me.ラベル5.Text = "一回の請求で複数診療月の請求を行う場合、ディスクが複数枚作成されます。提出先によっては、それら複数枚のディスクにマルチボリューム処理を施して、それらが一回の請求であることを明示する必要があります。"
        Me.ラベル5.Visible = True
        '
        'ラベル6
        '
        Me.ラベル6.BackColor = System.Drawing.Color.Transparent
        Me.ラベル6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル6.Location = New System.Drawing.Point(18, 139)
        Me.ラベル6.Name = "ラベル6"
        Me.ラベル6.Size = New System.Drawing.Size(309, 49)
        Me.ラベル6.Text = "マルチボリューム処理を行う必要性についての確認はお住まいの地域の国保連合会または支払基金にお問合せ下さい。"
        Me.ラベル6.Visible = True
        '
        'ラベル8
        '
        Me.ラベル8.BackColor = System.Drawing.Color.Transparent
        Me.ラベル8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル8.Location = New System.Drawing.Point(12, 12)
        Me.ラベル8.Name = "ラベル8"
        Me.ラベル8.Size = New System.Drawing.Size(87, 19)
        Me.ラベル8.Text = "進捗状況"
        Me.ラベル8.Visible = True
        '
        'label_statusConvMV
        '
        Me.label_statusConvMV.BackColor = System.Drawing.Color.Transparent
        Me.label_statusConvMV.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label_statusConvMV.Location = New System.Drawing.Point(30, 446)
        Me.label_statusConvMV.Name = "label_statusConvMV"
        Me.label_statusConvMV.Size = New System.Drawing.Size(290, 53)
        Me.label_statusConvMV.Text = ""
        Me.label_statusConvMV.Visible = True
        '
        'ラベル13
        '
        Me.ラベル13.BackColor = System.Drawing.Color.Transparent
        Me.ラベル13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル13.Location = New System.Drawing.Point(22, 291)
        Me.ラベル13.Name = "ラベル13"
        Me.ラベル13.Size = New System.Drawing.Size(279, 33)
        Me.ラベル13.Text = "(""1""を指定するとマルチボリューム処理を行う前の状態に戻ります。)"
        Me.ラベル13.Visible = True
        '
        'フレーム24
        '
        Me.フレーム24.Controls.Add(Me.ラベル25)
        Me.フレーム24.BackColor = System.Drawing.Color.Transparent
        Me.フレーム24.Location = New System.Drawing.Point(18, 192)
        Me.フレーム24.Name = "フレーム24"
        Me.フレーム24.Size = New System.Drawing.Size(310, 215)
        '
        'フレーム7
        '
        Me.フレーム7.Controls.Add(Me.ラベル8)
        Me.フレーム7.BackColor = System.Drawing.Color.Transparent
        Me.フレーム7.Location = New System.Drawing.Point(18, 415)
        Me.フレーム7.Name = "フレーム7"
        Me.フレーム7.Size = New System.Drawing.Size(310, 92)
        '
        'FDConvMV
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(341, 525)
        Me.Controls.Add(Me.TxtBoxDrive)
        Me.Controls.Add(Me.TxtBoxMaisu)
        Me.Controls.Add(Me.Multi_Submit)
        Me.Controls.Add(Me.BackMenu)
        Me.Controls.Add(Me.ラベル35)
        Me.Controls.Add(Me.ラベル37)
        Me.Controls.Add(Me.ラベル4)
        Me.Controls.Add(Me.ラベル5)
        Me.Controls.Add(Me.ラベル6)
        Me.Controls.Add(Me.label_statusConvMV)
        Me.Controls.Add(Me.ラベル13)
        Me.Controls.Add(Me.フレーム24)
        Me.Controls.Add(Me.フレーム7)
        Me.Name = "FDConvMV"
        Me.Text = ""
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        Me.フレーム24.ResumeLayout(False)
        Me.フレーム7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
