' Runs an export of per-month data to XML files and then to zip archives. FDout_Click asks for the
' drive holding the drs folder and empties kenshin_ErrorLogTbl in the local database. It then
' imports the month table named by KhmsName, writes the XML files, and opens a selection form.
' After that it builds one zip per selected entry, asking for an output drive for each.
' flag_FDout_Clicked blocks re-entry and the back button while this runs. flag_Chudan, set by the
' drive prompts, tells the loop to stop. Msgbox_done_New ends the run by reporting what the error
' table holds.
Option Strict Off
Option Explicit On
Public Class KenshinFDOut
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to 1 while an export is in progress; FDout_Click and backmenu_Click return at once while
	''' it is 1. It is cleared on each early exit and at the end of the export.
	''' </summary>
	Private flag_FDout_Clicked As Integer
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer
    Public kenshinZipFolderName As String


    Private Sub KenshinFDOut_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ImportFromDB.ChangeDirToWin3()
    End Sub

    ''' <summary>
    ''' Decides the outcome by whether kenshinErrorlog.txt exists in the current directory. If it
    ''' does, the message shows the file's full path and the file is opened in notepad. Returns 1 in
    ''' both cases.
    ''' </summary>
    Private Function Msgbox_done() As Integer
        If Dir("kenshinErrorlog.txt") <> "" Then
            Dim mess As String
            mess = "書き込みが終了しました。" & vbCrLf _
                & "エラーが検出されました。恐れ入りますが、修正の上再度書き込みをお願いいたします。" & vbCrLf _
                & "エラーログファイルは " & CurDir() & "\kenshinErrorlog.txtです。"
            MsgBox(mess)
            Dim shellret As Object
            shellret = Shell("notepad " & CurDir() & "\kenshinErrorlog.txt", AppWinStyle.NormalFocus)
        Else
            MsgBox("書き込みが無事終了しました。")
        End If
        Msgbox_done = 1
    End Function

    ''' <summary>
    ''' Any row in kenshin_ErrorLogTbl counts as a detected error and opens the check-result report.
    ''' FDout_Click empties that table before the import, so the rows come from the current run.
    ''' </summary>
    Private Function Msgbox_done_New() As Integer
        Dim cnn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")     'データベースへの接続作成
        Dim cmd As OleDb.OleDbCommand           '[C]コマンドオブジェクト
        Dim str_SQL As String                   '[C]SQL
        Dim dr As OleDb.OleDbDataReader         'データリーダー

        cnn.Open()                              'データベース接続

        'SQL文文字列作成
        str_SQL = "SELECT * FROM kenshin_ErrorLogTbl"

        cmd = cnn.CreateCommand()               '[C]Commandオブジェクト生成
        cmd.CommandText = str_SQL               '[C]Command設定
        dr = cmd.ExecuteReader()                '[C]SQL実行

        If (dr.HasRows()) Then
            ' Only the report and message steps below are covered. If OpenReport fails, control
            ' goes to L1 and resumes at L0, which skips the assignment of 1, so the function
            ' returns 0.
            On Error GoTo L1
            Dim strReport As String
            strReport = "kenshin_ErrorLogRpt"
            CommonAccessClass.OpenReport(strReport, CommonAccessClass.PrintType.acViewPreview, "", "")
            MsgBox("書き込みが終了しました。" & vbCrLf & _
                    "レセ電算請求データ出力時にエラーが検出されました。レポート「XML作成時のチェック結果表示」に表示しています。")
        Else
            MsgBox("書き込みが無事終了しました。")
        End If

        Msgbox_done_New = 1
' Cleanup closes the reader before the connection that owns it.
L0:
        dr.Close()
        cmd.Dispose()
        cnn.Close()                             'データベース接続解除
        cnn.Dispose()                           'オブジェクト破棄
        Exit Function
L1:
        MsgBox(Err.Description)
        Resume L0

    End Function

    Private Sub FDbutton_GotFocus()
    End Sub

    'XML出力の処理を行う
    Private Sub FDout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FDout.Click
        Dim nextForm As String

        ' 連続書き込み防止
        If (flag_FDout_Clicked = 1) Then Exit Sub
        flag_FDout_Clicked = 1

        flag_Chudan = 0
        Dim drive_name, drive_name2 As String
        Dim zipArcNames As Microsoft.VisualBasic.Collection

        ' Only the letter is asked for; ":\" is appended later, so "C" becomes the output root
        ' "C:\" given to CreateXMLFiles.
        drive_name = InputBox("drsフォルダのあるドライブをアルファベット指定して下さい" & Chr(13) & "(例：　C）", "drsフォルダのあるドライブの指定", "C")
        If drive_name = "" Then
            MsgBox("処理を中止します。")
            flag_Chudan = 1
            flag_FDout_Clicked = 0
            Me.label_status.Text = "中断"
            Exit Sub
        End If

        Dim progress_form As New KenshinCheckProgressForm
        progress_form.label_status.ForeColor = Color.Black
        Me.label_status.Text = "データベースをインポートしています…"
        System.Windows.Forms.Application.DoEvents()

        Dim MsDBname As String
        ' If the table name or the log clearing fails, the click flag is reset before rethrowing,
        ' so the button works again.
        Try
            ' For example, Kyear "2008" and Kmonth "4" give the table name "kenshin0804".
            MsDBname = KhmsName()

        Dim cnnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        Dim cnn As New OleDb.OleDbConnection(cnnStr)     'データベースへの接続作成

        Dim cmd As OleDb.OleDbCommand           '[C]コマンドオブジェクト

        cnn.Open()

        Dim str_SQL As String                   '[C]SQL

        'エラーログテーブルのレコード削除
        str_SQL = "delete * from kenshin_ErrorLogTbl"
        cmd = cnn.CreateCommand()               '[C]Commandオブジェクト生成
        cmd.CommandText = str_SQL               '[C]Command設定
        cmd.ExecuteNonQuery()                   '[C]SQL実行

        cmd.Dispose()
        cmd = cnn.CreateCommand()               '[C]Commandオブジェクト生成

        cnn.Dispose()
        Catch
            flag_FDout_Clicked = 0
            Throw
        End Try

        InitXMLDoc()

        Dim ret As Integer
        Try
            ret = kenshin_ImportDbf(MsDBname)
        Catch
            flag_FDout_Clicked = 0
            Throw
        End Try
        ' A return of 0 means the intermediate table could not be opened. Control still falls
        ' through to Msgbox_done_New.
        If ret = 0 Then
            kenshin_MsgBox("中間ファイルを開けません。MsDBname = " & MsDBname & ", ret = " & ret)
        Else
            Me.label_status.Text = "XMLファイルに出力中…"
            System.Windows.Forms.Application.DoEvents()

            Dim syoriDate, sendCountStr As String
            Dim sendCount As Integer
            ' The date_check box lets the user override the submission date. The default is today
            ' in yyyyMMdd form, e.g. 20080401.
            If Me.date_check.Checked = True Then
                syoriDate = InputBox("データ提出年月日を指定して下さい" & Chr(13) & "(例：　20080401）", "データ提出年月日の指定", Date.Today.ToString("yyyyMMdd"))
            Else
                syoriDate = Date.Today.ToString("yyyyMMdd")
            End If
            If syoriDate = "" Then
                MsgBox("処理を中止します。")
                flag_Chudan = 1
                flag_FDout_Clicked = 0
                Me.label_status.Text = "中断"
                Exit Sub
            End If

            sendCountStr = InputBox("本日何回目の送信かを指定して下さい" & Chr(13) & "(例：　1）", "送信回数の指定", "1")
            If sendCountStr = "" Then
                MsgBox("処理を中止します。")
                flag_Chudan = 1
                flag_FDout_Clicked = 0
                Me.label_status.Text = "中断"
                Exit Sub
            Else
                ' The count becomes zero-based: "1" gives 0 and "3" gives 2. Text that Val reads
                ' as 0 gives -1.
                sendCount = CInt(Val(sendCountStr) - 1)
            End If
            Dim outpCount As Integer
            ' A return of -1 means failure; any other value is the number of people written, which
            ' is shown in the status label.
            outpCount = CreateXMLFiles(MsDBname, drive_name & ":\", syoriDate, sendCount, "", RECDN2KH.Master.HS_OR_SK.KENSHIN)
            If outpCount = -1 Then
                MsgBox("特定健診XMLファイルを作成中にエラーが発生したので処理を中断します")
                flag_Chudan = 1
                flag_FDout_Clicked = 0
                Me.label_status.Text = "中断"
                Exit Sub
            End If
            Me.label_status.Text = "合計" & outpCount & "人分のXMLファイルを出力しました。"
            System.Windows.Forms.Application.DoEvents()


            ''保険者ごとのデータの出力・パッキング
            nextForm = "KenshinSelectZip"
            CommonAccessClass.OpenForm(nextForm, "", Nothing, 0, "")

            ' hokenshaListSelectedItems being Nothing after the selection form is treated as a
            ' cancel, so no archives are built.
            If hokenshaListSelectedItems Is Nothing Then
                'キャンセル処理
                Me.label_status.Text = "キャンセル"
                flag_FDout_Clicked = 0
                Exit Sub
            End If
            'Selectされた保険者に対してzip作成
            zipArcNames = MakeKenshinPathArray()
            Dim i As Integer
            For i = 1 To zipArcNames.Count

                drive_name2 = GetDriveName2(hokenshaListSelectedItems.Item(i))
                ' An empty drive answer sets flag_Chudan inside GetDriveName2. The loop then stops
                ' before this archive, keeping the archives already made.
                If flag_Chudan = 1 Then
                    flag_FDout_Clicked = 0
                    Exit Sub
                End If
                Dim zipret As Integer
                zipret = MakeKenshinZipArchive(drive_name2 & ":\", zipArcNames.Item(i))
                ' A return of -1 shows the KenshinMessage form for that archive name, and the loop
                ' goes on to the next entry.
                If zipret = -1 Then
                    nextForm = "KenshinMessage"
                    CommonAccessClass.OpenForm(nextForm, "", Nothing, 0, zipArcNames.Item(i))
                End If
            Next
            Me.label_status.Text = "終了"
        End If

        ' This runs after a successful loop and after the ret = 0 path, so the error report is
        ' always checked.
        Msgbox_done_New()
        System.Windows.Forms.Application.DoEvents()
        flag_FDout_Clicked = 0
    End Sub

    ''' <summary>
    ''' Builds the name from "kenshin", the last two characters of Kyear, and Kmonth padded to two
    ''' characters. For example, "2008" and "12" give "kenshin0812".
    ''' </summary>
    Private Function KhmsName() As String
        If Len(Kmonth.Text) = 2 Then
            KhmsName = "kenshin" & Me.Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) & Kmonth.Text
        Else
            KhmsName = "kenshin" & Me.Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) & "0" & Kmonth.Text
        End If
    End Function

    ''' <summary>
    ''' On an empty answer only flag_Chudan is set, and the function returns Nothing.
    ''' </summary>
    Private Function GetDriveName() As String
        Dim drivename As String
        drivename = InputBox("出力先のドライブをアルファベット指定して下さい" & Chr(13) & "(例：　C）", "ドライブの指定", "C")
        If drivename = "" Then
            MsgBox("処理を中止します。")
            flag_Chudan = 1
        Else
            GetDriveName = drivename
        End If
    End Function
    ''' <summary>
    ''' Same as GetDriveName, but the prompt names the entry so each archive can go to a different
    ''' drive.
    ''' </summary>
    Private Function GetDriveName2(ByVal hobanstr As String) As String
        '保険者毎のデータファイル出力先ドライブの指定ダイアログ
        Dim drivename As String
        drivename = InputBox("保険者(" & hobanstr & ")のデータ出力先ドライブをアルファベット指定して下さい" & Chr(13) & "(例：　C）", "ドライブの指定", "C")
        If drivename = "" Then
            MsgBox("処理を中止します。")
            flag_Chudan = 1
        Else
            GetDriveName2 = drivename
        End If
    End Function

    Private Sub backmenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BackMenu.Click
        Dim nextForm As String
        If (flag_FDout_Clicked = 1) Then Exit Sub

        On Error GoTo L1
        nextForm = "FDmenu"
        ' The current form is closed before FDmenu is opened. Any error is shown and ends the
        ' handler.
        CommonAccessClass.CloseForm(Me.Name)
        CommonAccessClass.OpenForm(nextForm, "", Nothing, 2, "")

L0:
        Exit Sub
L1:
        MsgBox(Err.Description)
        Resume L0
    End Sub


    ''' <summary>
    ''' Empties the error log, then empties and drops the month table if it exists. Errors during
    ''' the drop are ignored, so a failed DROP leaves the table present but empty.
    ''' </summary>
    Private Sub DeleteTables()
        Dim MsDBname As String

        DelTblAllRecEx("kenshin_ErrorLogTbl")
        MsDBname = KhmsName()
        If ImportFromDB.IsTableExist(MsDBname) Then
            DelTblAllRecEx(MsDBname)

            On Error Resume Next

            Dim cnnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
            Dim cnn As New OleDb.OleDbConnection(cnnStr)     'データベースへの接続作成

            Dim cmd As OleDb.OleDbCommand           '[C]コマンドオブジェクト
            cnn.Open()

            Dim str_SQL As String                   '[C]SQL
            str_SQL = "DROP TABLE " & MsDBname
            cmd = cnn.CreateCommand()               '[C]Commandオブジェクト生成
            cmd.CommandText = str_SQL               '[C]Command設定
            cmd.ExecuteNonQuery()                   '[C]SQL実行

            cmd.Dispose()
            cmd = cnn.CreateCommand()               '[C]Commandオブジェクト生成

            cnn.Dispose()

            On Error GoTo 0
        End If

    End Sub

    ''' <summary>
    ''' Clears the error log and the month table through DeleteTables.
    ''' </summary>
    Private Sub Form_Unload(ByVal Cancel As Integer)
        DeleteTables()
    End Sub

End Class
