Partial Class batchNo
#Region "Windows フォーム デザイナで生成されたコード "
	Private components As System.ComponentModel.IContainer

	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.AddMonth = New System.Windows.Forms.Button()
        Me.GetPidList = New System.Windows.Forms.Button()
        Me.Close = New System.Windows.Forms.Button()
        Me.bnoList = New System.Windows.Forms.ListBox()
        Me.pidList = New System.Windows.Forms.ListBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ラベル7 = New System.Windows.Forms.Label()
        Me.ラベル10 = New System.Windows.Forms.Label()
        Me.ラベル11 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'AddMonth
        '
        Me.AddMonth.BackColor = System.Drawing.SystemColors.Control
        Me.AddMonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddMonth.Location = New System.Drawing.Point(11, 64)
        Me.AddMonth.Name = "AddMonth"
        Me.AddMonth.Size = New System.Drawing.Size(173, 37)
        Me.AddMonth.Text = "出力リストに追加する"
        Me.AddMonth.Enabled = True
        Me.AddMonth.TabIndex = 0
        Me.AddMonth.Visible = True
        '
        'GetPidList
        '
        Me.GetPidList.BackColor = System.Drawing.SystemColors.Control
        Me.GetPidList.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GetPidList.Location = New System.Drawing.Point(385, 11)
        Me.GetPidList.Name = "GetPidList"
        Me.GetPidList.Size = New System.Drawing.Size(52, 37)
        Me.GetPidList.Text = "バッチの詳細を表示する"
        Me.GetPidList.Enabled = False
        Me.GetPidList.TabIndex = 1
        Me.GetPidList.Visible = False
        '
        'Close
        '
        Me.Close.BackColor = System.Drawing.SystemColors.Control
        Me.Close.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Close.Location = New System.Drawing.Point(332, 64)
        Me.Close.Name = "Close"
        Me.Close.Size = New System.Drawing.Size(169, 39)
        Me.Close.Text = "このフォームを閉じる"
        Me.Close.Enabled = True
        Me.Close.TabIndex = 2
        Me.Close.Visible = True
        '
        'bnoList
        '
        Me.bnoList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.bnoList.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.bnoList.Location = New System.Drawing.Point(15, 128)
        Me.bnoList.Name = "bnoList"
        Me.bnoList.Size = New System.Drawing.Size(279, 220)
        Me.bnoList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.bnoList.Enabled = True
        Me.bnoList.TabIndex = 3
        Me.bnoList.Visible = True
        '
        'pidList
        '
        Me.pidList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pidList.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pidList.Location = New System.Drawing.Point(316, 128)
        Me.pidList.Name = "pidList"
        Me.pidList.Size = New System.Drawing.Size(250, 219)
        Me.pidList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pidList.Enabled = True
        Me.pidList.TabIndex = 4
        Me.pidList.Visible = True
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(71, 18)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(306, 30)
        Me.lblTitle.Text = "2008年10月分請求差分情報"
        Me.lblTitle.Visible = True
        '
        'ラベル7
        '
        Me.ラベル7.BackColor = System.Drawing.Color.Transparent
        Me.ラベル7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル7.Location = New System.Drawing.Point(283, 117)
        Me.ラベル7.Name = "ラベル7"
        Me.ラベル7.Size = New System.Drawing.Size(41, 15)
        Me.ラベル7.Text = ":"
        Me.ラベル7.Visible = True
        '
        'ラベル10
        '
        Me.ラベル10.BackColor = System.Drawing.Color.Transparent
        Me.ラベル10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル10.Location = New System.Drawing.Point(15, 105)
        Me.ラベル10.Name = "ラベル10"
        Me.ラベル10.Size = New System.Drawing.Size(85, 13)
        Me.ラベル10.Text = "バッチ番号一覧"
        Me.ラベル10.Visible = True
        '
        'ラベル11
        '
        Me.ラベル11.BackColor = System.Drawing.Color.Transparent
        Me.ラベル11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル11.Location = New System.Drawing.Point(340, 105)
        Me.ラベル11.Name = "ラベル11"
        Me.ラベル11.Size = New System.Drawing.Size(189, 25)
        Me.ラベル11.Text = "対象のバッチに含まれる患者一覧"
        Me.ラベル11.Visible = True
        '
        'batchNo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(597, 359)
        Me.Controls.Add(Me.AddMonth)
        Me.Controls.Add(Me.GetPidList)
        Me.Controls.Add(Me.Close)
        Me.Controls.Add(Me.bnoList)
        Me.Controls.Add(Me.pidList)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.ラベル7)
        Me.Controls.Add(Me.ラベル10)
        Me.Controls.Add(Me.ラベル11)
        Me.Name = "batchNo"
        Me.Text = ""
        Me.ControlBox = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        Me.ResumeLayout(False)

	End Sub
	Friend WithEvents AddMonth As System.Windows.Forms.Button
	Friend WithEvents GetPidList As System.Windows.Forms.Button
	Friend WithEvents Close As System.Windows.Forms.Button
	Friend WithEvents bnoList As System.Windows.Forms.ListBox
	Friend WithEvents pidList As System.Windows.Forms.ListBox
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents ラベル7 As System.Windows.Forms.Label
	Friend WithEvents ラベル10 As System.Windows.Forms.Label
	Friend WithEvents ラベル11 As System.Windows.Forms.Label
#End Region
End Class
