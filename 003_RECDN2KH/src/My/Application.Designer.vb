Option Strict On
Option Explicit On

Namespace My

    ' アプリケーションの設定：最初に開く画面はメニュー（FDmenu）。メニューはほかの画面を開く前に
    ' 自分を閉じることがあり（FDmenu.vb の コマンド36_Click）、画面は戻るときにメニューを開き直すので、
    ' 最後の画面が閉じたときに終了する。
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.RECDN2KH.FDmenu
        End Sub
    End Class

End Namespace
