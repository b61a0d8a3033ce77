' Menu form for receipt electronic billing work: each button opens another form or report by name
' through CommonAccessClass, and the set of buttons shown depends on settings. SetCommandEnabled
' runs on load and again when Form_Open is called back. It reads ReadSetting values and integer
' keys from drs.ini through the cdrs_ini.dll export, then shows or hides the viewer group, the
' specific health checkup buttons and the return button. Every click handler except
' GoFDoutForm_Tsuki_Click has the same shape: On Error jumps to a label that shows Err.Description
' in a MsgBox and then Resumes to the exit label, so a failed open leaves the menu running.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Public Class FDmenu
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Binds to the DRS_GetProfileInt export of cdrs_ini.dll; SetCommandEnabled is its only caller
    ''' here, and each call passes 0 as Def.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer
    Private Sub FDmenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetCommandEnabled()
    End Sub
    ' バージョン画面からのコールバックのエントリーポイント
    ' 他の仕掛け中の画面に影響を及ぼす、Onclick,selectを呼ばないようにしたところ
    Private Sub Form_Open(ByVal Cancel As Integer)
        ' Re-reads every setting on each call, so button visibility follows any change made since
        ' the form was loaded.
        Call SetCommandEnabled()
    End Sub

    ' 「FD・MO部分」↓2003.02.04

    ' レセ電算請求データチェック
    Private Sub GOch_FDout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GOch_FDout.Click
        On Error GoTo GoFDout_ClickErr
        CommonAccessClass.OpenForm("ch_FDout", "", "", 2, "")
GoFDout_ClickExit:
        Exit Sub
GoFDout_ClickErr:
        MsgBox(Err.Description)
        Resume GoFDout_ClickExit
    End Sub

    'FD・MO作成
    Private Sub GoFDoutForm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GoFDoutForm.Click
        On Error GoTo GoFDoutForm_ClickErr
        Dim DoCmd_name As String

        ' Any value other than 0 selects the multi-month form: 1 opens FDoutMonths, while 0 opens
        ' FDout.
        If ReadSetting("ReceDn_Output1Disk") = 0 Then
            DoCmd_name = "FDout"
        Else
            DoCmd_name = "FDoutMonths"
        End If
        CommonAccessClass.OpenForm(DoCmd_name, "", "", 2, "")
GoFDoutForm_ClickExit:
        Exit Sub
GoFDoutForm_ClickErr:
        MsgBox(Err.Description)
        Resume GoFDoutForm_ClickExit
    End Sub

    Private Sub GoFDconvMV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GoFDconvMV.Click
        On Error GoTo GoFDconvMV_ClickErr

        CommonAccessClass.OpenForm("FDConvMV", "", "", 2, "")

GoFDconvMV_ClickExit:
        Exit Sub
GoFDconvMV_ClickErr:
        MsgBox(Err.Description)
        Resume GoFDconvMV_ClickExit
    End Sub


    ' レセプト内容表示
    'UPGRADE_WARNING: イベント GoFDdump.Click は、フォームが初期化される前にトリガできます。ハンドルされないエラーを回避するため、イベント トリガを特定の状態に配置することを検討してください。
    Private Sub GoFDdump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GoFDdump.Click
        On Error GoTo GoFDdump_ClickErr
        CommonAccessClass.OpenForm("FDdump", "", "", 2, "")
GoFDdump_ClickExit:
        Exit Sub
GoFDdump_ClickErr:
        MsgBox(Err.Description)
        Resume GoFDdump_ClickExit
    End Sub

    ' 「FD・MO部分」↑2003.02.04

    ' 「その他の機能部分」↓
    ' レセプト内容（未入力箇所表示）
    ' レセプト内容の未入力箇所を印刷します。（レポート）
    Private Sub receipt_shosai_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles receipt_shosai.Click
        On Error GoTo receipt_shosai_ClickErr
        CommonAccessClass.OpenForm("ReseShosaiOut", "", "", 2, "")
receipt_shosai_ClickExit:
        Exit Sub
receipt_shosai_ClickErr:
        MsgBox(Err.Description)
        Resume receipt_shosai_ClickExit
    End Sub

    ' レポート表示
    ' レセ電算請求データチェック機能において、同データに対して行っているチェックのルール一覧を印刷します。（レポート）
    Private Sub コマンド13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles コマンド13.Click
        On Error GoTo コマンド13_ClickErr

        ' Unlike the other handlers, this one opens a report in preview view rather than a form.
        CommonAccessClass.OpenReport("ch_receUKE_ruleRpt", CommonAccessClass.PrintType.acViewPreview, "", "")

コマンド13_ClickExit:
        Exit Sub
コマンド13_ClickErr:
        MsgBox(Err.Description)
        Resume コマンド13_ClickExit
    End Sub

    ' バージョン情報表示
    Private Sub コマンド19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles コマンド19.Click
        On Error GoTo コマンド19_ClickErr
        CommonAccessClass.OpenForm("VersionFrm", "", "", 2, "")
コマンド19_ClickExit:
        Exit Sub
コマンド19_ClickErr:
        MsgBox(Err.Description)
        Resume コマンド19_ClickExit
    End Sub

    '*****************************************************************************
    '　機能：　　特定健診のXMLファイルを作成する
    '　パラメータ：なし
    '　戻り値：　なし
    '*****************************************************************************
    Private Sub コマンド32_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles コマンド32.Click
        On Error GoTo ErrHandler
        Dim doCmdName As String

        ' Formの作成
        doCmdName = "KenshinFDOutMonths"

        CommonAccessClass.OpenForm(doCmdName, "", "", 2, "")
        ' Exit Sub keeps the normal path from falling into ErrHandler; on error, Resume clears the
        ' error and jumps to the empty label at the end.
        Exit Sub

ErrHandler:
        ' Errorオブジェクトのメッセージボックスを表示する
        MsgBox(Err.Description)
        Resume ErrHandlerExit
ErrHandlerExit:
    End Sub

    Private Sub コマンド33_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles コマンド33.Click
        On Error GoTo コマンド33_ClickErr
        CommonAccessClass.OpenForm("Henrei", "", "", 2, "")
コマンド33_ClickExit:
        Exit Sub
コマンド33_ClickErr:
        MsgBox(Err.Description)
        Resume コマンド33_ClickExit
    End Sub

    ''' <summary>
    ''' The two kinds of setting use different rules: UseResednViewer must equal exactly 1 to show
    ''' the viewer group, whereas the drs.ini flags show their buttons for any nonzero value. For
    ''' example, a value of 2 hides the viewer group but would show コマンド32 and コマンド36.
    ''' </summary>
    Private Sub SetCommandEnabled()
        Dim res As Integer

        res = ReadSetting("UseResednViewer")
        If res = 1 Then
            receipt_shosai.Visible = True
            viewer_flame.Visible = True
            viewer_label.Visible = True
            status_flame.Visible = True
            status_label.Visible = True
            label_status1.Visible = True
        Else
            receipt_shosai.Visible = False
            viewer_flame.Visible = False
            viewer_label.Visible = False
            status_flame.Visible = False
            status_label.Visible = False
            label_status1.Visible = False
        End If

        ' Runs before both profile reads, which name drs.ini without a folder.
        Call ChangeDirToWin3()
        Dim f As String
        Dim s As String
        Dim K As String
        f = "drs.ini"
        s = "NB1"
        K = "Use_TokuteiKenshin"
        Dim res2 As Integer
        ' Read from section NB1 with default 0; this one flag drives the visibility of both コマンド32
        ' and コマンド36.
        res2 = DRSGetProfileInt(f, s, K, 0)
        ' フラグ＝１：特定健診も請求可能とする
        '        ０：特定健診については考慮なし

        コマンド32.Visible = (res2 <> 0)
        コマンド36.Visible = (res2 <> 0)

        f = "drs.ini"
        s = "getu"
        K = "ReceOnlineHenrei"
        ' The return flag is stored in UseHenrei, not only used for the visibility of コマンド33, so
        ' it is overwritten every time this method runs.
        UseHenrei = DRSGetProfileInt(f, s, K, 0)

        コマンド33.Visible = (UseHenrei <> 0)
    End Sub

    Private Sub コマンド36_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles コマンド36.Click
        On Error GoTo ErrHandler

        Dim doCmdName As String

        ' Formの作成
        doCmdName = "ShidouFDOutMonths"

        ' Unlike the other handlers, this one closes the menu by its own name before opening the
        ' next form, so the menu does not stay open behind it.
        CommonAccessClass.CloseForm(Me.Name)
        CommonAccessClass.OpenForm(doCmdName, "", "", 2, "")
        Exit Sub

ErrHandler:
        ' Errorオブジェクトのメッセージボックスを表示する
        MsgBox(Err.Description)
        Resume ErrHandlerExit
ErrHandlerExit:
    End Sub

    Private Sub GoFDoutForm_Tsuki_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GoFDoutForm_Tsuki.Click
        Dim FDoutSeikyuMonth_obj As FDoutSeikyuMonth
        ' A new FDoutSeikyuMonth instance is created on every click and shown modeless, so
        ' repeated clicks open separate windows.
        FDoutSeikyuMonth_obj = New FDoutSeikyuMonth
        FDoutSeikyuMonth_obj.Show()
    End Sub
End Class
