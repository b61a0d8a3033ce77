''' <summary>
''' A form that collects pairs of calculation month (計算年月) and billing month (請求年月) in the
''' SIMONTHandSEMONTH table of recdn2kh.mdb, then writes the billing file RECEIPTC.UKE to a chosen
''' drive or folder. Load fills the year and month boxes, keeps or empties the saved list depending
''' on OpenArgs, and reads ini switches. The add and delete buttons edit the table and rebuild the
''' list box. FDout_Click runs the output in stages, and ch_ErrorCheckMain.flag_Chudan is the shared
''' abort flag it checks after each stage. MakeMonthsList, MakeBatchNoList and KhhdName turn the
''' stored "YYYY年MM月" strings into table names and filter clauses.
''' </summary>
Public Class FDoutMonths
    ''' <summary>
    ''' Set before the form opens; the value "WITHOUT_INIT" keeps the saved month list instead of
    ''' clearing it.
    ''' </summary>
    Public Shared OpenArgs As String
    ''' <summary>
    ''' Set to 1 while FDout_Click runs and checked by FDout_Click and backmenu_Click, because the
    ''' DoEvents calls during output let further clicks through.
    ''' </summary>
    Private flag_FDout_Clicked As Integer
    ''' <summary>
    ''' Nonzero selects the drive-letter prompt and MakefukuhonFD path instead of the folder box and
    ''' MakefukuhonFD2.
    ''' </summary>
    Private UseReceOldUI As Integer

    ''' <summary>
    ''' Reads an integer key from an ini file and returns Def when the key is absent.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer
    ''' <summary>
    ''' Opens one connection for both branches and disposes it in Finally, so it is released even if
    ''' a query throws.
    ''' </summary>
    Private Sub FDoutMonths_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String = "QrySIMONTHandSEMONTH"
        ' Built before the branch but bound to the list only when OpenArgs is "WITHOUT_INIT".
        Dim lCusHdl As ArrayList = CommonAccessClass.DBItemListCreate(strSQL, {86, 96, 37})
        Dim cnRece As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
        Dim reader As OleDb.OleDbDataReader
        Dim SqlCmd As OleDb.OleDbCommand
        Try
            cnRece.Open()
            ' With the key missing or 0, the difference-billing button is hidden as well as
            ' disabled.
            Dim lret As Integer = DRSGetProfileInt("drs.ini", "getu", "Use_recedn_sabun", 0)
            If lret = 0 Then
                btnSabun.Enabled = False
                btnSabun.Visible = False
            Else
                btnSabun.Enabled = True
                btnSabun.Visible = True
            End If

            ' Defaults only; in the "WITHOUT_INIT" branch the billing year and month are
            ' overwritten from the saved table.
            Kyear.Text = GetCurrentDate.GetCurrentYear
            Kmonth.Text = GetCurrentDate.GetCurrentMonth
            Syear.Text = GetCurrentDate.GetCurrentYear2
            Smonth.Text = GetCurrentDate.GetCurrentMonth2

            ' Returning with saved rows locks the billing boxes, so every saved pair keeps the
            ' same billing month.
            If OpenArgs = "WITHOUT_INIT" Then
                strSQL = "SELECT * FROM SIMONTHandSEMONTH"
                SqlCmd = cnRece.CreateCommand
                SqlCmd.CommandText = strSQL
                reader = SqlCmd.ExecuteReader
                If reader.HasRows Then
                    reader.Read()
                    Syear.Enabled = False
                    Smonth.Enabled = False
                    ' 請求年月 is stored as "YYYY年MM月", so "2019年05月" gives year "2019" (characters 1
                    ' to 4) and, via Val, month 5 (characters 6 to 7).
                    Syear.Text = Mid(reader("請求年月"), 1, 4)
                    Smonth.Text = Val(Mid(reader("請求年月"), 6, 2))
                End If
                reader.Close()
                SqlCmd.Dispose()
                ' 差分請求の画面から戻ったときは、登録済みの月とバッチを一覧に示す
                lstMonths.DataSource = lCusHdl
                lstMonths.DisplayMember = "DisplayData"
                lstMonths.ValueMember = "ListData1"
            Else
                ' Any other opening starts with an empty list: existing rows in SIMONTHandSEMONTH
                ' are deleted.
                strSQL = "SELECT * FROM SIMONTHandSEMONTH"
                SqlCmd = cnRece.CreateCommand
                SqlCmd.CommandText = strSQL
                reader = SqlCmd.ExecuteReader
                If reader.HasRows Then
                    Dim strSql2 As String = "DELETE * FROM SIMONTHandSEMONTH"
                    Dim SqlCmd2 As OleDb.OleDbCommand = cnRece.CreateCommand
                    SqlCmd2.CommandText = strSql2
                    SqlCmd2.ExecuteNonQuery()
                End If
            End If
        Finally
            If cnRece IsNot Nothing Then
                cnRece.Dispose()
            End If
        End Try

        ImportFromDB.ChangeDirToWin3()
        ' Sets the default of the duplicate-disk checkbox from the ini; the user can still change
        ' it before output.
        Dim handle As Integer = DRSGetProfileInt("drs.ini", "getu", "make_receDNFD_fukuhon", 0)
        If handle = 0 Then
            Me.chb_fukuhon.Checked = False
        Else
            Me.chb_fukuhon.Checked = True
        End If

        ' Read once at load and used on every output run of this form instance.
        UseReceOldUI = DRSGetProfileInt("drs.ini", "nb1", "UseReceOldUI", 0)
    End Sub
    '----------------------------------------------------------------
    '           終了時のメッセージ
    '----------------------------------------------------------------
    Private Function Msgbox_done() As Integer
        Dim retcode As Integer
        ' Dir returns an empty string when the log file is absent in the current directory, so a
        ' present file means errors were logged and it is opened in Notepad.
        If Dir("receErrorlog.txt") <> "" Then
            MsgBox("書き込みが終了しました。" & vbCrLf & "エラーが検出されました。恐れ入りますが、修正の上再度書き込みをお願いいたします。" & vbCrLf & _
                                            "エラーログファイルは " & CurDir() & "\receErrorlog.txtです。")
            retcode = Shell("notepad " & CurDir() & "\receErrorlog.txt", 1)
        Else
            MsgBox("書き込みが無事終了しました。")
        End If
        ' Returns 1 on both paths.
        Msgbox_done = 1
    End Function
    ''' <summary>
    ''' FDout_Click empties ErLogTbl_makeFD2 before writing, so any rows found here come from the
    ''' current run.
    ''' </summary>
    Private Function Msgbox_done_New(Optional ByVal info As String = "") As Integer
        Dim MsgContent As String

        Using cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            With cn
                .Open()
                Dim reader As OleDb.OleDbDataReader
                Dim strSql As String = "SELECT * FROM ErLogTbl_makeFD2"
                Dim SqlCmd As OleDb.OleDbCommand = .CreateCommand
                SqlCmd.CommandText = strSql
                reader = SqlCmd.ExecuteReader
                If reader.HasRows Then
                    Dim FDfile As String = "ErLogRpt_makeFD"
                    MsgContent = "書き込みが終了しました。" & vbCrLf & "レセ電算請求データ出力時にエラーが検出されました。レポート「FD作成時に行ったチェック及び修正」に表示しています。"

                Else
                    MsgContent = "書き込みが無事終了しました。"

                End If
                ' Extra text such as the output path is added on its own line after the status
                ' message.
                If Len(info) > 0 Then
                    MsgContent = MsgContent & vbCrLf & info
                End If
                reader.Close()
                MsgBox(MsgContent)
                ' Returns 1 whether or not errors were found.
                Msgbox_done_New = 1
            End With
        End Using
    End Function


    '----------------------------------------------------------------
    '           リストに追加ボタンクリック
    '----------------------------------------------------------------
    Private Sub btnAddMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMonth.Click
        ' Only 1 to 12 pass; Val reads an empty or non-numeric box as 0.
        If Val(Kmonth.Text) < 1 Or 12 < Val(Kmonth.Text) Then
            ' Val reads "5" and "05" alike, so both pass.
            MsgBox("計算月が" & Kmonth.Text & "になっています。" & Chr(13) & "計算月には、1～12のいずれかを入力してください。")
            Exit Sub
        End If

        ' Only the month is range-checked; the year boxes are used as typed.
        If Val(Smonth.Text) < 1 Or 12 < Val(Smonth.Text) Then
            MsgBox("請求月が" & Smonth.Text & "になっています。" & Chr(13) & "請求月には、1～12のいずれかを入力してください。")
            Exit Sub
        End If
        ' Both strings are stored in the table and later sliced by position, so the "YYYY年MM月"
        ' shape must hold.
        Dim SeikyuuNengetsu As String
        Dim KeisanNengetsu As String
        ' Months below 10 get a leading zero, so year 2019 and month 5 (or 05) give "2019年05月".
        ' MakeMonthsList and Form_Load slice this format by position.
        If Kmonth.Text >= 10 Then
            KeisanNengetsu = Kyear.Text & "年" & Kmonth.Text & "月"
        Else
            KeisanNengetsu = Kyear.Text & "年0" & Val(Kmonth.Text) & "月"
        End If
        ' A two-digit month is used as typed, a one-digit one is padded through Val, e.g. "7"
        ' gives "2019年07月".
        If Smonth.Text >= 10 Then
            SeikyuuNengetsu = Syear.Text & "年" & Smonth.Text & "月"
        Else
            SeikyuuNengetsu = Syear.Text & "年0" & Val(Smonth.Text) & "月"
        End If
        '-----------recedn2kh-------------
        Using cnRece As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            With cnRece
                .Open()
                Dim reader As OleDb.OleDbDataReader
                Dim SqlCmd As OleDb.OleDbCommand
                Dim strSql As String
                ' The positional ? receives the single parameter; the parameter name is ignored by
                ' OleDb.
                strSql = "SELECT * FROM SIMONTHandSEMONTH WHERE 計算年月 = ?;"
                SqlCmd = .CreateCommand
                SqlCmd.CommandText = strSql
                SqlCmd.Parameters.AddWithValue("@KeisanNengetsu", KeisanNengetsu)
                reader = SqlCmd.ExecuteReader
                ' Duplicates are judged by 計算年月 alone; the billing month plays no part.
                If reader.HasRows Then
                    MsgBox("計算年月" & KeisanNengetsu & "は、既にリストボックスの中にあります。")
                    Exit Sub
                End If
                reader.Close()
                SqlCmd.Dispose()
                '------------------------------
                Using objOleDb As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
                    ' The new row goes through the helper's table update, not through the reader's
                    ' connection above.
                    Dim dtMonth As DataTable = objOleDb.OpenDataTable("SIMONTHandSEMONTH")
                    Dim drNew As DataRow = dtMonth.NewRow
                    drNew("計算年月") = KeisanNengetsu
                    drNew("請求年月") = SeikyuuNengetsu
                    dtMonth.Rows.Add(drNew)
                    objOleDb.UpdateDataTable(dtMonth)
                End Using

                ' After the first row exists the billing month is fixed; btnDeleteMonth_Click
                ' re-enables these boxes only when the last row is removed.
                Smonth.Enabled = False
                Syear.Enabled = False
                ' Rebuilt from the saved query so the list shows what is in the table.
                lstMonths.DataSource = CommonAccessClass.DBItemListCreate("QrySIMONTHandSEMONTH", {86, 96, 37})
                Me.lstMonths.DisplayMember = "DisplayData"
                Me.lstMonths.ValueMember = "ListData1"
            End With
        End Using
    End Sub
    '----------------------------------------------------------------
    '           リストから削除ボタンクリック
    '----------------------------------------------------------------
    Private Sub btnDeleteMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteMonth.Click
        ' The adapter opens and closes its own connection on Fill and Update.
        Dim strSQL As String = "SELECT * FROM SIMONTHandSEMONTH"
        Dim strConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        Dim cmDiag As New OleDb.OleDbDataAdapter(strSQL, strConnectionString)
        Try
            Dim cmb As OleDb.OleDbCommandBuilder
            Dim cols As DataColumnCollection
            Dim rows As DataRowCollection
            Dim ds As New DataSet()
            cmDiag.Fill(ds, "SIMONTHandSEMONTH")

            Dim dt As DataTable = ds.Tables(0)
            cols = dt.Columns
            rows = dt.Rows
            ' -1 means no selection, in which case no row is marked deleted and Update has nothing
            ' to send.
            Dim nSelectedItem As Integer = lstMonths.SelectedIndex
            If nSelectedItem <> -1 Then
                Dim iRowCount As Integer

                iRowCount = dt.Rows.Count
                If iRowCount > 0 Then
                    ' When the table held one row before this delete, the list becomes empty and
                    ' the billing boxes are unlocked again.
                    If iRowCount = 1 Then
                        Smonth.Enabled = True
                        Syear.Enabled = True
                    End If

                    ' The list index is used directly as the row position in the filled table.
                    rows(nSelectedItem).Delete()
                End If
            End If
            ' The builder derives the DELETE command from the adapter's SELECT and must exist
            ' before Update is called.
            cmb = New OleDb.OleDbCommandBuilder(cmDiag)
            cmDiag.Update(ds, "SIMONTHandSEMONTH")
            ' 一覧も表の中身に合わせる（リストに追加と同じ）
            lstMonths.DataSource = CommonAccessClass.DBItemListCreate("QrySIMONTHandSEMONTH", {86, 96, 37})
        Finally
            If cmDiag IsNot Nothing Then
                cmDiag.Dispose()
            End If
        End Try

    End Sub

    '----------------------------------------------------------------
    '           ＦＤ出力ボタンクリック
    '----------------------------------------------------------------
    Private Sub FDout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FDout.Click
        ' Ignores repeat clicks while an output run is still in progress.
        If flag_FDout_Clicked = 1 Then Exit Sub

        flag_FDout_Clicked = 1
        ' Cleared here because the destination prompts and import stages set it to 1 to cancel.
        ch_ErrorCheckMain.flag_Chudan = 0

        ' Relative names later in this method, such as the "copy" file and the error log, resolve
        ' against this directory.
        ChDir("\drs\win3")

        Dim strDriveName As String

        ' With no saved months there is nothing to output; the flag is reset so the button works
        ' again.
        If lstMonths.Items.Count = 0 Then
            MsgBox("リストボックスに、計算年月・請求年月を登録してください。" & Chr(13) & Chr(13) & "「" & btnAddMonth.Text & "」ボタンで計算年月・請求年月を登録できます。")
            flag_FDout_Clicked = 0
            MakeErrorLog.Atoshimatsu()
            Exit Sub
        End If

        Using objOleDbRece As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            ' Prepares the error-log table before this run's log table is emptied below.
            objOleDbRece.MakeErrorLogTable2()
        End Using

        '「ErLogTbl_makeFD」テーブルを空にする
        Using cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            Dim strSql As String
            Dim SqlCmd As OleDb.OleDbCommand
            cn.Open()
            SqlCmd = cn.CreateCommand
            ' Emptying this table is what lets Msgbox_done_New treat any rows as errors of this
            ' run.
            strSql = "DELETE * FROM ErLogTbl_makeFD2"
            SqlCmd.CommandText = strSql
            SqlCmd.ExecuteNonQuery()
            SqlCmd.Dispose()
        End Using
        ' Old UI: a drive letter is asked for and output goes to the root of that drive.
        If UseReceOldUI Then
            strDriveName = GetDriveName()
            If Len(strDriveName) > 0 Then
                ' Keeps only the first character and adds a colon, so "e" becomes "e:" and output
                ' goes to "e:\RECEIPTC.UKE".
                strDriveName = Strings.Left(strDriveName, 1).ToString & ":"
            End If
            ' GetDriveName sets the abort flag on cancel, an empty entry or a failed write test,
            ' returning an empty string.
            If ch_ErrorCheckMain.flag_Chudan = 1 Then
                flag_FDout_Clicked = 0
                MakeErrorLog.Atoshimatsu()
                Exit Sub
            End If
        Else
            ' New UI: a folder box is shown, with one of two labels matching the floppy or MO
            ' choice.
            ch_ErrorCheckMain.flag_Chudan = 0
            Dim ShowIFB As New InputFolderBox
            ' The label choice follows the DriveType option group: "1" shows label1, "2" shows
            ' label2, anything else shows neither.
            If CommonAccessClass.GetValueInGroupBox(DriveType) = "1" Then
                ShowIFB.label2.Visible = False
                ShowIFB.label1.Visible = True
            End If
            If CommonAccessClass.GetValueInGroupBox(DriveType) = "2" Then
                ShowIFB.label1.Visible = False
                ShowIFB.label2.Visible = True
            End If
            ' Blocks until the user enters a folder or cancels.
            strDriveName = GetFolderName(ShowIFB)
            ShowIFB.label1.Visible = False
            ShowIFB.label2.Visible = False

            If ch_ErrorCheckMain.flag_Chudan = 1 Then
                flag_FDout_Clicked = 0
                MakeErrorLog.Atoshimatsu()
                Exit Sub
            End If
            ' Drops one trailing backslash so "E:\" becomes "E:" and the later "\" & file name
            ' gives "E:\RECEIPTC.UKE"; a path with no trailing backslash is left as is.
            Dim i1 As Integer = InStrRev(strDriveName, "\")
            Dim lLen As Integer = Len(strDriveName)
            If i1 = lLen Then strDriveName = Strings.Left(strDriveName, lLen - 1)
            ' The trimmed path becomes the default shown by GetFolderName next time.
            OperationOfSetting.WriteStrSetting("RecentSavePath", strDriveName)

        End If
        'ステータスバーとステータスバーのテキストを表示する
        Me.label_status.ForeColor = Color.FromArgb(0, 0, 0)
        Me.label_status.Text = "データベースをインポートしています…"
        ' Lets the status label repaint before the long import begins.
        System.Windows.Forms.Application.DoEvents()

        Dim HdrDB() As String = Nothing, MsDB() As String = Nothing
        Dim lCountMonth As Integer
        ImportFromDB.ChangeDirToWin3()
        ' Fills HdrDB and MsDB with one khhd/khms name per saved month, newest 計算年月 first.
        MakeMonthsList(HdrDB, MsDB, lCountMonth)
        If ch_ErrorCheckMain.flag_Chudan = 1 Then
            flag_FDout_Clicked = 0
            MakeErrorLog.Atoshimatsu()
            Exit Sub
        End If

        ' Starts as a one-element empty list, which MakeBatchNoList leaves in place if the table
        ' has no rows.
        Dim strBatchNoList() As String = New String() {String.Empty}
        MakeBatchNoList(strBatchNoList)


        ' All lCountMonth header names are passed, but the later steps use only the first.
        ImportFromDB.ImportDbfForMonths(HdrDB, lCountMonth)
        ' Index 0 is the newest calculation month because MakeMonthsList orders descending.
        Dim strHdrDB As String = HdrDB(0)
        If ch_ErrorCheckMain.flag_Chudan = 1 Then
            flag_FDout_Clicked = 0
            MakeErrorLog.Atoshimatsu()
            Exit Sub
        End If

        ImportFromDB.ImportDbfForMonths(MsDB, lCountMonth)
        Dim strMsDB As String = MsDB(0)
        If ch_ErrorCheckMain.flag_Chudan = 1 Then
            flag_FDout_Clicked = 0
            MakeErrorLog.Atoshimatsu()
            Exit Sub
        End If
        ' The replacement option needs the EXTRA field in the detail table; without it the run
        ' stops and the user is told to delete the .dbf and .ndx files and recalculate.
        If OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") > 0 And Not WriteDetailRecord.FindFieldInTable("EXTRA", strMsDB) Then
            MsgBox("電算請求データ中間テーブル （" & strMsDB & ".dbf） に、フィールド「EXTRA」がないため、廃止病名差し替え機能は使用できません。" _
                & vbCr & vbCr & "以下のファイルを削除してから、月末計算をやり直してください。" _
                & vbCr & "　・drs\DBF\" & strMsDB & ".dbf" _
                & vbCr & "　・drs\DBF\" & strMsDB & ".ndx" _
                )
            flag_FDout_Clicked = 0
            MakeErrorLog.Atoshimatsu()
            Exit Sub
        End If

        Dim strIkkatsu As String = ""
        ' Option 1 maps to "2" and option 2 to "1"; any other value leaves an empty string, which
        ' Val turns into 0 for G_KokuhoShaho.
        If CommonAccessClass.GetValueInGroupBox(optTeisyutu) = 1 Then
            strIkkatsu = CStr(2)
        ElseIf CommonAccessClass.GetValueInGroupBox(optTeisyutu) = 2 Then
            strIkkatsu = CStr(1)
        End If

        Dim YouShinryouYM As String
        ' Builds "4", then year minus 1988, then a two-digit month; year 2019 with month "5" gives
        ' "4" & "31" & "05" = "43105".
        If 2 = Len(Smonth.Text) Then
            YouShinryouYM = 4 & CStr(Val(Syear.Text) - 1988) & Smonth.Text
        Else
            YouShinryouYM = 4 & CStr(Val(Syear.Text) - 1988) & "0" & Smonth.Text
        End If
        ' 見出しの SEMONTH は令和の形（50606 など）か平成の形（YouShinryouYM）で、Recdn と同じく両方を探す
        Dim YouShinryouYMR As String = MakeRecordSet.MakeGYYMMStr(Val(Syear.Text), Val(Smonth.Text))
        ' These shared values are set before any writer runs, since the writers read them during
        ' output.
        CsvWriter.G_semonth = YouShinryouYMR
        CsvWriter.G_KokuhoShaho = Val(strIkkatsu)
        CsvWriter.G_MiddlePointAsGaiji = DRSGetProfileInt("drs.ini", "getu", "MiddlePointAsGaiji", 0)
        OperationOfSetting.G_RE_PnameHankaku = DRSGetProfileInt("drs.ini", "getu", "RE_PnameHankaku", 1)


        Dim iShinryoCode As Integer
        Dim lHdrCount As Integer
        ' A nonzero ini value selects the Sougou writers and the sort by diagnosis code.
        Dim lsougou As Integer = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)


        ' The returned code is not used further in this method.
        If lsougou Then
            iShinryoCode = GetShinryoCode.getShinryoCodeFromKhms(strHdrDB, strMsDB)
        End If

        'CSV出力を行う
        Dim rds_d As DataTable = Nothing
        ' Returns the header count and fills rds_d with the header rows for the chosen months and
        ' batch clauses.
        lHdrCount = MakeRecordSet.MakeRecordSetFromHdrDBF(rds_d, strHdrDB, strIkkatsu, YouShinryouYMR, YouShinryouYM, strBatchNoList, "")
        If ch_ErrorCheckMain.flag_Chudan = 1 Then

            flag_FDout_Clicked = 0
            MakeErrorLog.Atoshimatsu()
            Exit Sub
        End If

        Dim rds_d_resort As DataTable
        ' Sorted copy by shinryocode for the Sougou writers; ImportRow copies each row in view
        ' order.
        If lsougou Then
            rds_d_resort = rds_d.Clone
            Dim dv As New DataView(rds_d)
            dv.Sort = "shinryocode"
            For Each drv As DataRowView In dv
                rds_d_resort.ImportRow(drv.Row)
            Next
        Else
            ' Without Sougou the clone stays empty; that branch writes from rds_d directly.
            rds_d_resort = rds_d.Clone
        End If

        label_status.Text = "CSVファイルに出力中…"
        System.Windows.Forms.Application.DoEvents()

        Dim strFileName As String = "RECEIPTC.UKE"
        'Create file for output
        Dim i3 As Integer
        ' Closes any file left open under number 1 so the FileOpen below can reuse it.
        FileClose(1)
        ' Only the FileOpen is covered, so a locked or read-only RECEIPTC.UKE jumps to L0 instead
        ' of raising.
        On Error GoTo L0
        FileOpen(1, strDriveName & "\" & strFileName, OpenMode.Output, OpenAccess.Default)
        On Error GoTo 0

        Dim reader As OleDb.OleDbDataReader = Nothing
        Dim iResult As Integer
        Dim iCntOut As Integer
        Dim iCalculateGoUsingEachRecord As Integer

        ' Chooses between the two GO-record writers for the non-Sougou path.
        iCalculateGoUsingEachRecord = DRSGetProfileInt("drs.ini", "getu", "CalculateGoUsingEachRecord", 0)

        If lsougou Then
            ' Tables with a SHINRYOKA column use WriteSougou; others use WriteSougou_Old with a
            ' header reader over the same rows.
            If GetShinryoCode.CheckField(rds_d_resort, "SHINRYOKA") Then
                iCntOut = WriteDetailRecord.WriteSougou(rds_d_resort, strMsDB)
            Else
                iCntOut = WriteDetailRecord.WriteSougou_Old(SougouHeaderReader(strHdrDB, rds_d_resort), strMsDB)
            End If
        Else
            ' Header records, detail records, then the closing GO record are written in that order
            ' into file number 1.
            iResult = WriteHeaderAndEndRecord.WriteIR_YK(rds_d, strMsDB, strIkkatsu)
            iCntOut = WriteDetailRecord.WriteMS(rds_d, strMsDB)

            If iCalculateGoUsingEachRecord Then
                iResult = WriteHeaderAndEndRecord.WriteGOUsingEachRecord(rds_d)
            Else
                iResult = WriteHeaderAndEndRecord.WriteGO(rds_d)
            End If
        End If
        FileClose(1)

        ' The file is checked only after FileClose, and only when the data-check option is 1.
        Select Case CommonAccessClass.GetValueInGroupBox(frmDataCheck)
            Case 1
                Me.label_status.Text = "CSVファイルのエラーチェックをしています…"
                System.Windows.Forms.Application.DoEvents()
                ch_ErrorCheckMain.ch_rececheck(strDriveName & "\" & strFileName, Me.label_status)
        End Select

        System.Windows.Forms.Application.DoEvents()
        ' The path is shortened to at most 21 characters so the message fits the label.
        Me.label_status.Text = "終了： " & iCntOut & "件のレセプトをファイル「" & shortenPathString(strDriveName, 21) & "\RECEIPTC.UKE」に出力しました。"
        'コピーファイル作成処理
        Dim fso As Object = CreateObject("Scripting.FileSystemObject")

        ' The copy lands in the current directory under "copyRECEIPTC.UKE".
        FileCopy(strDriveName & "\" & strFileName, "copy" & strFileName)

        Call ch_Report_Visible.ch_Report_Out_Grid("ch_ErrorLogTbl") 'CH_REPORT表示フォーム変換用
        TimeCounter.EndTimer(1)
        TimeCounter.OutputTimerLog()

        ' Shows the end message with the output path on its own line.
        i3 = Msgbox_done_New("出力先：" & strDriveName & "\RECEIPTC.UKE")

        ' The duplicate disk is attempted only after the main file and message are done.
        If chb_fukuhon.Checked = True Then
            If UseReceOldUI Then
                ' The old UI passes just the drive letter, e.g. "E" from "E:".
                i3 = MakeFukuhon.MakefukuhonFD(Strings.Left(strDriveName, 1), strFileName)
            Else
                ' In FileSystemObject, DriveType 1 is a removable drive; other drives get no
                ' duplicate disk. Drives is keyed by the drive of the chosen folder.
                If fso.Drives(fso.GetDriveName(strDriveName)).DriveType = 1 Then
                    i3 = MakeFukuhon.MakefukuhonFD2(strDriveName, strFileName)
                Else
                    MsgBox("FDまたはMOドライブでないため、副本作成は行いません。")
                End If
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        ' Normal end; Exit Sub follows so the L0 block below runs only after a failed FileOpen.
        flag_FDout_Clicked = 0
        If CommonAccessClass.GetValueInGroupBox(frmDataCheck) = 1 Then
        End If
        Exit Sub
' Reached only from the failed FileOpen; the flag is reset so the user can retry after removing
' the file.
L0:     Me.label_status.Text = strDriveName & "\" & strFileName & "に上書きできませんでした。ファイルを削除してから再度実行してください。"
        MsgBox(strDriveName & "\" & strFileName & "に上書きできませんでした。書き込み権限、プロパティの読み取り属性などを確認し、ファイルを削除してから再度実行してください。")
        System.Windows.Forms.Application.DoEvents()
        flag_FDout_Clicked = 0
    End Sub

    ''' <summary>
    ''' Builds "khhd" plus the last two year digits plus a two-digit month; year "2019" with month
    ''' "5" or "05" gives "khhd1905".
    ''' </summary>
    Public Function KhhdName() As String
        Dim strRet As String
        ' A two-character month is used unchanged, so it must already carry its leading zero, as
        ' the add button's format does.
        If 2 = Len(Kmonth.Text) Then
            strRet = "khhd" + Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) + Kmonth.Text
        Else
            strRet = "khhd" + Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) + "0" + Kmonth.Text
        End If
        KhhdName = strRet
    End Function
    ''' <summary>
    ''' Same pattern as KhhdName with the "khms" prefix, e.g. "khms1912" for 2019 and 12.
    ''' </summary>
    Private Function KhmsName() As String
        Dim strRet As String
        If 2 = Len(Kmonth.Text) Then
            strRet = "khms" + Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) + Kmonth.Text
        Else
            strRet = "khms" + Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) + "0" + Kmonth.Text
        End If
        KhmsName = strRet
    End Function

    ''' <summary>
    ''' Returns the chosen folder, or an empty string with flag_Chudan set to 1 when the user
    ''' cancels.
    ''' </summary>
    Private Function GetFolderName(ByVal ShowIFB As InputFolderBox) As String
        Dim SaveFolder As String = ""
        ' The last saved output path is offered first, defaulting to "A:".
        Dim RecentSavePath As String = OperationOfSetting.ReadStrSetting("RecentSavePath", "A:")

        ShowIFB.Visible = True
        ShowIFB.input.Text = RecentSavePath
StartOfInputDlg:
        System.Windows.Forms.Application.DoEvents()
        SaveFolder = ShowIFB.GetFolder()

        ' An empty answer shows the box again, so the loop ends only with a folder or a cancel.
        If SaveFolder = "" Then
            GoTo StartOfInputDlg
        ElseIf SaveFolder = "Nothing" Then
            ' GetFolder returns the literal text "Nothing" on cancel.
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            ShowIFB.Visible = False
            Return ""
        End If
        Return SaveFolder
    End Function
    '----------------------------------------------------------------
    '           フドライブ、ＭＯドライブの判定と初期化（リサイクル）をする
    '
    '   Ｃ）選択されたもののタイプがフロッピーディスクの場合、フロッピーディスクが正しく挿入されているかをチェック。
    '       正しく挿入されていないと判断されたら、その旨メッセージを表示の上中止。
    '       正しく挿入されていれば、リサイクル開始。
    '       ※自動フォーマットかどうかは（危険なため）現在のところ未定
    '   Ａ）選択されたもののタイプがＭＯなら、リサイクル開始。
    '----------------------------------------------------------------
    Private Function GetDriveName() As String
        ' Returns the drive letter only after a write test passes; every failure returns an empty
        ' string with flag_Chudan set to 1.
        Dim WriteFD As String = ""
        ' DriveType "1" asks for a floppy drive with default A, "2" for an MO drive with default
        ' E.
        If CommonAccessClass.GetValueInGroupBox(DriveType) = "1" Then
            WriteFD = InputBox("フロッピーディスクのドライブをアルファベット指定して下さい" & Chr(13) & "(例：　A）", "ドライブの指定", "A")
        End If
        If CommonAccessClass.GetValueInGroupBox(DriveType) = "2" Then
            WriteFD = InputBox("ＭＯディスクのドライブをアルファベット指定して下さい" & Chr(13) & "(例：　E）", "ドライブの指定", "E")
        End If
        Dim work As String = ""
        ' A cancelled InputBox returns an empty string, as does a DriveType value other than "1"
        ' or "2".
        If WriteFD = "" Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            Return work
        End If

        Dim msg As MsgBoxResult
        If CommonAccessClass.GetValueInGroupBox(DriveType) = "1" Then
            msg = MsgBox(WriteFD & "ドライブにフロッピーディスクを挿入してOKをクリックしてください", MsgBoxStyle.OkCancel)
        Else
            msg = MsgBox(WriteFD & "ドライブにＭＯディスクを挿入してOKをクリックしてください", MsgBoxStyle.OkCancel)
        End If
        ' The disk is assumed inserted once OK is pressed; the write test below checks it.
        If msg = MsgBoxResult.Cancel Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            Return work
        End If

        ' Any error while creating, opening or deleting the test file goes to CheckDriveLabel85
        ' and aborts the run.
        On Error GoTo CheckDriveLabel85
        '書き込みチェック ('#VER 2.00
        Dim dummyFD2 As String = Space(60)
        Dim dummyFD As String = WriteFD & ":"
        ' Asks for a temporary file named with "tst" on the chosen drive; the name comes back in
        ' the 60-space buffer.
        Dim chk_ret As Integer = ConvFDtoMultiVolume.GetTempFileName(dummyFD, "tst", 0, dummyFD2)
        ' Cuts the buffer after its first "p", dropping the padding that follows the returned
        ' name.
        Dim dummyFD3 As String = Strings.Left(dummyFD2, InStr(dummyFD2, "p"))
        Dim hnd_w As Integer = FreeFile()

        ' Opening for Append creates the file, which proves the drive is writable before it is
        ' deleted again.
        FileOpen(hnd_w, dummyFD3, OpenMode.Append)
        FileClose(hnd_w)
        chk_ret = ConvFDtoMultiVolume.DeleteFile(dummyFD3)

        ' Only drive A must be empty; other letters pass even if files exist.
        If StrConv(WriteFD, VbStrConv.Uppercase) = "A" And Dir(dummyFD & "\*", FileAttribute.Normal) <> "" Then
            MsgBox("このディスクには既にファイル又はフォルダが存在します。ファイルやフォルダのないディスクを挿入しなおして下さい。処理を中断します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            Return work
        Else
            Return WriteFD
        End If

' Reached only through the error handler set before the write test.
CheckDriveLabel85:
        MsgBox("指定されたドライブ「" & WriteFD & "」にはデータが書き込めません。ディスクを挿入するか、書き込めるドライブを指定しなおしてください。" & vbNewLine & "処理を中断します。")
        ch_ErrorCheckMain.flag_Chudan = 1
        Return work
    End Function
    ''' <summary>
    ''' Returns to FDmenu by closing this form and opening the next one.
    ''' </summary>
    Private Sub backmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackMenu.Click
        ' Blocked during an output run so the form is not closed mid-write.
        If flag_FDout_Clicked = 1 Then Exit Sub

        On Error GoTo Err_Form_Load
        Dim nextForm As String
        nextForm = "FDmenu"
        'ＤＢ初期化
        CommonAccessClass.CloseForm(Me.Name)
        ' The last argument is the OpenArgs string; it is empty here.
        CommonAccessClass.OpenForm(nextForm, "", "", 2, "")

Exit_Form_Load:
        Exit Sub

Err_Form_Load:
        MsgBox(Err.Description)
        Resume Exit_Form_Load
    End Sub
    '----------------------------------------------------------------
    '   機能    作成する請求年月の配列をからめる
    '   使用例  Call MakeMonthsList(HdrDB(), MsDB(), lCountMonth)
    '   備考
    '----------------------------------------------------------------
    Private Sub MakeMonthsList(ByRef strHdrDB() As String, ByRef strMsDB() As String, ByRef lCountMonth As Integer)
        ' Fills the two name arrays and the count in place; with no rows they and the count are
        ' left as passed.
        Dim strSQL As String
        Dim strConnectionString As String
        ' GROUP BY collapses duplicate pairs and DESC puts the newest 計算年月 at index 0.
        strSQL = "SELECT 計算年月, 請求年月 FROM SIMONTHandSEMONTH GROUP BY 計算年月, 請求年月 ORDER BY 計算年月 DESC;"
        strConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        Using cmDiag As New OleDb.OleDbDataAdapter(strSQL, strConnectionString)
            Dim ds As New DataSet()
            cmDiag.Fill(ds, "SIMONTHandSEMONTH")

            Dim dt As DataTable = ds.Tables(0)
            Dim rows As DataRowCollection = dt.Rows
            Dim iRowCount As Integer
            iRowCount = dt.Rows.Count
            ' An empty table leaves lCountMonth unchanged, which the callers start at 0.
            If iRowCount <> 0 Then
                lCountMonth = 0
                ReDim strHdrDB(0 To rows.Count - 1)
                ReDim strMsDB(0 To rows.Count - 1)
                Dim i As Integer
                For i = 0 To dt.Rows.Count - 1
                    ' "2019年05月" gives characters 3 to 4 "19" and 6 to 7 "05", so "khhd1905"; a
                    ' month without a leading zero would shift these positions.
                    strHdrDB(lCountMonth) = "khhd" + Mid(rows(i)("計算年月"), 3, 2) + Mid(rows(i)("計算年月"), 6, 2)
                    strMsDB(lCountMonth) = "khms" + Mid(rows(i)("計算年月"), 3, 2) + Mid(rows(i)("計算年月"), 6, 2)
                    lCountMonth = lCountMonth + 1
                Next
                ' The DataSet is not changed in this method, so Update finds no rows to send.
                Dim cmb As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(cmDiag)
                cmDiag.Update(ds, "SIMONTHandSEMONTH")

            End If
        End Using
    End Sub
    ''' <summary>
    ''' WriteSougou_Old が読む見出し行：出力する行（rds、請求テーブルで確かめたもの）を見出しの表から診療科コード順に
    ''' 読む読み取り器で、最初の行に置いてある。
    ''' </summary>
    Private Function SougouHeaderReader(ByVal hdrdb As String, ByVal rds As DataTable) As OleDb.OleDbDataReader
        ' The returned reader depends on this connection, so it stays open for the caller.
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
        cn.Open()
        Dim cmd As OleDb.OleDbCommand = cn.CreateCommand()
        Dim keys As New List(Of String)
        For Each row As DataRow In rds.Rows
            ' One bracketed group per row, joined with OR, selects the header rows that match any
            ' row in rds.
            keys.Add("(KANJA = ? AND PAPERID = ? AND HOHDL = ? AND KO1HDL = ? AND SIMONTH = ? AND SEMONTH = ?)")
            ' Parameters are added in the same order as the ? marks, since OleDb binds them by
            ' position.
            For Each col As String In New String() {"KANJA", "PAPERID", "HOHDL", "KO1HDL", "SIMONTH", "SEMONTH"}
                cmd.Parameters.AddWithValue("?", row(col))
            Next
        Next
        ' The table name is concatenated because parameters cannot stand for table names.
        cmd.CommandText = "SELECT * FROM " & hdrdb & " WHERE " & String.Join(" OR ", keys) & " ORDER BY SHINRYOCODE,KANJA,PAPERID,HOHDL,ROHDL,KO1HDL,KO2HDL;"
        Dim reader As OleDb.OleDbDataReader = cmd.ExecuteReader()
        ' The reader is advanced here so the caller starts on the first matching row.
        reader.Read()
        Return reader
    End Function
    ''' <summary>
    ''' Produces one bracketed filter clause per (計算年月, バッチ番号) pair, newest month first.
    ''' </summary>
    Private Sub MakeBatchNoList(ByRef BatchNoList() As String)
        Dim strSQL As String
        Dim strConnectionString As String
        Dim i As Integer
        ' A month saved with several batch numbers yields one clause per batch.
        strSQL = "SELECT 計算年月, バッチ番号 FROM SIMONTHandSEMONTH GROUP BY 計算年月, バッチ番号 ORDER BY 計算年月 DESC;"
        strConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        Dim cmDiag As New OleDb.OleDbDataAdapter(strSQL, strConnectionString)
        Try
            Dim ds As New DataSet()
            cmDiag.Fill(ds, "SIMONTHandSEMONTH")

            Dim dt As DataTable = ds.Tables(0)
            Dim rows As DataRowCollection = dt.Rows
            Dim iRowCount As Integer
            iRowCount = dt.Rows.Count
            ' With no rows the caller's one-element empty array is left unchanged.
            If iRowCount <> 0 Then
                i = 0
                ReDim BatchNoList(0 To rows.Count - 1)

                For iRowCount = 0 To dt.Rows.Count - 1
                    ' The clause uses the converted form of 計算年月, not the stored "YYYY年MM月"
                    ' string.
                    BatchNoList(i) = "SIMONTH = " & GetCurrentDate.ConvertSeirekiToWareki(rows(iRowCount)("計算年月"))
                    ' A row with no batch number filters by month only, e.g. "(SIMONTH = …)",
                    ' while batch 3 adds " AND BATCH_NO = '3'".
                    If rows(iRowCount)("バッチ番号") IsNot DBNull.Value Then
                        BatchNoList(i) = BatchNoList(i) & " AND BATCH_NO = '" & rows(iRowCount)("バッチ番号") & "'"
                    End If
                    ' Brackets let the caller join clauses with OR without mixing up AND and OR.
                    BatchNoList(i) = "(" & BatchNoList(i) & ")"
                    i = i + 1
                Next
                Dim cmb As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(cmDiag)
                cmDiag.Update(ds, "SIMONTHandSEMONTH")
            End If
        Finally
            If cmDiag IsNot Nothing Then
                cmDiag.Dispose()
            End If
        End Try

    End Sub
    Private Sub コマンド50_Click()
        On Error GoTo Err_Form_Load
Exit_Form_Load:
        Exit Sub

Err_Form_Load:
        MsgBox(Err.Description)
        Resume Exit_Form_Load
    End Sub

    ''' <summary>
    ''' Hands the current months and header table name to the batchNo form and closes this one.
    ''' </summary>
    Private Sub btnSabun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSabun.Click
        On Error GoTo Er

        Dim SeikyuuNengetsu As String
        Dim KeisanNengetsu As String
        ' Uses the same "YYYY年MM月" format as btnAddMonth_Click so the next form can slice it the
        ' same way.
        If Kmonth.Text >= 10 Then
            KeisanNengetsu = Kyear.Text & "年" & Kmonth.Text & "月"
        Else
            KeisanNengetsu = Kyear.Text & "年0" & Val(Kmonth.Text) & "月"
        End If
        If Smonth.Text >= 10 Then
            SeikyuuNengetsu = Syear.Text & "年" & Smonth.Text & "月"
        Else
            SeikyuuNengetsu = Syear.Text & "年0" & Val(Smonth.Text) & "月"
        End If
        Dim nextForm As String = "batchNo"
        ' Read before CloseForm, while the text boxes are still available.
        Dim KHHDname As String = Me.KhhdName()
        '２．開いているフォームのクロース処理（データベース処理を含む）
        Call CommonAccessClass.CloseForm(Me.Name)
        '３．前方遷移
        Call CommonAccessClass.OpenForm(nextForm, "", "", 2, KeisanNengetsu & "-" & SeikyuuNengetsu & "-" & KHHDname)

Exit_Form_Load:

        Exit Sub
Er:
        MsgBox(Err.Description)
        Resume Exit_Form_Load

    End Sub
    ''' <summary>
    ''' Empties the run's work tables, then drops the header and detail tables of the newest saved
    ''' month when they exist.
    ''' </summary>
    Private Sub DeleteTables()
        Using cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            cn.Open()
            Dim SqlCmd As OleDb.OleDbCommand
            Dim strSql As String

            ' These four tables are cleared by a helper, not through the open connection.
            Call MakeRecordSet.DelTblAllRecEx("ErLogTbl_makeFD2")
            Call MakeRecordSet.DelTblAllRecEx("ch_ErrorLogTbl")
            Call MakeRecordSet.DelTblAllRecEx("BATCHNUM")
            Call MakeRecordSet.DelTblAllRecEx("ch_AllRece")
            Dim lCountMonth As Integer
            Dim HdrDB() As String = Nothing, MsDB() As String = Nothing
            ' Only index 0, the newest 計算年月, is dropped below.
            MakeMonthsList(HdrDB, MsDB, lCountMonth)
            ' With no saved months there is no table name to drop.
            If lCountMonth > 0 Then
                If ImportFromDB.IsTableExist(HdrDB(0)) Then
                    MakeRecordSet.DelTblAllRecEx(HdrDB(0))
                    strSql = "drop table " & HdrDB(0)
                    SqlCmd = cn.CreateCommand
                    SqlCmd.CommandText = strSql
                    SqlCmd.ExecuteNonQuery()
                End If
                If ImportFromDB.IsTableExist(MsDB(0)) Then
                    MakeRecordSet.DelTblAllRecEx(MsDB(0))
                    strSql = "drop table " & MsDB(0)
                    SqlCmd = cn.CreateCommand
                    SqlCmd.CommandText = strSql
                    SqlCmd.ExecuteNonQuery()
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Cleans up the work and month tables through DeleteTables.
    ''' </summary>
    Private Sub Form_Unload(ByVal Cancel As Integer)
        DeleteTables()

    End Sub
    ''' <summary>
    ''' Returns str unchanged when it fits, otherwise keeps both ends around "..." so the result is
    ''' exactly length characters.
    ''' </summary>
    Function shortenPathString(ByVal str As String, ByVal length As Integer) As String
        ' A length of 0 to 3 with a longer str gives just the dots, cut to length.
        If length >= Len(str) Then
            shortenPathString = str
        ElseIf length <= 3 Then
            ' Length 2 gives "..", length 0 gives an empty string.
            shortenPathString = Strings.Left("...", length)
        Else
            ' For length 21 and the 26-character "D:\output\folder\sub\final", (21-3)\2 = 9, so
            ' "D:\output" + "..." + "sub\final" gives 21 characters.
            shortenPathString = Strings.Left(str, (length - 3) \ 2) & "..." & Strings.Right(str, length - 3 - (length - 3) \ 2)
            ' Keeps the result no longer than length.
            shortenPathString = Strings.Left(shortenPathString, length)
        End If
    End Function

End Class
