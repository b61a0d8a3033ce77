Partial Class InputBoxForm
    Inherits System.Windows.Forms.Form

    'フォームが Dispose されるときに、コンポーネントリストをクリーンアップするために、
    'オーバーライドされます。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents tbFilePath As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnGetFolderPath As System.Windows.Forms.Button
    Friend WithEvents info As System.Windows.Forms.Label
    Friend WithEvents ラベル2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tbFilePath = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnGetFolderPath = New System.Windows.Forms.Button
        Me.info = New System.Windows.Forms.Label
        Me.ラベル2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'tbFilePath
        '
        Me.tbFilePath.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
        Me.tbFilePath.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbFilePath.Location = New System.Drawing.Point(7, 83)
        Me.tbFilePath.Name = "tbFilePath"
        Me.tbFilePath.Size = New System.Drawing.Size(294, 15)
        Me.tbFilePath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbFilePath.Enabled = True
        Me.tbFilePath.ReadOnly = False
        Me.tbFilePath.TabIndex = 0
        Me.tbFilePath.Visible = True
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(313, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 22)
        Me.btnOK.Text = "OK"
        Me.btnOK.Enabled = True
        Me.btnOK.TabIndex = 1
        Me.btnOK.Visible = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(313, 45)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 22)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.Enabled = True
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Visible = True
        '
        'btnGetFolderPath
        '
        Me.btnGetFolderPath.BackColor = System.Drawing.SystemColors.Control
        Me.btnGetFolderPath.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnGetFolderPath.Location = New System.Drawing.Point(313, 79)
        Me.btnGetFolderPath.Name = "btnGetFolderPath"
        Me.btnGetFolderPath.Size = New System.Drawing.Size(72, 22)
        Me.btnGetFolderPath.Text = "参照"
        Me.btnGetFolderPath.Enabled = True
        Me.btnGetFolderPath.TabIndex = 3
        Me.btnGetFolderPath.Visible = True
        '
        'info
        '
        Me.info.BackColor = System.Drawing.Color.Transparent
        Me.info.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.info.Location = New System.Drawing.Point(7, 11)
        Me.info.Name = "info"
        Me.info.Size = New System.Drawing.Size(294, 56)
        Me.info.Text = "フォルダ名を入力してください"
        Me.info.Visible = True
        '
        'ラベル2
        '
        Me.ラベル2.BackColor = System.Drawing.Color.Transparent
        Me.ラベル2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ラベル2.Location = New System.Drawing.Point(0, 83)
        Me.ラベル2.Name = "ラベル2"
        Me.ラベル2.Size = New System.Drawing.Size(55, 15)
        Me.ラベル2.Text = ""
        Me.ラベル2.Visible = True
        '
        'InputBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(396, 113)
        Me.Controls.Add(Me.tbFilePath)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnGetFolderPath)
        Me.Controls.Add(Me.info)
        Me.Controls.Add(Me.ラベル2)
        Me.Name = "InputBox"
        Me.Text = ""
        Me.ControlBox = True
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ResumeLayout(False)

    End Sub

End Class
