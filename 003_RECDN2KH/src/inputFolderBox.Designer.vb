Partial Class InputFolderBox
    Inherits System.Windows.Forms.Form

    'フォームがアンロードされるときにコンポーネントの一覧をクリーンアップするために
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

    'メモ : 次のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    Public WithEvents input As System.Windows.Forms.TextBox
    Friend WithEvents OKbutton As System.Windows.Forms.Button
    Friend WithEvents Getfbutton As System.Windows.Forms.Button
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.input = New System.Windows.Forms.TextBox
        Me.OKbutton = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.Getfbutton = New System.Windows.Forms.Button
        Me.label1 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'input
        '
        Me.input.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
        Me.input.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.input.Location = New System.Drawing.Point(15, 120)
        Me.input.Name = "input"
        Me.input.Size = New System.Drawing.Size(333, 19)
        Me.input.TabIndex = 0
        Me.input.Text = ""
        '
        'OKbutton
        '
        Me.OKbutton.BackColor = System.Drawing.SystemColors.Control
        Me.OKbutton.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKbutton.Location = New System.Drawing.Point(355, 11)
        Me.OKbutton.Name = "OKbutton"
        Me.OKbutton.Size = New System.Drawing.Size(75, 26)
        Me.OKbutton.TabIndex = 1
        Me.OKbutton.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cancel.Location = New System.Drawing.Point(355, 41)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 26)
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = "キャンセル"
        '
        'Getfbutton
        '
        Me.Getfbutton.BackColor = System.Drawing.SystemColors.Control
        Me.Getfbutton.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Getfbutton.Location = New System.Drawing.Point(359, 117)
        Me.Getfbutton.Name = "Getfbutton"
        Me.Getfbutton.Size = New System.Drawing.Size(69, 26)
        Me.Getfbutton.TabIndex = 3
        Me.Getfbutton.Text = "参照"
        '
        'label1
        '
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label1.Location = New System.Drawing.Point(15, 11)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(351, 42)
        Me.label1.TabIndex = 4
        Me.label1.Text = "フロッピーディスクのドライブをアルファベット指定するか (例：　A）、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "提出ファイルを保存するフォルダを指定し" & _
        "て下さい。"
        '
        'label2
        '
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label2.Location = New System.Drawing.Point(15, 11)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(337, 42)
        Me.label2.TabIndex = 5
        Me.label2.Text = "MOディスクのドライブをアルファベット指定するか (例：　E）、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "提出ファイルを保存するフォルダを指定して下さい。"
        Me.label2.Visible = False
        '
        'InputFolderBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(445, 154)
        Me.ControlBox = False
        Me.Controls.Add(Me.input)
        Me.Controls.Add(Me.OKbutton)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Getfbutton)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.label2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputFolderBox"
        Me.Text = "フォルダの参照"
        Me.ResumeLayout(False)

    End Sub

End Class
