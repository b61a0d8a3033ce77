<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VersionFrm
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

    Friend WithEvents VersionFrmDataSet1 As RECDN2KH.VersionFrmDataSet
    Friend WithEvents RecordSelector1 As RECDN2KH.RecordSelector
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grpRecdn As System.Windows.Forms.GroupBox
    Friend WithEvents lblRecdnUpdate As System.Windows.Forms.Label
    Friend WithEvents txtRecdnUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblRecdnVersion As System.Windows.Forms.Label
    Friend WithEvents txtRecdnVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblRecdnUpdater As System.Windows.Forms.Label
    Friend WithEvents txtRecdnUpdater As System.Windows.Forms.TextBox
    Friend WithEvents lblRecdnUpdatePoint As System.Windows.Forms.Label
    Friend WithEvents txtRecdnUpdatePoint As System.Windows.Forms.TextBox
    Friend WithEvents grpDSP As System.Windows.Forms.GroupBox
    Friend WithEvents lblDSPUpdate As System.Windows.Forms.Label
    Friend WithEvents txtDSPUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblDSPGet As System.Windows.Forms.Label
    Friend WithEvents txtDSPGet As System.Windows.Forms.TextBox
    Friend WithEvents lblDSPUpdater As System.Windows.Forms.Label
    Friend WithEvents txtDSPUpdater As System.Windows.Forms.TextBox
    Friend WithEvents grpDYP As System.Windows.Forms.GroupBox
    Friend WithEvents lblDYPUpdate As System.Windows.Forms.Label
    Friend WithEvents txtDYPUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblDYPGet As System.Windows.Forms.Label
    Friend WithEvents txtDYPGet As System.Windows.Forms.TextBox
    Friend WithEvents lblDYPUpdater As System.Windows.Forms.Label
    Friend WithEvents txtDYPUpdater As System.Windows.Forms.TextBox
    Friend WithEvents grpS As System.Windows.Forms.GroupBox
    Friend WithEvents lblSUpdate As System.Windows.Forms.Label
    Friend WithEvents txtSUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblSGet As System.Windows.Forms.Label
    Friend WithEvents txtSGet As System.Windows.Forms.TextBox
    Friend WithEvents lblSUpdater As System.Windows.Forms.Label
    Friend WithEvents txtSUpdater As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.VersionFrmDataSet1 = New RECDN2KH.VersionFrmDataSet()
        Me.RecordSelector1 = New RECDN2KH.RecordSelector()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpRecdn = New System.Windows.Forms.GroupBox()
        Me.lblRecdnUpdate = New System.Windows.Forms.Label()
        Me.txtRecdnUpdate = New System.Windows.Forms.TextBox()
        Me.lblRecdnVersion = New System.Windows.Forms.Label()
        Me.txtRecdnVersion = New System.Windows.Forms.TextBox()
        Me.lblRecdnUpdater = New System.Windows.Forms.Label()
        Me.txtRecdnUpdater = New System.Windows.Forms.TextBox()
        Me.lblRecdnUpdatePoint = New System.Windows.Forms.Label()
        Me.txtRecdnUpdatePoint = New System.Windows.Forms.TextBox()
        Me.grpDSP = New System.Windows.Forms.GroupBox()
        Me.lblDSPUpdate = New System.Windows.Forms.Label()
        Me.txtDSPUpdate = New System.Windows.Forms.TextBox()
        Me.lblDSPGet = New System.Windows.Forms.Label()
        Me.txtDSPGet = New System.Windows.Forms.TextBox()
        Me.lblDSPUpdater = New System.Windows.Forms.Label()
        Me.txtDSPUpdater = New System.Windows.Forms.TextBox()
        Me.grpDYP = New System.Windows.Forms.GroupBox()
        Me.lblDYPUpdate = New System.Windows.Forms.Label()
        Me.txtDYPUpdate = New System.Windows.Forms.TextBox()
        Me.lblDYPGet = New System.Windows.Forms.Label()
        Me.txtDYPGet = New System.Windows.Forms.TextBox()
        Me.lblDYPUpdater = New System.Windows.Forms.Label()
        Me.txtDYPUpdater = New System.Windows.Forms.TextBox()
        Me.grpS = New System.Windows.Forms.GroupBox()
        Me.lblSUpdate = New System.Windows.Forms.Label()
        Me.txtSUpdate = New System.Windows.Forms.TextBox()
        Me.lblSGet = New System.Windows.Forms.Label()
        Me.txtSGet = New System.Windows.Forms.TextBox()
        Me.lblSUpdater = New System.Windows.Forms.Label()
        Me.txtSUpdater = New System.Windows.Forms.TextBox()
        CType(Me.VersionFrmDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VersionFrmDataSet1
        '
        Me.VersionFrmDataSet1.DataSetName = "VersionFrmDataSet"
        Me.VersionFrmDataSet1.Locale = New System.Globalization.CultureInfo("ja-JP")
        '
        'lblRecdnUpdate
        '
        Me.lblRecdnUpdate.Location = New System.Drawing.Point(10, 21)
        Me.lblRecdnUpdate.Name = "lblRecdnUpdate"
        Me.lblRecdnUpdate.Size = New System.Drawing.Size(80, 19)
        Me.lblRecdnUpdate.Text = "更新日"
        '
        'txtRecdnUpdate
        '
        Me.txtRecdnUpdate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.recDN**h_update", True))
        Me.txtRecdnUpdate.Location = New System.Drawing.Point(96, 18)
        Me.txtRecdnUpdate.Name = "txtRecdnUpdate"
        Me.txtRecdnUpdate.ReadOnly = True
        Me.txtRecdnUpdate.Size = New System.Drawing.Size(380, 19)
        '
        'lblRecdnVersion
        '
        Me.lblRecdnVersion.Location = New System.Drawing.Point(10, 46)
        Me.lblRecdnVersion.Name = "lblRecdnVersion"
        Me.lblRecdnVersion.Size = New System.Drawing.Size(80, 19)
        Me.lblRecdnVersion.Text = "バージョン"
        '
        'txtRecdnVersion
        '
        Me.txtRecdnVersion.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.recDN**h_version", True))
        Me.txtRecdnVersion.Location = New System.Drawing.Point(96, 43)
        Me.txtRecdnVersion.Name = "txtRecdnVersion"
        Me.txtRecdnVersion.ReadOnly = True
        Me.txtRecdnVersion.Size = New System.Drawing.Size(380, 19)
        '
        'lblRecdnUpdater
        '
        Me.lblRecdnUpdater.Location = New System.Drawing.Point(10, 71)
        Me.lblRecdnUpdater.Name = "lblRecdnUpdater"
        Me.lblRecdnUpdater.Size = New System.Drawing.Size(80, 19)
        Me.lblRecdnUpdater.Text = "更新者"
        '
        'txtRecdnUpdater
        '
        Me.txtRecdnUpdater.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.recDN**h_updater", True))
        Me.txtRecdnUpdater.Location = New System.Drawing.Point(96, 68)
        Me.txtRecdnUpdater.Name = "txtRecdnUpdater"
        Me.txtRecdnUpdater.ReadOnly = True
        Me.txtRecdnUpdater.Size = New System.Drawing.Size(380, 19)
        '
        'lblRecdnUpdatePoint
        '
        Me.lblRecdnUpdatePoint.Location = New System.Drawing.Point(10, 96)
        Me.lblRecdnUpdatePoint.Name = "lblRecdnUpdatePoint"
        Me.lblRecdnUpdatePoint.Size = New System.Drawing.Size(80, 19)
        Me.lblRecdnUpdatePoint.Text = "更新内容"
        '
        'txtRecdnUpdatePoint
        '
        Me.txtRecdnUpdatePoint.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.recDN**h_update_point", True))
        Me.txtRecdnUpdatePoint.Location = New System.Drawing.Point(96, 93)
        Me.txtRecdnUpdatePoint.Multiline = True
        Me.txtRecdnUpdatePoint.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRecdnUpdatePoint.Name = "txtRecdnUpdatePoint"
        Me.txtRecdnUpdatePoint.ReadOnly = True
        Me.txtRecdnUpdatePoint.Size = New System.Drawing.Size(380, 48)
        '
        'grpRecdn
        '
        Me.grpRecdn.Controls.Add(Me.lblRecdnUpdate)
        Me.grpRecdn.Controls.Add(Me.txtRecdnUpdate)
        Me.grpRecdn.Controls.Add(Me.lblRecdnVersion)
        Me.grpRecdn.Controls.Add(Me.txtRecdnVersion)
        Me.grpRecdn.Controls.Add(Me.lblRecdnUpdater)
        Me.grpRecdn.Controls.Add(Me.txtRecdnUpdater)
        Me.grpRecdn.Controls.Add(Me.lblRecdnUpdatePoint)
        Me.grpRecdn.Controls.Add(Me.txtRecdnUpdatePoint)
        Me.grpRecdn.Location = New System.Drawing.Point(12, 12)
        Me.grpRecdn.Name = "grpRecdn"
        Me.grpRecdn.Size = New System.Drawing.Size(490, 151)
        Me.grpRecdn.Text = "レセ電算ファイル作成"
        '
        'lblDSPUpdate
        '
        Me.lblDSPUpdate.Location = New System.Drawing.Point(10, 21)
        Me.lblDSPUpdate.Name = "lblDSPUpdate"
        Me.lblDSPUpdate.Size = New System.Drawing.Size(80, 19)
        Me.lblDSPUpdate.Text = "更新日"
        '
        'txtDSPUpdate
        '
        Me.txtDSPUpdate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.DSPimport_update", True))
        Me.txtDSPUpdate.Location = New System.Drawing.Point(96, 18)
        Me.txtDSPUpdate.Name = "txtDSPUpdate"
        Me.txtDSPUpdate.ReadOnly = True
        Me.txtDSPUpdate.Size = New System.Drawing.Size(380, 19)
        '
        'lblDSPGet
        '
        Me.lblDSPGet.Location = New System.Drawing.Point(10, 46)
        Me.lblDSPGet.Name = "lblDSPGet"
        Me.lblDSPGet.Size = New System.Drawing.Size(80, 19)
        Me.lblDSPGet.Text = "取得日"
        '
        'txtDSPGet
        '
        Me.txtDSPGet.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.DSPimport_get", True))
        Me.txtDSPGet.Location = New System.Drawing.Point(96, 43)
        Me.txtDSPGet.Name = "txtDSPGet"
        Me.txtDSPGet.ReadOnly = True
        Me.txtDSPGet.Size = New System.Drawing.Size(380, 19)
        '
        'lblDSPUpdater
        '
        Me.lblDSPUpdater.Location = New System.Drawing.Point(10, 71)
        Me.lblDSPUpdater.Name = "lblDSPUpdater"
        Me.lblDSPUpdater.Size = New System.Drawing.Size(80, 19)
        Me.lblDSPUpdater.Text = "更新者"
        '
        'txtDSPUpdater
        '
        Me.txtDSPUpdater.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.DSPimport_updater", True))
        Me.txtDSPUpdater.Location = New System.Drawing.Point(96, 68)
        Me.txtDSPUpdater.Name = "txtDSPUpdater"
        Me.txtDSPUpdater.ReadOnly = True
        Me.txtDSPUpdater.Size = New System.Drawing.Size(380, 19)
        '
        'grpDSP
        '
        Me.grpDSP.Controls.Add(Me.lblDSPUpdate)
        Me.grpDSP.Controls.Add(Me.txtDSPUpdate)
        Me.grpDSP.Controls.Add(Me.lblDSPGet)
        Me.grpDSP.Controls.Add(Me.txtDSPGet)
        Me.grpDSP.Controls.Add(Me.lblDSPUpdater)
        Me.grpDSP.Controls.Add(Me.txtDSPUpdater)
        Me.grpDSP.Location = New System.Drawing.Point(12, 171)
        Me.grpDSP.Name = "grpDSP"
        Me.grpDSP.Size = New System.Drawing.Size(490, 97)
        Me.grpDSP.Text = "DSPimport"
        '
        'lblDYPUpdate
        '
        Me.lblDYPUpdate.Location = New System.Drawing.Point(10, 21)
        Me.lblDYPUpdate.Name = "lblDYPUpdate"
        Me.lblDYPUpdate.Size = New System.Drawing.Size(80, 19)
        Me.lblDYPUpdate.Text = "更新日"
        '
        'txtDYPUpdate
        '
        Me.txtDYPUpdate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.DYPimport_update", True))
        Me.txtDYPUpdate.Location = New System.Drawing.Point(96, 18)
        Me.txtDYPUpdate.Name = "txtDYPUpdate"
        Me.txtDYPUpdate.ReadOnly = True
        Me.txtDYPUpdate.Size = New System.Drawing.Size(380, 19)
        '
        'lblDYPGet
        '
        Me.lblDYPGet.Location = New System.Drawing.Point(10, 46)
        Me.lblDYPGet.Name = "lblDYPGet"
        Me.lblDYPGet.Size = New System.Drawing.Size(80, 19)
        Me.lblDYPGet.Text = "取得日"
        '
        'txtDYPGet
        '
        Me.txtDYPGet.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.DYPimport_get", True))
        Me.txtDYPGet.Location = New System.Drawing.Point(96, 43)
        Me.txtDYPGet.Name = "txtDYPGet"
        Me.txtDYPGet.ReadOnly = True
        Me.txtDYPGet.Size = New System.Drawing.Size(380, 19)
        '
        'lblDYPUpdater
        '
        Me.lblDYPUpdater.Location = New System.Drawing.Point(10, 71)
        Me.lblDYPUpdater.Name = "lblDYPUpdater"
        Me.lblDYPUpdater.Size = New System.Drawing.Size(80, 19)
        Me.lblDYPUpdater.Text = "更新者"
        '
        'txtDYPUpdater
        '
        Me.txtDYPUpdater.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.DYPimport_updater", True))
        Me.txtDYPUpdater.Location = New System.Drawing.Point(96, 68)
        Me.txtDYPUpdater.Name = "txtDYPUpdater"
        Me.txtDYPUpdater.ReadOnly = True
        Me.txtDYPUpdater.Size = New System.Drawing.Size(380, 19)
        '
        'grpDYP
        '
        Me.grpDYP.Controls.Add(Me.lblDYPUpdate)
        Me.grpDYP.Controls.Add(Me.txtDYPUpdate)
        Me.grpDYP.Controls.Add(Me.lblDYPGet)
        Me.grpDYP.Controls.Add(Me.txtDYPGet)
        Me.grpDYP.Controls.Add(Me.lblDYPUpdater)
        Me.grpDYP.Controls.Add(Me.txtDYPUpdater)
        Me.grpDYP.Location = New System.Drawing.Point(12, 276)
        Me.grpDYP.Name = "grpDYP"
        Me.grpDYP.Size = New System.Drawing.Size(490, 97)
        Me.grpDYP.Text = "DYPimport"
        '
        'lblSUpdate
        '
        Me.lblSUpdate.Location = New System.Drawing.Point(10, 21)
        Me.lblSUpdate.Name = "lblSUpdate"
        Me.lblSUpdate.Size = New System.Drawing.Size(80, 19)
        Me.lblSUpdate.Text = "更新日"
        '
        'txtSUpdate
        '
        Me.txtSUpdate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.S_import_update", True))
        Me.txtSUpdate.Location = New System.Drawing.Point(96, 18)
        Me.txtSUpdate.Name = "txtSUpdate"
        Me.txtSUpdate.ReadOnly = True
        Me.txtSUpdate.Size = New System.Drawing.Size(380, 19)
        '
        'lblSGet
        '
        Me.lblSGet.Location = New System.Drawing.Point(10, 46)
        Me.lblSGet.Name = "lblSGet"
        Me.lblSGet.Size = New System.Drawing.Size(80, 19)
        Me.lblSGet.Text = "取得日"
        '
        'txtSGet
        '
        Me.txtSGet.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.S_import_get", True))
        Me.txtSGet.Location = New System.Drawing.Point(96, 43)
        Me.txtSGet.Name = "txtSGet"
        Me.txtSGet.ReadOnly = True
        Me.txtSGet.Size = New System.Drawing.Size(380, 19)
        '
        'lblSUpdater
        '
        Me.lblSUpdater.Location = New System.Drawing.Point(10, 71)
        Me.lblSUpdater.Name = "lblSUpdater"
        Me.lblSUpdater.Size = New System.Drawing.Size(80, 19)
        Me.lblSUpdater.Text = "更新者"
        '
        'txtSUpdater
        '
        Me.txtSUpdater.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VersionFrmDataSet1, "VersionFrmDataSet.S_import_updater", True))
        Me.txtSUpdater.Location = New System.Drawing.Point(96, 68)
        Me.txtSUpdater.Name = "txtSUpdater"
        Me.txtSUpdater.ReadOnly = True
        Me.txtSUpdater.Size = New System.Drawing.Size(380, 19)
        '
        'grpS
        '
        Me.grpS.Controls.Add(Me.lblSUpdate)
        Me.grpS.Controls.Add(Me.txtSUpdate)
        Me.grpS.Controls.Add(Me.lblSGet)
        Me.grpS.Controls.Add(Me.txtSGet)
        Me.grpS.Controls.Add(Me.lblSUpdater)
        Me.grpS.Controls.Add(Me.txtSUpdater)
        Me.grpS.Location = New System.Drawing.Point(12, 381)
        Me.grpS.Name = "grpS"
        Me.grpS.Size = New System.Drawing.Size(490, 97)
        Me.grpS.Text = "S_import"
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(367, 486)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(135, 30)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "閉じる"
        '
        'RecordSelector1
        '
        Me.RecordSelector1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RecordSelector1.Name = "RecordSelector1"
        Me.RecordSelector1.TabStop = False
        '
        'VersionFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 552)
        Me.Controls.Add(Me.grpRecdn)
        Me.Controls.Add(Me.grpDSP)
        Me.Controls.Add(Me.grpDYP)
        Me.Controls.Add(Me.grpS)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.RecordSelector1)
        Me.Name = "VersionFrm"
        Me.Text = "バージョン情報"
        CType(Me.VersionFrmDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
