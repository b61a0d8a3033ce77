''' <summary>
''' A form where the user registers pairs of calculation month and billing month in the Access table
''' SIMONTHandSEMONTH, sees them through the query QrySIMONTHandSEMONTH in lstMonths, and then runs
''' the export. On load, any rows left in the table are deleted, so each session starts with an
''' empty list; the add and delete buttons edit the table and rebuild the list from the query. The
''' export button clears kenshin_ErrorLogTbl and turns the registered months into file names with
''' MakeMonthsList. It then imports them, asks for drive, date and send count, builds the XML, lets
''' the user pick insurers, zips one archive per path and reports errors through Msgbox_done_New.
''' flag_FDout_Clicked stops a second export from starting and blocks the back button while a run is
''' active, and ch_ErrorCheckMain.flag_Chudan carries abort requests between the steps.
''' </summary>
Public Class ShidouFDOutMonths

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "メンバー変数"
    ''' <summary>
    ''' 1 while FDout_Click is running and 0 otherwise. FDout_Click and backmenu_Click both return
    ''' at once while it is 1.
    ''' </summary>
    Dim flag_FDout_Clicked As Integer
#End Region

    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias _
                "DRS_GetProfileInt" _
                (ByVal FileName As String, ByVal AppName As String, _
                ByVal KeyName As String, ByVal Def As Integer) As Integer

    ''' <summary>
    ''' The list is bound to the query first. If the table has any rows they are then all deleted
    ''' and the list is unbound, so the form opens with nothing registered.
    ''' </summary>
    Private Sub ShidouFDOutMonths_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sqlcmd As OleDb.OleDbCommand
        Dim sel_con As OleDb.OleDbConnection
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim colWidths(1) As Integer
        Dim QueryName As String
        Dim us As ArrayList
        Dim sqlcmd2 As OleDb.OleDbCommand

        colWidths(0) = 124
        colWidths(1) = 96
        QueryName = "QrySIMONTHandSEMONTH"
        us = CommonAccessClass.DBItemListCreate(QueryName, colWidths)
        ' An empty query result leaves DataSource unset rather than binding an empty list.
        If us.Count <> 0 Then
            'データバインド　込み込み
            lstMonths.DataSource = us
            lstMonths.DisplayMember = "DisplayData"
            lstMonths.ValueMember = "ListData1"
        End If

        ' ミニマム主義が正しいかどうかは分からないけど
        ' アクセスからSIMONTHandSEMONTHテーブルを削除
        sel_con = New OleDb.OleDbConnection _
                ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
        sel_con.Open()
        sqlstr = "SELECT * FROM SIMONTHandSEMONTH"
        sqlcmd = sel_con.CreateCommand()
        sqlcmd.CommandText = sqlstr
        myReader = sqlcmd.ExecuteReader()
        If myReader.HasRows Then
            sqlstr = "DELETE * FROM SIMONTHandSEMONTH"
            sqlcmd2 = sel_con.CreateCommand()
            sqlcmd2.CommandText = sqlstr
            sqlcmd2.ExecuteNonQuery()
            sqlcmd2.Dispose()
            ' Unbinding prevents the list from still showing the rows that were just deleted.
            lstMonths.DataSource = Nothing
            lstMonths.Refresh()
        End If
        myReader.Close()
        sqlcmd.Dispose()
        sel_con.Close()
        sel_con.Dispose()

        ImportFromDB.ChangeDirToWin3()

    End Sub

    Private Function Msgbox_done() As Integer
        If Dir("receErrorlog.txt") <> "" Then
            MsgBox("書き込みが終了しました。" & vbCrLf & _
                "エラーが検出されました。恐れ入りますが、修正の上再度書き込みをお願いいたします。" & vbCrLf & _
                "エラーログファイルは " & CurDir() & "\receErrorlog.txtです。")
            Dim RetVal As Object
            RetVal = Shell("notepad " & CurDir() & "\receErrorlog.txt", AppWinStyle.NormalFocus)
        Else
            MsgBox("書き込みが無事終了しました。")
        End If
        Msgbox_done = 1
    End Function

    ''' <summary>
    ''' Builds a report filter from the selected insurer numbers that have rows in
    ''' kenshin_ErrorLogTbl. If there is at least one, it opens kenshin_ErrorLogRpt with that
    ''' filter; otherwise it reports success. It returns 1 on the normal path.
    ''' </summary>
    Private Function Msgbox_done_New() As Integer
        Dim Co As OleDb.OleDbConnection
        Dim Command As OleDb.OleDbCommand
        Dim dsReader As OleDb.OleDbDataReader
        Dim errorFLAG As Boolean
        Dim strSql As String
        Dim strWhere As String = "提出先番号 = "
        Dim item As Object

        Co = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
        Co.Open()

        For Each item In kenshin2.hokenshaListSelectedItems
            strSql = "SELECT * FROM kenshin_ErrorLogTbl WHERE 提出先番号 = ?"
            Command = Co.CreateCommand
            Command.CommandText = strSql
            Command.Parameters.AddWithValue("@提出先番号", item & "")
            dsReader = Command.ExecuteReader()
            If dsReader.HasRows Then
                ' Numbers are quoted with single quotes doubled. With errors for 0123 and 4567,
                ' strWhere becomes 提出先番号 = '0123' OR 提出先番号 = '4567' OR 提出先番号 = and is trimmed
                ' later.
                strWhere &= "'" & Replace(item & "", "'", "''") & "' OR 提出先番号 = "
                errorFLAG = True
            End If
        Next
        ' The null-conditional calls cover the case where no items were selected, so the loop
        ' never ran and both variables stay Nothing.
        dsReader?.Close()
        Command?.Dispose()
        Co.Close()
        Co.Dispose()

        If errorFLAG Then
            ' From here on, an error shows Err.Description and leaves through Exit_Here before the
            ' return value is set, so the function then returns 0 instead of 1.
            On Error GoTo Datasource_err

            Dim orptName As String
            orptName = "kenshin_ErrorLogRpt"
            ' errorFLAG guarantees at least one append, so cutting off the trailing connector
            ' leaves a complete filter ending with the last quoted number.
            strWhere = Microsoft.VisualBasic.Left(strWhere, Len(strWhere) - Len(" OR 提出先番号 = "))
            CommonAccessClass.OpenReport(orptName, CommonAccessClass.PrintType.acViewPreview, "", strWhere)

            MsgBox("書き込みが終了しました。" & vbCrLf & _
           "レセ電算請求データ出力時にエラーが検出されました。レポート「XML作成時のチェック結果表示」に表示しています。")
        Else
            MsgBox("書き込みが無事終了しました。")
        End If
        Msgbox_done_New = 1

Exit_Here:
        Exit Function

Datasource_err:
        MsgBox(Err.Description)
        Resume Exit_Here
    End Function
    ''' <summary>
    ''' Validates both months and stores the calculation and billing year-months as formatted
    ''' strings. A calculation month that is already registered is refused. The list is then rebuilt
    ''' and the billing year and month boxes are locked.
    ''' </summary>
    Private Sub btnAddMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMonth.Click
        Dim m1, m2 As String

        ' Only 1 to 12 is accepted; Val reads an empty or non-numeric box as 0.
        If Val(Kmonth.Text) < 1 Or 12 < Val(Kmonth.Text) Then
            MsgBox("計算月が" & Kmonth.Text & "になっています。" & _
                     vbCr & "計算月には、1～12のいずれかを入力してください。")
            Exit Sub
        End If
        If Val(Smonth.Text) < 1 Or 12 < Val(Smonth.Text) Then
            MsgBox("請求月が" & Smonth.Text & "になっています。" & _
                     vbCr & "請求月には、1～12のいずれかを入力してください。")
            Exit Sub
        End If

        Dim sel_cmd As OleDb.OleDbCommand
        Dim sel_con As OleDb.OleDbConnection
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim sqlstr2 As String
        Dim ins_cmd As OleDb.OleDbCommand

        ' Single-digit months get a leading zero, e.g. 2020 and 5 (or 05) give "2020年05月".
        ' MakeMonthsList reads this string by fixed positions.
        If Kmonth.Text >= 10 Then
            m2 = Kyear.Text & "年" & Kmonth.Text & "月"
        Else
            m2 = Kyear.Text & "年" & "0" & Val(Kmonth.Text) & "月"

        End If

        If Smonth.Text >= 10 Then
            m1 = Syear.Text & "年" & Smonth.Text & "月"
        Else
            m1 = Syear.Text & "年" & "0" & Val(Smonth.Text) & "月"
        End If

        sel_con = New OleDb.OleDbConnection _
            ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
        sel_con.Open()

        ' Duplicates are checked only on 計算年月, so several rows may share the same billing month.
        sqlstr = "SELECT * FROM SIMONTHandSEMONTH WHERE 計算年月 = ?;"

        sel_cmd = sel_con.CreateCommand()
        sel_cmd.CommandText = sqlstr
        sel_cmd.Parameters.AddWithValue("@計算年月", m2)
        myReader = sel_cmd.ExecuteReader()

        If myReader.HasRows Then
            MsgBox("計算年月" & m2 & "は、既にリストボックスの中にあります。")
            Exit Sub
        End If

        myReader.Close()
        sel_cmd.Dispose()


        ' Jet OLE DB parameters are positional, so the two values must be added in the same order
        ' as the column list: m2, then m1.
        sqlstr2 = "INSERT INTO SIMONTHandSEMONTH" & _
                    "(計算年月,請求年月) " & _
                    "VALUES (?, ?)"

        ins_cmd = sel_con.CreateCommand()
        ins_cmd.CommandText = sqlstr2
        ins_cmd.Parameters.AddWithValue("@計算年月", m2)
        ins_cmd.Parameters.AddWithValue("@請求年月", m1)
        ins_cmd.ExecuteNonQuery()

        ins_cmd.Dispose()

        sel_con.Close()
        sel_con.Dispose()

        lstMonths.DataSource = CommonAccessClass.DBItemListCreate("QrySIMONTHandSEMONTH", New Integer() {124, 96})
        lstMonths.DisplayMember = "DisplayData"
        lstMonths.ValueMember = "ListData1"
        lstMonths.Refresh()

        ' Once a row exists, the billing month is fixed. FDout_Click reads these boxes to build
        ' strFirstYear, and btnDeleteMonth unlocks them again when the last row is removed.
        Smonth.Enabled = False
        Syear.Enabled = False

    End Sub
    ''' <summary>
    ''' Loads the whole table into a DataSet and marks the row at the list's selected position as
    ''' deleted. The command builder then writes that deletion back. This relies on the table fill
    ''' order matching the order of the list items.
    ''' </summary>
    Private Sub btnDeleteMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteMonth.Click

        Dim sqlstr As String
        Dim src As String
        Dim index As Integer
        Dim tmp_cnt As Integer
        Dim adp As OleDb.OleDbDataAdapter
        Dim ds As DataSet
        Dim tmp_tbl As DataTable
        Dim tmp_col_collection As DataColumnCollection
        Dim tmp_row_collection As DataRowCollection

        sqlstr = "SELECT * FROM SIMONTHandSEMONTH"
        src = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb"
        adp = New OleDb.OleDbDataAdapter(sqlstr, src)

        ds = New DataSet
        adp.Fill(ds, "SIMONTHandSEMONTH")
        tmp_tbl = ds.Tables(0)
        tmp_col_collection = tmp_tbl.Columns
        tmp_row_collection = tmp_tbl.Rows

        index = lstMonths.SelectedIndex
        tmp_cnt = lstMonths.Items.Count
        If index <> -1 Then

            If tmp_cnt > 0 Then
                ' A count of 1 means the last remaining row is being removed, so the billing boxes
                ' are re-enabled for a new first entry.
                If tmp_cnt = 1 Then
                    Smonth.Enabled = True
                    Syear.Enabled = True
                End If
                tmp_row_collection(index).Delete()
            End If
        End If

        ' OleDbCommandBuilder generates the DELETE for Update, which needs a primary key on the
        ' table. When nothing was selected, Update writes nothing.
        Dim cb As OleDb.OleDbCommandBuilder
        cb = New OleDb.OleDbCommandBuilder(adp)
        adp.Update(ds, "SIMONTHandSEMONTH")
        ' 一覧も表の中身に合わせる（リストに追加と同じ）
        lstMonths.DataSource = CommonAccessClass.DBItemListCreate("QrySIMONTHandSEMONTH", New Integer() {124, 96})

    End Sub

    Private Sub FDout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FDout.Click

        Dim Co As OleDb.OleDbConnection
        Dim Command2 As OleDb.OleDbCommand
        Dim strSql2 As String
        Dim mstrtmp As String

        ' Application.DoEvents further down lets clicks be handled during the run, and this flag
        ' stops a nested second export.
        If flag_FDout_Clicked = 1 Then
            Exit Sub
        Else
            flag_FDout_Clicked = 1
        End If
        ' Clears any abort left over from a previous run. The flag is checked again after each
        ' major step below.
        ch_ErrorCheckMain.flag_Chudan = 0
        If lstMonths.Items.Count = 0 Then
            MsgBox("リストボックスに、計算年月・請求年月を登録してください。" & vbCr & vbCr & _
            "「" & btnAddMonth.Text & "」ボタンで計算年月・請求年月を登録できます。")
            flag_FDout_Clicked = 0
            MakeErrorLog.Atoshimatsu()
            Exit Sub
        End If

        Co = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
        Co.Open()
        ' Emptying the error log table here means Msgbox_done_New only reports errors from this
        ' run.
        strSql2 = "delete * from kenshin_ErrorLogTbl"
        Command2 = Co.CreateCommand
        Command2.CommandText = strSql2
        Command2.ExecuteNonQuery()
        Command2.Dispose()

        Co.Close()
        Co.Dispose()

        Dim ret As Integer

        Me.label_status.ForeColor = Color.Black

        Me.label_status.Text = "データベースをインポートしています…"
        Application.DoEvents()

        ImportFromDB.ChangeDirToWin3()

        Dim driveName As String
        Dim kenshinmsDB() As String
        Dim responseString() As String
        Dim errNumber As Integer
        Dim lCountMonth As Integer
        Dim reZip As Integer


        ' MakeMonthsList fills kenshinmsDB with one name per registered row and sets lCountMonth
        ' to the row count.
        MakeMonthsList(responseString, kenshinmsDB, lCountMonth)

        If ch_ErrorCheckMain.flag_Chudan = 1 Then
            flag_FDout_Clicked = 0
            Me.label_status.Text = "中断"
            Exit Sub
        End If

        ret = kenshin_table.kenshin_ImportDbfForMonths(kenshinmsDB, lCountMonth)
        ' The first file name is reused below in the error message and as the first argument to
        ' CreateXMLFiles.
        mstrtmp = kenshinmsDB(0)

        If ch_ErrorCheckMain.flag_Chudan = 1 Then
            flag_FDout_Clicked = 0
            Me.label_status.Text = "中断"
            Exit Sub
        End If

        ' A return of 0 counts as failure. The jump still runs the completion report at
        ' exitFDOutbtn.
        If ret = 0 Then
            '2009/05/20　中間ファイル開けなかった場合にMSG無いわ
            kenshin_util.kenshin_MsgBox("中間ファイルを開けません。MsDBname = " & mstrtmp & ", ret = " & ret)
            GoTo exitFDOutbtn
        End If

        ret = kenshin_table.kenshin_ImportKenmasDbf

        If ch_ErrorCheckMain.flag_Chudan = 1 Then
            flag_FDout_Clicked = 0
            Me.label_status.Text = "中断"
            Exit Sub
        End If

        If ret = 0 Then
            kenshin_util.kenshin_MsgBox("kenmas.dbfを開けません。ret = " & ret)
            GoTo exitFDOutbtn
        End If

        ' InputBox returns an empty string on Cancel, so both Cancel and a blank entry abort the
        ' run.
        driveName = InputBox("drsフォルダのあるドライブをアルファベット指定して下さい" & vbCr & "(例：　C）", "drsフォルダのあるドライブの指定", "C")
        If driveName = "" Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            flag_FDout_Clicked = 0
            Me.label_status.Text = "中断"
            Exit Sub
        End If

        Dim responseString3 As String
        Dim strFirstYear As String
        ' A two-character month is used as it is; otherwise a zero is added. For example, Syear
        ' 2020 with Smonth 5 gives 4 & 32 & 05 = 43205.
        If Len(Smonth.Text) = 2 Then
            strFirstYear = CStr(4) & CStr((Val(Syear.Text) - 1988)) & Smonth.Text
        Else
            strFirstYear = CStr(4) & CStr((Val(Syear.Text) - 1988)) & "0" & Smonth.Text
        End If
        Me.label_status.Text = "XMLファイルに出力中…"

        Application.DoEvents()

        Call kenshin_xml.InitXMLDoc()

        '★★★★　20140519①　データ提出日にシステム日付でなく入力値をセット
        If date_check.Checked Then
            ' Only when date_check is ticked can the user override the submission date, which
            ' defaults to today as yyyyMMdd.
            responseString3 = InputBox("データ提出年月日を指定して下さい" & vbCr & "(例：　20080401）", "データ提出年月日の指定", Date.Today.ToString("yyyyMMdd"))
        Else
            responseString3 = CStr(Date.Today.ToString("yyyyMMdd"))
        End If
        If responseString3 = "" Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            flag_FDout_Clicked = 0
            Me.label_status.Text = "中断"
            Exit Sub
        End If
        '★★★★'20140519①

        '★★★★　20140519②　送信回数を入力値に基づきセット
        Dim strNumber As String
        Dim intNumber As Integer
        strNumber = InputBox("本日何回目の送信かを指定して下さい" & vbCr & "(例：　1）", "送信回数の指定", "1")
        If strNumber = "" Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            flag_FDout_Clicked = 0
            Me.label_status.Text = "中断"
            Exit Sub
        End If
        ' The user enters a 1-based count that is stored 0-based, so 1 becomes 0. A non-numeric
        ' entry reads as 0 and becomes -1.
        intNumber = CInt(Val(strNumber) - 1)
        '★★★★'20140519②

        '2020/02/10 特定保健手数料追加　Start
        errNumber = kenshin2.CreateXMLFiles(mstrtmp, driveName & ":\", responseString3, intNumber, strFirstYear, RECDN2KH.Master.HS_OR_SK.SHIDOU)
        ' -1 from CreateXMLFiles is treated as failure and stops the run before any archive is
        ' made.
        If errNumber = -1 Then
            MsgBox("特定保健指導XMLファイルを作成中にエラーが発生したので処理を中断します")
            ch_ErrorCheckMain.flag_Chudan = 1
            flag_FDout_Clicked = 0
            Me.label_status.Text = "中断"
            Exit Sub
        End If
        '2020/02/10 Ens

        Application.DoEvents()

        '2009/07/09追加
        'ファイル分割できないため対象保険者の選択問題
        '★★★★　20130416 kenshin_zip.dllから移行　開始
        Dim strResponce As String

        CommonAccessClass.OpenForm("KenshinSelectZip", "", strResponce, 0, "")

        ' Nothing in hokenshaListSelectedItems after the selection form is treated as a cancel.
        If kenshin2.hokenshaListSelectedItems Is Nothing Then
            flag_FDout_Clicked = 0
            label_status.Text = "キャンセル"
            Exit Sub
        End If

        Dim tmp_row_collection As Collection
        Dim intLoop As Integer
        tmp_row_collection = kenshin_zip.MakeKenshinPathArray()
        ' The same index intLoop picks both the archive path and the insurer, so the two
        ' collections must list their entries in matching order.
        For intLoop = 1 To tmp_row_collection.Count

            ' If the prompt is cancelled, GetDriveName2 sets flag_Chudan, which the next check
            ' turns into an exit before zipping.
            driveName = GetDriveName2(kenshin2.hokenshaListSelectedItems.Item(intLoop)) '保険者（医療）番号指定

            If ch_ErrorCheckMain.flag_Chudan = 1 Then
                flag_FDout_Clicked = 0
                Exit Sub
            End If

            reZip = kenshin_zip.MakeKenshinZipArchive(driveName & ":\", tmp_row_collection.Item(intLoop))
            ' -1 shows the KenshinMessage form for that path, and the loop goes on with the next
            ' one.
            If reZip = -1 Then
                CommonAccessClass.OpenForm("KenshinMessage", "", strResponce, 0, tmp_row_collection.Item(intLoop))
            End If
        Next

        Me.label_status.Text = "終了"
        Application.DoEvents()
        flag_FDout_Clicked = 0

' Reached both after a normal finish and from the import failures above. In both cases the error
' report or success message is shown.
exitFDOutbtn:
        Call Msgbox_done_New()
        Application.DoEvents()
        flag_FDout_Clicked = 0
    End Sub

    Private Function KhhdName() As String
        If Len(Kmonth.Text) = 2 Then
            KhhdName = "khhd" & Kyear.Text.Substring(Len(Kyear) - 2, 2) & Kmonth.Text
        Else
            KhhdName = "khhd" & Kyear.Text.Substring(Len(Kyear) - 2, 2) & "0" & Kmonth.Text
        End If
    End Function

    Private Function KhmsName() As String
        If Len(Kmonth.Text) = 2 Then
            KhmsName = "kenshin" & Kyear.Text.Substring(Len(Kyear) - 2, 2) & Kmonth.Text
        Else
            KhmsName = "kenshin" & Kyear.Text.Substring(Len(Kyear) - 2, 2) & "0" & Kmonth.Text
        End If
    End Function
    ''' <summary>
    ''' Asks for one insurer's output drive. If the answer is empty, it sets flag_Chudan and returns
    ''' Nothing, since the function value is never assigned on that path.
    ''' </summary>
    Private Function GetDriveName2(ByVal hobanstr As String) As String
        Dim drv As String

        drv = InputBox("保険者(" & hobanstr & ")のデータ出力先ドライブをアルファベット指定して下さい" & vbCr & "(例：　C）", "ドライブの指定", "C")
        If drv = "" Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            Exit Function
        Else
            GetDriveName2 = drv
        End If
    End Function

    '=========================================================================
    ' バックメニュー　kenshinMenu
    '   引数　なし
    '
    '=========================================================================
    Private Sub backmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackMenu.Click
        Dim strMst As String
        ' Ignored while an export is running, so the form cannot be closed in the middle of a run.
        If flag_FDout_Clicked = 1 Then
            Exit Sub
        End If
        On Error GoTo Err_Button18_Click

        Dim stDocName As String
        stDocName = "FDmenu"
        CommonAccessClass.CloseForm(Me.Name)
        CommonAccessClass.OpenForm(stDocName, "", strMst, 2, "")

Exit_Button18_Click:
        Exit Sub

Err_Button18_Click:
        MsgBox(Err.Description)
        Resume Exit_Button18_Click
    End Sub

    ''' <summary>
    ''' Reads QrySIMONTHandSEMONTH twice: the first pass counts rows to size strMsDB, and the second
    ''' fills it. Each name is kenshin followed by characters 3–4 and 6–7 of 計算年月. For example,
    ''' 2020年05月 gives kenshin2005, which depends on the four-digit year and the padded month
    ''' written by btnAddMonth.
    ''' </summary>
    Private Sub MakeMonthsList(ByRef strHdrDB() As String, ByRef strMsDB() As String, ByRef lCountMonth As Integer)

        Dim m_Connection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")

        'データベース接続
        m_Connection.Open()
        Dim m_SQLCommand1 As OleDb.OleDbCommand
        Dim strSQL1 As String = "SELECT * FROM QrySIMONTHandSEMONTH"

        m_SQLCommand1 = m_Connection.CreateCommand()
        m_SQLCommand1.CommandText = strSQL1

        Dim m_DataReader1 As OleDb.OleDbDataReader
        m_DataReader1 = m_SQLCommand1.ExecuteReader
        ' データを取得
        Dim ArrayPosition As Integer
        ' With no rows, strMsDB and lCountMonth are left as the caller passed them.
        If m_DataReader1.HasRows Then
            lCountMonth = 0

            While m_DataReader1.Read()

                ArrayPosition = ArrayPosition + 1
            End While

            ReDim strMsDB(0 To ArrayPosition - 1)
            'レコードセットの移動　移動しないとインデックスオブジェクトは表示されない
            m_DataReader1.Close()
            ' A data reader only moves forward, so the query is run again to read the rows a
            ' second time.
            m_DataReader1 = m_SQLCommand1.ExecuteReader()

            While m_DataReader1.Read()
                ' 取得したデータを表示
                strMsDB(lCountMonth) = "kenshin" & Mid(m_DataReader1!計算年月, 3, 2) & Mid(m_DataReader1!計算年月, 6, 2)
                lCountMonth = lCountMonth + 1

            End While
        End If
    End Sub
    Private Sub Form_Unload(ByVal Cancel As Integer)

    End Sub

End Class
