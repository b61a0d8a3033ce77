' Runs an error check on the receipt claim file RECEIPTC.UKE found on a user-chosen drive, then
' shows the error-log report. The main button handler clears the error tables and confirms the
' drive through ch_GetDriveName and InitCheckForFDCheck. It then imports the file via
' ch_ErrorCheckMain.ch_rececheck and, unless CheckBox1 is ticked, passes settings read from
' RecednChecker.xml to a COM checker. flag_ch_FDout_Clicked is a busy flag that makes the other
' buttons ignore clicks while a run is in progress. ch_ErrorCheckMain.flag_Chudan carries a cancel
' from the helpers back to the handler.
Option Strict Off
Option Explicit On

Public Class ch_FDout
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 while a check run is in progress and back to 0 when it ends or is cancelled; every
    ''' button handler exits early while it is 1.
    ''' </summary>
    Public flag_ch_FDout_Clicked As Integer

    Private Sub ch_FDout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

	End Sub

    Private Sub ch_ERlogout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ch_ERlogout.Click
        'ダブルクリックかどうかを調べる
        If (flag_ch_FDout_Clicked = 1) Then
            'ダブルクリックであれば終了
            Exit Sub
        End If
        ch_Report_Visible.ch_Report_Out_Grid("ch_ErrorLogTbl")
	End Sub

	Private Sub ChangeMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChangeMaster.Click
        Dim objCheckFD As Object
        ' Late-bound COM object; the untyped call to DispWindow compiles only because Option
        ' Strict is Off.
        objCheckFD = CreateObject("RecednChecker.SetMaster")
        objCheckFD.DispWindow()
	End Sub

	Private Sub ch_FDout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bnt_ch_FDout.Click
        Dim msters, mastert, masterb, masterty As String
        Dim mastertk, mastertc, mastertt, mastero As String
        Dim mastertz As String
        Dim iFile1 As Integer

        'ダブルクリックかどうかを調べる
        If (flag_ch_FDout_Clicked = 1) Then
            'ダブルクリックであれば終了
            Exit Sub
        End If

        ' Marked busy before the long work starts, so repeated clicks during the run are ignored.
        flag_ch_FDout_Clicked = 1
        ' Cleared so that a cancel left over from an earlier run does not stop this one.
        ch_ErrorCheckMain.flag_Chudan = 0
        '＊＊＊2003/01/31 Added Start ERエラーテーブルの作成
        Using Conn As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            ' The Using block closes the connection before the import opens its own work on the
            ' data.
            Conn.MakeErrorLogTable2()
            Conn.ExecuteCommand("delete * from ErLogTbl_makeFD2")
        End Using
        '＊＊＊2003/01/31 Added End ERエラーテーブルの作成

        '処理時間測定用バッファ初期化
        Call TimeCounter.ClearTimerBuffer()

        'D:\win3\void.mdbのリンクの設定を変更する
        Call ImportFromDB.ChangeDirToWin3()

        'ドライブ名の取得とチェック（中断確認＆CSVファイルの存在確認）
        Dim D_alphabet As String    'アルファベットで指定したドライブ名
        ' Returns Nothing when the user cancels, so flag_Chudan must be tested before any string
        ' method is called on D_alphabet.
        D_alphabet = ch_GetDriveName() 'この中でINSERTは終わっている
        If ch_ErrorCheckMain.flag_Chudan = 1 Then
            flag_ch_FDout_Clicked = 0
            Atoshimatsu_chFD()
            Exit Sub
        End If

        'ドライブ名をコロンで終わる形態に統一する
        If D_alphabet.IndexOf(":") < 0 AndAlso Not D_alphabet.StartsWith("\") Then
            'コロンで終わる
            D_alphabet = D_alphabet & ":"
        End If
        'ドライブ名の後にバックスラッシュ「\」を追加
        If Not D_alphabet.EndsWith("\") Then
            ' For example, "D" becomes "D:" and then "D:\". A value starting with "\" gets no
            ' colon, only the trailing backslash. InitCheckForFDCheck normalizes only its own
            ' ByVal copy, so this step is repeated here.
            D_alphabet = D_alphabet & "\"
        End If

        Dim CSVPath As String   'CSVファイルのパスおよび名前
        Dim RecordCount As Integer  'レコード数（戻り値）

        'CSVファイルのパスおよび名前の設定
        CSVPath = D_alphabet & "RECEIPTC.UKE"

        'レセ電算請求データインポート
        With label_status
            .ForeColor = Color.FromArgb(0, 0, 0)
            .Text = "レセ電算請求データをインポートしています…"
        End With
        ' Lets the label repaint before the import blocks the UI thread.
        Call System.Windows.Forms.Application.DoEvents()
        'レセ電算請求データインポート
        RecordCount = ch_ErrorCheckMain.ch_rececheck(CSVPath, label_status)
        ' The import can also request a stop through flag_Chudan.
        If ch_ErrorCheckMain.flag_Chudan = 1 Then
            flag_ch_FDout_Clicked = 0
            Atoshimatsu_chFD()
            Exit Sub
        End If

        ' When the box is ticked, the master check is skipped and control goes straight to
        ' RecednCheckerEND.
        If CheckBox1.Checked = True Then
        Else
            '厚生省マスタチェック
            'エラーチェックする前に、待つメッセージを表示
            With label_status
                .Text = "エラーチェックをしています..."
            End With

            '----------------------------------------------------------------
            ' RecednChecker.xmlを読み込む
            ' フォルダ名，シリーズ番号，中止フラグ，前回再開フラグ
            '----------------------------------------------------------------
            '変数の初期化
            msters = ""
            mastert = ""
            masterb = ""
            masterty = ""
            mastertt = ""
            mastertz = ""
            mastertc = ""
            mastertk = ""
            mastero = ""

            Dim xmlfile As String
            ' The settings file is read from the current directory. If it is missing, the master
            ' check is skipped without any message.
            xmlfile = CurDir() & "\RecednChecker.xml"

            If Dir(xmlfile, FileAttribute.Normal) = "" Then
                ' RecednChecker.xmlが存在しない
            Else
                ' Any error while reading the settings file jumps to RecednCheckerERR, which
                ' closes the file.
                On Error GoTo RecednCheckerERR
                iFile1 = FreeFile()
                FileOpen(iFile1, xmlfile, OpenMode.Input)

                Dim xrrLine As String
                Do While Not EOF(iFile1)
                    xrrLine = ""
                    ' Input reads the next delimited field, so a line that contains a comma is
                    ' split across reads.
                    Input(iFile1, xrrLine)

                    '<s></>
                    If InStr(xrrLine, "<s>") <> 0 Then
                        msters = GetTagValue(xrrLine)
                    ElseIf InStr(xrrLine, "<m>") <> 0 Then
                        mastert = GetTagValue(xrrLine)
                    ElseIf InStr(xrrLine, "<b>") <> 0 Then
                        masterb = GetTagValue(xrrLine)
                    ElseIf InStr(xrrLine, "<y>") <> 0 Then
                        masterty = GetTagValue(xrrLine)
                    ElseIf InStr(xrrLine, "<t>") <> 0 Then
                        mastertt = GetTagValue(xrrLine)
                    ElseIf InStr(xrrLine, "<z>") <> 0 Then
                        mastertz = GetTagValue(xrrLine)
                    ElseIf InStr(xrrLine, "<c>") <> 0 Then
                        mastertc = GetTagValue(xrrLine)
                    ElseIf InStr(xrrLine, "<h>") <> 0 Then
                        mastertk = GetTagValue(xrrLine)
                    ElseIf InStr(xrrLine, "<i>") <> 0 Then
                        mastero = GetTagValue(xrrLine)
                    End If
                Loop

                FileClose(iFile1)

                '---------------------------------------------------
                '  初期表示＆前回中止確認＆処理月入力&データ仮作成
                '---------------------------------------------------
                On Error GoTo CheckUKEERR
                Dim objCheckFD As Object
                Dim CheckResult As Integer
                objCheckFD = CreateObject("RecednChecker.CheckUKE")
                CheckResult = objCheckFD.Check(CSVPath, msters, mastert, masterb, masterty, mastertt, mastertz, mastertc, mastertk, mastero)
                ' A result of 1 means the check was stopped, so the handler clears the busy flag
                ' and leaves without showing the report.
                If CheckResult = 1 Then
                    'エラーメッセージ表示
                    label_status.Text = "エラーチェックを中断しました。"
                    flag_ch_FDout_Clicked = 0
                    Exit Sub
                End If
                ' Jumps over the error labels below.
                GoTo RecednCheckerEND
            End If

RecednCheckerERR:
            ' iFile1 is still 0 if FreeFile was never reached.
            If iFile1 <> 0 Then FileClose(iFile1)
            MsgBox("RecednChecker.xmlの読み込みに失敗しました。")
            GoTo RecednCheckerEND

CheckUKEERR:
            ' Falls through to RecednCheckerEND, so the report is still shown after this message.
            MsgBox("RecednChecker.dllにてエラーが発生しました。")
        End If

RecednCheckerEND:
        '処理時間測定結果表示
        Call TimeCounter.OutputTimerLog()

        'ダイアログボックスを表示する
        MsgBox("CSVファイルエラーチェックが完了しました。" & ControlChars.CrLf & _
               "レポートを表示します。")
        ch_Report_Visible.ch_Report_Out_Grid("ch_ErrorLogTbl")
        label_status.Text = "エラーチェックが終了しました。"

        ' Cleared last so the buttons respond again only after the report has been opened.
        flag_ch_FDout_Clicked = 0
	End Sub

	Private Sub backmenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles backmenu.Click
        Dim Param As String
        'ダブルクリックかどうかを調べる
        If (flag_ch_FDout_Clicked = 1) Then
            'ダブルクリックであれば終了
            Exit Sub
        End If
        On Error GoTo ErrHandler
        Dim formname As String
        formname = "FDmenu"
        'レポートを閉じる
        CommonAccessClass.CloseForm(Me.Name)
        'メニューを開く
        CommonAccessClass.OpenForm(formname, "", Param, 2, "")
ExitHandler:
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume ExitHandler
	End Sub

	''' <summary>
	''' Returns the raw text-box value, or Nothing with flag_Chudan set to 1 when the box is empty
	''' or the user cancels the disk prompts.
	''' </summary>
	Private Function ch_GetDriveName() As String
		Dim D_alphabet As String
		D_alphabet = texboxdrive.Text
		If D_alphabet = "" Then
			MsgBox("処理を中止します。")
			ch_ErrorCheckMain.flag_Chudan = 1
		Else
            '「D:」のような形態を「D:\」に統一しCSVファイルの存在を確認
            Dim rtn As Integer
            rtn = InitCheckForFDCheck(D_alphabet)
            If ch_ErrorCheckMain.flag_Chudan = 1 Then GoTo ch_GetDriveNameEND
            ch_GetDriveName = D_alphabet
		End If
ch_GetDriveNameEND: 
		Exit Function
	End Function

    ''' <summary>
    ''' Loops until RECEIPTC.UKE is found on the drive or the user presses Cancel. The outcome
    ''' reaches the caller only through flag_Chudan.
    ''' </summary>
    Public Function InitCheckForFDCheck(ByVal D_alphabet As String)

        Dim CSVFileName As String
        Dim rtn As MsgBoxResult
        '同じドライブでもう一度行うチェックの場合にも、スルー
        While (True)
            'ディスクの種類を問わず、AやBなどを選択した場合にディスクが挿入されているか
            '確認する
            If ConvFDtoMultiVolume.SearchDisk(D_alphabet) Then
                rtn = MsgBox("指定されたドライブ「" & D_alphabet & "」にはディスクがありません。ディスクを挿入してから「OK」ボタンを押してください。", MsgBoxStyle.OKCancel)
                If rtn = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します。")
                    ch_ErrorCheckMain.flag_Chudan = 1
                    Exit While
                End If
            Else
                'ドライブ名をコロンで終わる形態に統一する
                If D_alphabet.IndexOf(":") < 0 AndAlso Not D_alphabet.StartsWith("\") Then
                    'コロンで終わる
                    D_alphabet = D_alphabet & ":"
                End If
                'ドライブ名の後にバックスラッシュ「\」を追加
                If Not D_alphabet.EndsWith("\") Then
                    D_alphabet = D_alphabet & "\"
                End If

                'D_alphabetに「D:\」としてCSVファイルがあれば先に進む
                CSVFileName = D_alphabet & "RECEIPTC.UKE"
                'UKEファイルが存在しない時、Blankが返される
                Dim Exist_File As String
                ' Dir returns an empty string when the file does not exist.
                Exist_File = Dir(CSVFileName)
                If Exist_File <> "" Then Exit While

                rtn = MsgBox("このディスクにはCSVファイル「RECEIPTC.UKE」がありません。" & vbNewLine & "ディスクを挿入しなおしてから「OK」ボタンを押してください。", _
                MsgBoxStyle.OKCancel)
                If rtn = MsgBoxResult.Cancel Then
                    MsgBox("処理を中断します。")
                    ch_ErrorCheckMain.flag_Chudan = 1
                    Exit While
                End If
            End If
        End While
    End Function

    ''' <summary>
    ''' Returns the trimmed text between the first "&gt;" and the following "&lt;/". For example,
    ''' "&lt;m&gt;C:\master&lt;/m&gt;" gives StartPos 3 and EndPos 13, so Mid takes 9 characters
    ''' starting at position 4, which is "C:\master".
    ''' </summary>
    Private Function GetTagValue(ByVal str As String)
        Dim StartPos As Integer
        Dim EndPos As Integer
        Dim LenTmp As String
        Dim TagValueTmp As String

        'タグの開始位置を示す位置
        StartPos = InStr(str, ">")

        '閉じタグのスラッシュを示す位置
        EndPos = InStr(StartPos + 1, str, "</")

        LenTmp = Mid(str, StartPos + 1, EndPos - StartPos - 1)

        TagValueTmp = Trim(LenTmp)
        GetTagValue = TagValueTmp
    End Function

	''' <summary>
	''' Only turns the status label red; callers clear the busy flag themselves before calling this.
	''' </summary>
	Public Function Atoshimatsu_chFD() As Integer
		With label_status
			.ForeColor = System.Drawing.Color.FromArgb(255, 0, 0)
			.Text = "エラーチェックを中断しました。"
		End With
	End Function
End Class
