' Reads billing data from removable media into tables, then opens a report form chosen by
' submission destination. FDprev_Click is the main path: it locks itself with flag_FDprev_Clicked,
' checks the drive text through CheckDriveLetter, asks for the first medium and calls
' MakeDumpTableForMultiVolume. It then reads the shared flag_Chudan to decide whether to stop,
' announce completion or go on. AtoshimatsuDump shows the red stop message on each stop path. The
' other two buttons respect the same lock, so no screen change can start while a read is running.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class FDdump
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'レセ電算請求データ読み込んで集計とデータベース作成
    Private bComMode As Boolean = False
    ''' <summary>
    ''' Is 1 while FDprev_Click is reading and 0 again before that handler reaches routing or
    ''' returns early. The other handlers exit at once while it is 1, because DoEvents can let their
    ''' clicks through during the read.
    ''' </summary>
    Private flag_FDprev_Clicked As Integer

    Public Sub SetComMode(ByVal bVal As Boolean)
        bComMode = bVal
    End Sub


    Private Sub FDdump_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub FDprev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FDprev.Click

        Dim ret As Integer
        Dim DialogRslt As MsgBoxResult
        Dim TOUSU_KAISUU As Integer

        '処理中は処理開始ボタンを押せなくする
        If flag_FDprev_Clicked = 1 Then
            Exit Sub
        Else
            ' flag_Chudan is reset so that a stop value left over from an earlier run does not end
            ' this one at once.
            flag_FDprev_Clicked = 1 'フラグをたてる
            flag_Chudan = 0
        End If

        ' Replaces the red colour that AtoshimatsuDump may have left on the label after an earlier
        ' stop.
        label_statusDump.ForeColor = Color.FromArgb(0)
        label_statusDump.Text = "処理中…"
        ' DoEvents lets the label repaint before the long read blocks the form.
        System.Windows.Forms.Application.DoEvents()

        CheckDriveLetter()
        If flag_Chudan = 1 Then
            '中断フラグ1(ドライブ名が指定されてない)の時
            flag_FDprev_Clicked = 0
            ret = AtoshimatsuDump()
            Exit Sub
        End If

        DialogRslt = MsgBox("メディアの一枚目を入れてください。", MsgBoxStyle.OkCancel)
        If DialogRslt = MsgBoxResult.Cancel Then
            ret = MsgBox("処理を中断します。")
            flag_FDprev_Clicked = 0
            ret = AtoshimatsuDump()
            Exit Sub
        End If

        ''''''''''''''''''''''''''''''''''
        'レセ電算請求データ読み込んで
        'dbTable作成(集計前)
        'dbTable集計
        TOUSU_KAISUU = 1
        ' Reads from the entered drive, starting at volume count 1; flag_Chudan afterwards carries
        ' the outcome of the read.
        ret = MakeDumpTableForMultiVolume(TxtBoxDrive.Text, TOUSU_KAISUU)

        If flag_Chudan = 1 Then
            '中断フラグ1(読み込み中に中断)の時
            ret = AtoshimatsuDump()  '進捗ラベルに中断メッセージを出力する
            flag_FDprev_Clicked = 0
            Exit Sub
        ElseIf flag_Chudan = 2 Then
            '中断フラグ2(読み込み完了時)の時
            ret = AtoshimatsuDump()
            ret = MsgBox("明細出力画面に移ります。")
        Else
            label_statusDump.Text = "レセ電算請求データの読み込みが完了しました。"
            System.Windows.Forms.Application.DoEvents()
        End If

        flag_FDprev_Clicked = 0 'フラグ下ろす


        ' Only the routing below is covered by this handler: an error shows Err.Description and
        ' ends the click. A destination other than "1" or "2" leaves this form open with no jump.
        On Error GoTo err_det
        Dim teisyutu_saki As String
        Dim jump_form As String
        teisyutu_saki = GetTeisyutusaki()
        If teisyutu_saki = "2" Then
            'レポートを国保所定の形式で表示
            jump_form = "FDdump_Exp_Kokuho"
            Call CommonAccessClass.CloseForm(Me.Name) 'とじる
            Call CommonAccessClass.OpenForm(jump_form, "", "", 2, "")
        ElseIf teisyutu_saki = "1" Then
            '社保様式で表示
            jump_form = "FDdump_Exp_Shaho"
            Call CommonAccessClass.CloseForm(Me.Name) 'とじる
            Call CommonAccessClass.OpenForm(jump_form, "", "", 2, "")
        End If
exit_det:
        Exit Sub
err_det:
        ret = MsgBox(Err.Description)
        Resume exit_det

    End Sub


    Private Sub backmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backmenu.Click
        Dim ret As Integer
        Dim jump_form As String

        '処理中は画面遷移ボタンが押せなくする
        If flag_FDprev_Clicked = 1 Then
            Exit Sub
        End If

        On Error GoTo err_det

        jump_form = "FDmenu"
        ' The form is closed twice: once through CommonAccessClass by name and once directly with
        ' Me.Close.
        Call CommonAccessClass.CloseForm(Me.Name) 'とじる
        Me.Close()      'このフォームをとじる
exit_det:
        Exit Sub
err_det:
        ret = MsgBox(Err.Description)
        Resume exit_det

    End Sub

    Private Sub CheckDriveLetter()

        Call ChangeDirToWin3()
        ' Trim makes a blank or whitespace-only entry count as missing. Setting flag_Chudan to 1
        ' is how FDprev_Click learns that it must stop.
        If Trim(TxtBoxDrive.Text) = "" Then
            MsgBox("ドライブ名が指定されていません。処理を中断します。")
            flag_Chudan = 1
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Opens the detail-output form for data already loaded, with no media read. It uses the same
    ''' "1" and "2" routing as FDprev_Click but shows an explanatory message first.
    ''' </summary>
    Private Sub FD_re_prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FD_re_prev.Click

        'レセ電算請求データについて再度レポート作成
        Dim ret As Integer

        Dim jump_form As String

        '処理中は画面遷移ボタンが押せなくする
        If flag_FDprev_Clicked = 1 Then
            Exit Sub
        End If

        On Error GoTo err_det

        Dim teisyutu_saki As String
        teisyutu_saki = GetTeisyutusaki()

        If teisyutu_saki = "2" Then
            'レポートを国保所定の形式で表示
            jump_form = "FDdump_Exp_Kokuho"
            '明細出力画面に移動
            ret = MsgBox("明細出力画面に移ります。条件を指定してレポート出力が出来ます。")
            Call CommonAccessClass.CloseForm(Me.Name) 'とじる
            Call CommonAccessClass.OpenForm(jump_form, "", "", 2, "")
        ElseIf teisyutu_saki = "1" Then
            '社保様式で表示
            jump_form = "FDdump_Exp_Shaho"
            '明細出力画面に移動
            ret = MsgBox("明細出力画面に移ります。条件を指定してレポート出力が出来ます。")
            Call CommonAccessClass.CloseForm(Me.Name) 'とじる
            Call CommonAccessClass.OpenForm(jump_form, "", "", 2, "")
        End If
exit_det:
        Exit Sub
err_det:
        ret = MsgBox(Err.Description)
        Resume exit_det

    End Sub

    ''' <summary>
    ''' Sets the status label to pure red (255, 0, 0) with the stop text; each stop path in
    ''' FDprev_Click calls it.
    ''' </summary>
    Public Function AtoshimatsuDump() As Integer
        '進捗ラベルに中断メッセージを出力する

        label_statusDump.ForeColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        label_statusDump.Text = "レセ電算請求データの読み込みを中断しました。"
    End Function

End Class
