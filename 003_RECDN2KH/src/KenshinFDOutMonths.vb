' Lets the user register pairs of calculation and billing months in the SIMONTHandSEMONTH table of
' \drs\win3\recdn2kh.mdb. It then turns the imported checkup data into XML files and one zip
' archive per selected recipient. FDout_Click and CreateTokuteiKenshinXMLfiles run the same chain:
' clear kenshin_ErrorLogTbl, choose the intermediate table names, import the month data and
' kenmas, prompt for drive, submission date and send count, call CreateXMLFiles2, let the
' KenshinSelectZip form fill hokenshaListSelectedItems, then zip each selected path. The table
' names are one "kenshin" table when Integrate_ReceDN in drs.ini is 1, and otherwise one per
' registered month through MakeMonthsList. Cancellation travels in the shared flag_Chudan, which
' the run checks after the calls that can set it. Msgbox_done_New ends the run by reporting
' recipients with rows in the error log, and CreateTokuteiKenshinXMLfiles also drops the work
' tables through DeleteTables.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Public Class KenshinFDOutMonths
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads an integer setting through the native cdrs_ini.dll. Every call in this class reads
    ''' section getu, key Integrate_ReceDN of drs.ini with 1 as Def, and a result of 1 selects the
    ''' single "kenshin" table instead of one table per month.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer

    ''' <summary>
    ''' Set to 1 while FDout_Click runs and reset to 0 on each of its return paths. Because the run
    ''' calls Application.DoEvents, a second click on FDout or BackMenu could be handled mid-run, so
    ''' both handlers return at once while this is 1.
    ''' </summary>
    Private flag_FDout_Clicked As Integer
    '-----------------------------------------------------------------------------------
    'レセプトデータXMLファイル作成
    '-----------------------------------------------------------------------------------
    Public Function CreateTokuteiKenshinXMLfiles(ByVal OpenArgs As String) As Integer
        ' Runs the same export as FDout_Click without the status label or re-entry guard, and
        ' takes the file number from OpenArgs instead of deriving it from the billing month. Every
        ' exit, including Return False, yields 0, so the outcome is read from flag_Chudan.
        Dim iRet As Integer
        Dim strDrv As String

        Dim strKenmasDBname As String

        Dim strHokenshaNum As String

        Dim lCountMonth As Integer
        Dim strHdrDB() As String, strMsDB() As String
        Dim lHokenshaCount_En As Integer
        Dim lRet As Integer
        Dim selectZipPathes As Collection
        Dim k As Integer
        Dim list_rs As ArrayList

        Dim objConnect As OleDbConnection
        Dim objCm As OleDbCommand
        Dim objDr As OleDbDataReader
        Dim sql As String

        Dim strFileNum As String

        Dim strSendDay As String
        Dim nSendTimes As Integer
        Dim ret_zip As Integer

        ' OpenArgs reaches CreateXMLFiles2 unchanged as the file number.
        strFileNum = OpenArgs

        Dim sqlView_tbl As String = "QrySIMONTHandSEMONTH"

        Dim Pordernums() As Integer = New Integer() {124, 96}
        list_rs = DBItemListCreate(sqlView_tbl, Pordernums)

        objConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                              "Data Source=\drs\win3\recdn2kh.mdb")
        objConnect.Open()

        sql = "SELECT * FROM SIMONTHandSEMONTH"

        objCm = objConnect.CreateCommand
        objCm.CommandText = sql
        objDr = objCm.ExecuteReader
        ' The registered calculation/billing months are removed before the run starts, unless
        ' MakeMonthsList reads them below (Integrate_ReceDN other than 1).
        If objDr.HasRows And DRSGetProfileInt("drs.ini", "getu", "Integrate_ReceDN", 1) = 1 Then
            Dim strDel As String

            strDel = "DELETE * FROM SIMONTHandSEMONTH"
            Dim objCmd2 As OleDbCommand
            objCmd2 = objConnect.CreateCommand
            objCmd2.CommandText = strDel
            objCmd2.ExecuteNonQuery()
            objCmd2.Dispose()
            lstMonths.Refresh()  ' リストボックス再描画
        End If

        objDr.Close()
        objCm.Dispose()
        objConnect.Close()
        objConnect.Dispose()

        ChangeDirToWin3()

        ' Clears the shared cancel flag so a cancel from an earlier run does not end this one;
        ' GetDriveName2 and the import and month routines may set it to 1.
        flag_Chudan = 0

        objConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source=\drs\win3\recdn2kh.mdb")
        objConnect.Open()

        ' Old check results are removed first so Msgbox_done_New reports only errors logged by
        ' this run.
        sql = "DELETE * FROM kenshin_ErrorLogTbl"

        objCm = objConnect.CreateCommand
        objCm.CommandText = sql
        objCm.ExecuteNonQuery()
        objCm.Dispose()

        objConnect.CreateCommand()
        ' Dispose also closes the connection opened above.
        objConnect.Dispose()

        System.Windows.Forms.Application.DoEvents()

        ' kenshin, khhd をインポート
        ' ※エラーログ保存用の表および「提出先」と「KENBAN」のリレーション表はインポートしない

        Call ChangeDirToWin3()   ' カレントディレクトリをwin3に移動
        lRet = DRSGetProfileInt("drs.ini", "getu", "Integrate_ReceDN", 1)

        ' With Integrate_ReceDN = 1 a single table named "kenshin" is imported and lCountMonth is
        ' 1. strMsDB gets two slots, and only the first is filled.
        If (lRet = 1) Then
            ReDim strHdrDB(1)
            ReDim strMsDB(1)
            strMsDB(0) = "kenshin"
            lCountMonth = 1
        Else
            ' Otherwise the names come from the registered months, for example 2008年04月 gives
            ' kenshin0804.
            Call MakeMonthsList(strHdrDB, strMsDB, lCountMonth)
            If (flag_Chudan = 1) Then
                Exit Function
            End If
        End If

        iRet = kenshin_ImportDbfForMonths(strMsDB, lCountMonth)
        strKenmasDBname = strMsDB(0) ' DB#1を使用してkenmasへインポート

        If flag_Chudan = 1 Then
            '中断
            Exit Function
        End If

        ' A result of 0 from either import means its source could not be opened. The run then
        ' skips XML and zip creation but still clears the work tables and shows the completion
        ' message.
        If (iRet = 0) Then
            Call kenshin_MsgBox("中間ファイルを開けません。MsDBname = " & strKenmasDBname & ", ret = " & CStr(iRet))
        Else
            iRet = kenshin_ImportKenmasDbf()
            If flag_Chudan = 1 Then
                '中断
                Exit Function
            End If

            If (iRet = 0) Then
                Call kenshin_MsgBox("kenmas.dbfを開けません。ret = " & CStr(iRet))
            Else
                ' The letter is joined with ":\" below, so "C" becomes C:\ as the output root. An
                ' empty answer, which InputBox also returns on Cancel, stops the run.
                strDrv = InputBox("drsフォルダのあるドライブをアルファベット指定して下さい" & vbCr & "(例：　C）", "drsフォルダのあるドライブの指定", "C")
                If (strDrv = "") Then
                    MsgBox("処理を中止します。")
                    flag_Chudan = 1 '中断
                    Return False
                End If

                Application.DoEvents()   ' CPUに処理を譲る

                InitXMLDoc()

                ' When date_check is ticked the user may replace the submission date, an
                ' eight-digit yyyyMMdd string that defaults to today.
                If date_check.Checked Then
                    strSendDay = InputBox("データ提出年月日を指定して下さい" & vbCr & "(例：　20080401）", "データ提出年月日の指定", Date.Today.ToString("yyyyMMdd"))
                Else
                    strSendDay = Date.Today.ToString("yyyyMMdd")
                End If

                If (strSendDay = "") Then
                    MsgBox("処理を中止します。")
                    flag_Chudan = 1 '中断
                    Return False
                End If

                strHokenshaNum = InputBox("本日何回目の送信かを指定して下さい" & vbCr & "(例：　1）", "送信回数の指定", "1")
                If (strHokenshaNum = "") Then
                    MsgBox("処理を中止します。")
                    flag_Chudan = 1 '中断
                    Return False
                End If

                ' The prompt asks for a one-based count, but CreateXMLFiles2 receives it
                ' zero-based: "1" gives 0, "3" gives 2, and text Val cannot read gives -1.
                nSendTimes = Val(strHokenshaNum) - 1
                lHokenshaCount_En = CreateXMLFiles2(strKenmasDBname, strDrv & ":\", strSendDay, nSendTimes, strFileNum)

                ' -1 marks a failure in CreateXMLFiles2. The run stops here without DeleteTables
                ' or the completion message.
                If (lHokenshaCount_En = -1) Then
                    MsgBox("特定健診XMLファイルを作成中にエラーが発生したので処理を中断します")
                    flag_Chudan = 1 '中断
                    Exit Function
                End If

                System.Windows.Forms.Application.DoEvents()   ' CPUに処理を譲る

                Dim formName As String = "KenshinSelectZip"
                ' The code after this reads hokenshaListSelectedItems as the form's result.
                ' Nothing ends the run without zipping, clearing tables or a completion message.
                OpenForm(formName, "", "", 0, "")

                If hokenshaListSelectedItems Is Nothing Then
                    Exit Function
                End If

                selectZipPathes = MakeKenshinPathArray()

                ' Collection indexes start at 1, and the k-th zip path is paired with the k-th
                ' selected item, so the two lists must be in the same order. A drive is asked for
                ' each item, and a cancelled prompt sets flag_Chudan, which ends the run before
                ' that archive is made.
                For k = 1 To selectZipPathes.Count
                    strDrv = GetDriveName2(hokenshaListSelectedItems(k))
                    If flag_Chudan = 1 Then
                        '中断
                        Exit Function
                    End If

                    ret_zip = MakeKenshinZipArchive(strDrv & ":\", selectZipPathes(k))
                    ' A failed archive only shows KenshinMessage with its path, and the loop
                    ' continues with the next one.
                    If ret_zip = -1 Then
                        formName = "KenshinMessage"
                        OpenForm(formName, "", "", 0, selectZipPathes(k))
                    End If
                Next

                System.Windows.Forms.Application.DoEvents()   ' CPUに処理を譲る
            End If
        End If

        ' Reached after success and after either import failure, so the work tables are removed in
        ' every case that gets this far.
        DeleteTables()

        Call Msgbox_done_New()
        System.Windows.Forms.Application.DoEvents()   ' CPUに処理を譲る

    End Function
    ''' <summary>
    ''' Empties SIMONTHandSEMONTH each time the form loads, so the month list starts empty. Unlike
    ''' CreateTokuteiKenshinXMLfiles, this handler does not read Integrate_ReceDN first.
    ''' </summary>
    Private Sub KenshinFDOutMonths_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sqlView_tbl As String = "QrySIMONTHandSEMONTH"

        Dim Pordernums() As Integer = New Integer() {124, 96}
        Dim list_rs As ArrayList
        Dim sql As String

        list_rs = DBItemListCreate(sqlView_tbl, Pordernums)

        Dim objConnect As OleDbConnection
        Dim objCm As OleDbCommand
        Dim objDr As OleDbDataReader

        objConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                             "Data Source=\drs\win3\recdn2kh.mdb")
        objConnect.Open()

        sql = "SELECT * FROM SIMONTHandSEMONTH"

        objCm = objConnect.CreateCommand
        objCm.CommandText = sql
        objDr = objCm.ExecuteReader
        If objDr.HasRows Then
            Dim strDel As String

            strDel = "DELETE * FROM SIMONTHandSEMONTH"
            Dim objCmd2 As OleDbCommand
            objCmd2 = objConnect.CreateCommand
            objCmd2.CommandText = strDel
            objCmd2.ExecuteNonQuery()
            objCmd2.Dispose()
            lstMonths.Refresh()  ' リストボックス再描画
        End If

        objDr.Close()
        objCm.Dispose()
        objConnect.Close()
        objConnect.Dispose()
        ChangeDirToWin3()

    End Sub
    ' 2008/04/24 追加
    ' 2008/04/28 作成
    Private Function Msgbox_done() As Integer

        ' Looks for receErrorlog.txt in the current directory, so the result depends on
        ' ChangeDirToWin3 having run. When the file is found, its path is shown and it is opened
        ' in Notepad with a normal focused window (style 1). Returns 1.
        If Dir("receErrorlog.txt") <> "" Then
            MsgBox("書き込みが終了しました。" & Chr(13) & Chr(10) & "エラーが検出されました。恐れ入りますが、修正の上再度書き込みをお願いいたします。" & Chr(13) & Chr(10) & "エラーログファイルは " & CurDir() & "\receErrorlog.txtです。")
            Shell("notepad " & CurDir() & "\receErrorlog.txt", 1)
        Else
            MsgBox("書き込みが無事終了しました。")
        End If

        Return 1

    End Function

    '-----------------------------------------------------------------
    '   チェックエラー情報をkenshin_ErrorLogTblから読み出すように
    '-----------------------------------------------------------------
    Private Function Msgbox_done_New() As Integer
        ' Queries kenshin_ErrorLogTbl once per selected recipient number and sets flagMsg when any
        ' of them has a row. When flagMsg is set KenshinReportView is shown; otherwise a plain
        ' completion message appears. hokenshaListSelectedItems must be set, since Count is read
        ' on it directly.
        Dim objCm As OleDbCommand
        Dim objDr As OleDbDataReader
        Dim sql As String

        Dim objConnect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                              "Data Source=\drs\win3\recdn2kh.mdb")
        objConnect.Open()

        Dim msg As String = "提出先番号 = "
        Dim flagMsg As Boolean = False

        If hokenshaListSelectedItems.Count > 0 Then
            Dim item As Object
            For Each item In hokenshaListSelectedItems
                sql = "SELECT * FROM kenshin_ErrorLogTbl WHERE 提出先番号 = ?"
                objCm = objConnect.CreateCommand
                objCm.CommandText = sql
                ' OleDb fills the ? placeholder by position; the @ name plays no part in matching.
                objCm.Parameters.AddWithValue("@提出先番号", CStr(item))
                objDr = objCm.ExecuteReader
                If objDr.HasRows Then
                    ' 提出先番号が登録されているとき
                    msg = msg & "'" & item & "' OR 提出先番号 = "
                    flagMsg = True
                End If
            Next
            objDr.Close()
            objCm.Dispose()
            objConnect.Close()
            objConnect.Dispose()
        End If

        If flagMsg Then ' 保険者との間で誤りがあるとき
            ' The handler is installed only here, so it covers opening the report and not the
            ' queries above. After an error the function returns 0 through exit_function instead
            ' of 1.
            On Error GoTo error_catch
            Dim reporttitle As String = "kenshin_ErrorLogRpt"
            Dim report As New KenshinReportView
            report.Show()
            MsgBox("書き込みが終了しました。" & Chr(13) & Chr(10) & _
                "レセ電算請求データ出力時にエラーが検出されました。レポート「XML作成時のチェック結果表示」に表示しています。")
        Else
            MsgBox("書き込みが無事終了しました。")
        End If

        Msgbox_done_New = 1
        Exit Function
exit_function:
        Exit Function
error_catch:
        MsgBox(Err.Description)
        Resume exit_function
    End Function

    Private Sub btnAddMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMonth.Click
        ' Only 1 to 12 is accepted; Val reads an empty or non-numeric box as 0.
        If Val(Kmonth.Text) < 1 Or 12 < Val(Kmonth.Text) Then
            MsgBox("計算月が" & Kmonth.Text & "になっています。" & Chr(13) & "計算月には、1～12のいずれかを入力してください。")
            Exit Sub
        End If
        If Val(Smonth.Text) < 1 Or 12 < Val(Smonth.Text) Then
            MsgBox("請求月が" & Smonth.Text & "になっています。" & Chr(13) & "請求月には、1～12のいずれかを入力してください。")
            Exit Sub
        End If

        Dim syoukyuStr As String
        Dim keisanStr As String

        ' Months below 10 get a leading zero so the stored text has the fixed positions
        ' MakeMonthsList reads. For example, year "2008" and month "4" (or "04") give "2008年04月".
        If (CDbl(Kmonth.Text) >= 10) Then
            keisanStr = Kyear.Text & "年" & Kmonth.Text & "月"
        Else
            keisanStr = Kyear.Text & "年0" & Val(Kmonth.Text) & "月"
        End If

        If (CDbl(Smonth.Text) >= 10) Then
            syoukyuStr = Syear.Text & "年" & Smonth.Text & "月"
        Else
            syoukyuStr = Syear.Text & "年0" & Val(Smonth.Text) & "月"
        End If

        ' The Using block disposes the manager on every exit, including the duplicate-month Exit
        ' Sub below.
        Using mgr As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Dim connection As OleDbConnection = mgr.GetConnection()
            Dim objCm As OleDbCommand
            Dim sql As String

            ' Only the calculation month is checked for duplicates, so several rows may share one
            ' billing month.
            sql = "SELECT * FROM SIMONTHandSEMONTH WHERE 計算年月 = ?;"
            objCm = connection.CreateCommand
            objCm.CommandText = sql
            objCm.Parameters.AddWithValue("@計算年月", keisanStr)
            Dim objDr As OleDbDataReader = objCm.ExecuteReader

            If objDr.HasRows Then
                ' 計算年月が既に登録済みのとき
                MsgBox("計算年月" & keisanStr & "は、既にリストボックスの中にあります。")
                Exit Sub
            End If

            objDr.Close()
            objCm.Dispose()

            Dim table As DataTable = mgr.OpenDataTable("SIMONTHandSEMONTH")

            Dim newRecord As DataRow = table.NewRow()
            newRecord.Item("計算年月") = keisanStr
            newRecord.Item("請求年月") = syoukyuStr
            table.Rows.Add(newRecord)

            mgr.UpdateDataTable(table)

            objCm.Dispose()
            connection.Close()
            connection.Dispose()

        End Using

        ' The list is rebuilt from the query after the insert so it shows the new row.
        lstMonths.DataSource = DBItemListCreate("QrySIMONTHandSEMONTH", _
            New Integer() {86, 96, 37})
        lstMonths.DisplayMember = "DisplayData"
        lstMonths.ValueMember = "ListData1"

        ' 2008/02/16 追加
        Smonth.Enabled = False
        ' With both billing fields locked after the first row, every later row stores the same
        ' billing month. FDout_Click reads that month from Smonth and Syear for the file number,
        ' and btnDeleteMonth_Click unlocks the fields when the last row goes.
        Syear.Enabled = False
        ' 追加ここまで

    End Sub

    Private Sub btnDeleteMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteMonth.Click
        Dim idx As Integer    ' リストボックスのindex
        Dim intLbCount As Integer ' リストボックスのINDEX上限

        Dim sql As String
        Dim constr As String
        ' データテーブルを取り扱うのに役立つコレクション
        Dim dataColumnCol As DataColumnCollection
        Dim dataRowCol As DataRowCollection
        ' データテーブルに取り扱うメンバ変数の宣言
        Dim dataAdapter As OleDbDataAdapter
        Dim dataSet As DataSet
        Dim dataTable As DataTable
        ' 更新処理のためのオブジェクトの宣言
        Dim cmdBuilder As OleDbCommandBuilder

        sql = "SELECT * FROM SIMONTHandSEMONTH"
        constr = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source=\drs\win3\recdn2kh.mdb"

        ' データアダプタの作成（接続文字列とSELECT文を渡す）
        dataAdapter = New OleDbDataAdapter(sql, constr)
        ' データセットの作成
        dataSet = New DataSet()
        ' Fill関数により、データセットの充填。充填される場所はSIMONTH～
        dataAdapter.Fill(dataSet, "SIMONTHandSEMONTH")
        ' テーブルオブジェクトの参照の取得
        dataTable = dataSet.Tables(0)
        ' カラムとレコード変数を設定する
        dataColumnCol = dataTable.Columns
        dataRowCol = dataTable.Rows

        ' The list index is used as the row position in the filled table, so the list and the
        ' table must order rows the same way. With no selection (-1) nothing is deleted, and the
        ' Update below has nothing to write.
        idx = Me.lstMonths.SelectedIndex
        intLbCount = Me.lstMonths.Items.Count

        ' 一つも選択されていない時は-1になる
        If idx <> -1 Then
            If intLbCount > 0 Then
                ' 全部消されるとき

                ' 2008/02/16 追加
                If (intLbCount = 1) Then
                    Smonth.Enabled = True
                    Syear.Enabled = True
                End If
                ' 追加ここまで

                ' 選択された行を削除する

                dataRowCol.Item(idx).Delete()
            End If
        End If
        ' The command builder derives the DELETE from the SELECT above. That requires
        ' SIMONTHandSEMONTH to have a primary key or unique column.
        cmdBuilder = New OleDbCommandBuilder(dataAdapter)
        dataAdapter.Update(dataSet, "SIMONTHandSEMONTH")
        ' 一覧も表の中身に合わせる（リストに追加と同じ）
        lstMonths.DataSource = DBItemListCreate("QrySIMONTHandSEMONTH", New Integer() {86, 96, 37})

    End Sub

    ' 2008/04/17 エラーログは出力し続けることになった
    ' 2008/04/17 追加
    Private Sub FDout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FDout.Click
        ' Interactive form of the export. It reports progress in label_status and requires at
        ' least one registered month before starting. Unlike CreateTokuteiKenshinXMLfiles, it
        ' neither empties the month table at the start nor calls DeleteTables at the end.
        Dim iRet As Integer

        Dim strKenmasDBname As String

        Dim strHokenshaNum As String
        Dim lCountMonth As Integer
        Dim strHdrDB() As String, strMsDB() As String
        Dim lHokenshaCount_En As Integer
        Dim lRet As Integer
        Dim selectZipPathes As Collection
        Dim k As Integer

        Dim objConnect As OleDbConnection
        Dim objCm As OleDbCommand
        Dim sql As String

        Dim strFileNum As String

        Dim strSendDay As String
        Dim nSendTimes As Integer
        Dim strDrv As String
        Dim ret_zip As Integer

        If flag_FDout_Clicked = 1 Then
            Exit Sub
        Else
            flag_FDout_Clicked = 1
        End If

        flag_Chudan = 0
        ' This check applies even when Integrate_ReceDN is 1, where the registered months are not
        ' used for table names.
        If lstMonths.Items.Count = 0 Then
            MsgBox("リストボックスに、計算年月・請求年月を登録してください。" _
                    & vbCr & vbCr & "「" & btnAddMonth.Text & "」ボタンで計算年月・請求年月を登録できます。")
            flag_FDout_Clicked = 0
            Atoshimatsu() '（エラーlog書き込み＆前月度最終処理日付更新）　2008/04/21 追加更新
            Exit Sub    ' 2008/04/18 追加
        End If

        objConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                              "Data Source=\drs\win3\recdn2kh.mdb")
        objConnect.Open()

        sql = "DELETE * FROM kenshin_ErrorLogTbl"

        objCm = objConnect.CreateCommand
        objCm.CommandText = sql
        objCm.ExecuteNonQuery()
        objCm.Dispose()

        objConnect.CreateCommand()
        objConnect.Dispose()

        ' kenshin, khhd をインポート
        ' ※エラーログ保存用の表および「提出先」と「KENBAN」のリレーション表はインポートしない
        label_status.ForeColor = Color.Black
        label_status.Text = "データベースをインポートしています…"
        System.Windows.Forms.Application.DoEvents()   ' CPUに処理を譲る
        ChangeDirToWin3()   ' カレントディレクトリをwin3に移動

        lRet = DRSGetProfileInt("drs.ini", "getu", "Integrate_ReceDN", 1)

        If lRet = 1 Then
            ReDim strHdrDB(1)
            ReDim strMsDB(1)
            strMsDB(0) = "kenshin"
            lCountMonth = 1
        Else
            Call MakeMonthsList(strHdrDB, strMsDB, lCountMonth)

            If flag_Chudan = 1 Then
                flag_FDout_Clicked = 0
                label_status.Text = "中断"
                Exit Sub
            End If
        End If

        iRet = kenshin_ImportDbfForMonths(strMsDB, lCountMonth)
        strKenmasDBname = strMsDB(0)

        If flag_Chudan = 1 Then
            '中断
            flag_FDout_Clicked = 0
            label_status.Text = "中断"
            Exit Sub
        End If

        If (iRet = 0) Then
            Call kenshin_MsgBox("中間ファイルを開けません。MsDBname = " & strKenmasDBname & ", ret = " & CStr(iRet))
        Else
            iRet = kenshin_ImportKenmasDbf()
            If flag_Chudan = 1 Then
                '中断
                flag_FDout_Clicked = 0
                label_status.Text = "中断"
                Exit Sub
            End If

            If (iRet = 0) Then
                Call kenshin_MsgBox("kenmas.dbfを開けません。ret = " & CStr(iRet))
            Else
                strDrv = InputBox("drsフォルダのあるドライブをアルファベット指定して下さい" & vbCr & "(例：　C）", "drsフォルダのあるドライブの指定", "C")
                If (strDrv = "") Then
                    MsgBox("処理を中止します。")
                    flag_Chudan = 1 '中断
                    flag_FDout_Clicked = 0
                    label_status.Text = "中断"
                    Exit Sub
                End If

                ' The file number is "4", the billing year minus 1988, then the two-digit billing
                ' month. Arithmetic binds tighter than &, so Syear 2008 with Smonth 4 gives "4" &
                ' 20 & "04" = 42004, and Smonth 11 gives 42011. Padding looks at text length, so
                ' "04" is kept as typed.
                If 2 = Len(Smonth.Text) Then
                    strFileNum = "4" & Val(Syear.Text) - 1988 & Smonth.Text
                Else
                    strFileNum = "4" & Val(Syear.Text) - 1988 & "0" & Smonth.Text
                End If

                label_status.Text = "XMLファイルに出力中…"
                System.Windows.Forms.Application.DoEvents()   ' CPUに処理を譲る
                InitXMLDoc()

                If date_check.Checked Then
                    strSendDay = InputBox("データ提出年月日を指定して下さい" & vbCr & "(例：　20080401）", "データ提出年月日の指定", Date.Today.ToString("yyyyMMdd"))
                Else
                    strSendDay = Date.Today.ToString("yyyyMMdd")
                End If

                If (strSendDay = "") Then
                    MsgBox("処理を中止します。")
                    flag_Chudan = 1 '中断
                    flag_FDout_Clicked = 0
                    label_status.Text = "中断"
                    Exit Sub
                End If

                strHokenshaNum = InputBox("本日何回目の送信かを指定して下さい" & vbCr & "(例：　1）", "送信回数の指定", "1")
                If (strHokenshaNum = "") Then
                    MsgBox("処理を中止します。")
                    flag_Chudan = 1 '中断
                    flag_FDout_Clicked = 0
                    label_status.Text = "中断"
                    Exit Sub
                End If

                nSendTimes = Val(strHokenshaNum) - 1
                lHokenshaCount_En = CreateXMLFiles2(strKenmasDBname, strDrv & ":\", strSendDay, nSendTimes, strFileNum)

                If lHokenshaCount_En = -1 Then
                    MsgBox("特定健診XMLファイルを作成中にエラーが発生したので処理を中断します")
                    flag_Chudan = 1 '中断
                    flag_FDout_Clicked = 0
                    label_status.Text = "中断"
                    Exit Sub
                End If

                System.Windows.Forms.Application.DoEvents()   ' CPUに処理を譲る

                Dim formName As String = "KenshinSelectZip"
                OpenForm(formName, "", "", 0, "")

                If hokenshaListSelectedItems Is Nothing Then
                    flag_FDout_Clicked = 0
                    label_status.Text = "キャンセル"
                    Exit Sub
                End If

                selectZipPathes = MakeKenshinPathArray()

                For k = 1 To selectZipPathes.Count
                    strDrv = GetDriveName2(hokenshaListSelectedItems(k))
                    If flag_Chudan = 1 Then
                        flag_FDout_Clicked = 0
                        Exit Sub
                    End If

                    ret_zip = MakeKenshinZipArchive(strDrv & ":\", selectZipPathes(k))
                    If ret_zip = -1 Then
                        formName = "KenshinMessage"
                        OpenForm(formName, "", "", 0, selectZipPathes(k))
                    End If
                Next

                label_status.Text = "終了"
                System.Windows.Forms.Application.DoEvents()   ' CPUに処理を譲る

                flag_FDout_Clicked = 0
            End If
        End If

        Call Msgbox_done_New()
        System.Windows.Forms.Application.DoEvents()   ' CPUに処理を譲る

        flag_FDout_Clicked = 0

    End Sub
    Private Function KhhdName() As String
        ' Builds "khhd", the last two characters of Kyear and the month padded to two digits:
        ' Kyear 2008 with Kmonth 4 gives khhd0804, and Kmonth 11 gives khhd0811. Kyear needs at
        ' least two characters, or Substring throws.
        Dim KhhdStr As String
        If 2 = Len(Kmonth.Text) Then
            KhhdStr = "khhd" & Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) & Kmonth.Text
        Else
            KhhdStr = "khhd" & Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) & "0" & Kmonth.Text
        End If
        Return KhhdStr
    End Function
    Private Function KhmsName() As String
        ' Same rule with the prefix kenshin, for example kenshin0804, which matches the names
        ' MakeMonthsList builds from stored months.
        Dim KhmsStr As String
        If 2 = Len(Kmonth.Text) Then
            KhmsStr = "kenshin" & Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) & Kmonth.Text
        Else
            KhmsStr = "kenshin" & Kyear.Text.Substring(Len(Kyear.Text) - 2, 2) & "0" & Kmonth.Text
        End If
        Return KhmsStr
    End Function

    Private Function GetDriveName2(ByVal hobanstr As String) As String
        ' Asks for the output drive of one recipient. An empty answer, including Cancel, sets
        ' flag_Chudan and returns Nothing, and the zip loop checks flag_Chudan before using the
        ' drive.
        Dim myStr As String

        myStr = InputBox("保険者(" & hobanstr & ")のデータ出力先ドライブをアルファベット指定して下さい" _
                    & vbCr & "(例：　C）", "ドライブの指定", "C")
        If (myStr = "") Then
            MsgBox("処理を中止します。")
            flag_Chudan = 1 '中断
            Return Nothing
        End If

        Return myStr
    End Function

    Private Sub backmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackMenu.Click
        ' Ignored while an export is running. Otherwise this form is closed by name and FDmenu is
        ' opened, with any error shown in a message box.
        Dim formName As String

        If flag_FDout_Clicked = 1 Then
            Exit Sub
        End If

        On Error GoTo error_catch
        formName = "FDmenu"
        CloseForm(Me.Name)
        OpenForm(formName, , , 2)
exit_sub:
        Exit Sub

error_catch:
        MsgBox(Err.Description)
        Resume exit_sub
    End Sub

    'データベースに登録してあるSimonthとSemonthから請求月リストを作って返す
    ' 2008/02/10 新規
    Private Sub MakeMonthsList(ByRef strHdrDB() As String, ByRef strMsDB() As String, ByRef lCountMonth As Integer)
        ' Builds one intermediate table name per query row, in the order the rows are returned;
        ' strHdrDB is left untouched. With no rows, strMsDB and lCountMonth keep whatever the
        ' caller passed.
        Dim sql As String = "SELECT * FROM QrySIMONTHandSEMONTH"
        Dim constr As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source=\drs\win3\recdn2kh.mdb"
        Dim dataAdapter As New OleDbDataAdapter(sql, constr)
        Dim dataSet As New DataSet()
        dataAdapter.Fill(dataSet, "QrySIMONTHandSEMONTH")
        Dim dataTable As DataTable = dataSet.Tables(0)
        Dim dataRowCol As DataRowCollection = dataTable.Rows

        ' 新規処理 2008/02/29-03/01
        If (dataTable.Rows.Count <> 0) Then
            Dim ib As Integer
            lCountMonth = 0
            ReDim strMsDB(dataTable.Rows.Count - 1)
            For ib = 0 To dataTable.Rows.Count - 1
                ' btnAddMonth_Click stores 計算年月 as yyyy年MM月, so characters 3-4 hold the short year
                ' and 6-7 the month: 2008年04月 gives kenshin0804.
                strMsDB(lCountMonth) = "kenshin" & _
                    Mid(dataRowCol(ib).Item("計算年月"), 3, 2) & _
                    Mid(dataRowCol(ib).Item("計算年月"), 6, 2)
                lCountMonth += 1
            Next
        End If
        ' 新規処理ここまで
        Dim cmdBuilder As New OleDbCommandBuilder(dataAdapter)
        dataAdapter.Update(dataSet, "QrySIMONTHandSEMONTH")
    End Sub

    ' 2008/10/20 追加
    Private Sub DeleteTables()
        ' Clears the error log, then empties and drops the first month's table and kenmas when
        ' they exist.
        Call DelTblAllRecEx("kenshin_ErrorLogTbl")

        Dim nCount As Integer
        Dim strMsDB() As String, strHdrDB() As String
        ' Only the first name is dropped, and only while the month table still has rows. When
        ' Integrate_ReceDN is 1, CreateTokuteiKenshinXMLfiles deleted those rows at its start, so
        ' nCount stays 0 and this step is skipped.
        Call MakeMonthsList(strHdrDB, strMsDB, nCount)
        If nCount > 0 Then
            If IsTableExist(strMsDB(0)) Then
                Call DelTblAllRecEx(strMsDB(0)) ' テーブル内にレコードが1,000,000件以上入っていると速度が低下した
                ' Errors from opening the connection or running the DROP are ignored from here to
                ' On Error GoTo 0, so a failing drop does not stop the rest of the cleanup.
                On Error Resume Next
                Dim objConnect As OleDbConnection
                objConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                                      "Data Source=\drs\win3\recdn2kh.mdb")
                objConnect.Open()
                Dim sqlDrop As String
                sqlDrop = "DROP TABLE " & strMsDB(0)
                Dim cmDrop As OleDbCommand
                cmDrop = objConnect.CreateCommand
                cmDrop.CommandText = sqlDrop
                cmDrop.ExecuteNonQuery()
                cmDrop.Dispose()
                objConnect.CreateCommand()
                objConnect.Dispose()
                On Error GoTo 0
            End If

        End If

        If IsTableExist("kenmas") Then
            Call DelTblAllRecEx("kenmas") ' テーブル内にレコードが1,000,000件入っていると速度が低下した

            On Error Resume Next
            Dim objConnect As OleDbConnection
            objConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                                  "Data Source=\drs\win3\recdn2kh.mdb")
            objConnect.Open()
            Dim sqlDrop As String
            sqlDrop = "DROP TABLE kenmas"
            Dim cmDrop As OleDbCommand
            cmDrop = objConnect.CreateCommand
            cmDrop.CommandText = sqlDrop
            cmDrop.ExecuteNonQuery()
            cmDrop.Dispose()
            objConnect.CreateCommand()
            objConnect.Dispose()
            On Error GoTo 0
        End If

    End Sub

    ' 2008/10/20 追加
    Private Sub Form_Unload(ByVal Cancel As Integer)
        ' Drops the work tables through DeleteTables. Cancel is not read, and the method has no
        ' Handles clause.
        Call DeleteTables()

    End Sub

End Class
