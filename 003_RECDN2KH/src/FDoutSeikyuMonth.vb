' Exports one month's claim data as RECEIPTC.UKE. The user picks a target year and month and a
' destination, either a drive letter in the old UI or a folder box. The export then imports the
' current and past header and detail DBF tables into recdn2kh.mdb and builds a DataTable of
' receipts. It writes header, detail and trailer records through file number 1, can check the
' written file for errors, keeps a local copy and can make a duplicate copy on removable media.
' ch_ErrorCheckMain.flag_Chudan is the shared cancel signal: helpers set it, and the export checks
' it after each step and aborts through MakeErrorLog.Atoshimatsu.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.OleDb

Public Class FDoutSeikyuMonth
#Region "WindowsAPI"
    ''' <summary>
    ''' Reads an integer from a section and key of an ini file, returning Def when the key is
    ''' absent; every drs.ini setting here comes through it.
    ''' </summary>
    Private Declare Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer
#End Region

    ''' <summary>
    ''' Set to 1 while an export is running. FDout_Click ignores repeated clicks and backmenu_Click
    ''' refuses to close the form while it is 1; the abort and error paths set it back to 0.
    ''' </summary>
    Private flag_FDout_Clicked As Integer
    ''' <summary>
    ''' Nonzero sends the export through the drive-letter prompt (GetDriveName); zero sends it
    ''' through the folder box (GetFolderName).
    ''' </summary>
    Private UseReceOldUI As Integer

    Private Sub FDout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ImportFromDB.ChangeDirToWin3()
        ' Missing key defaults to 0, so the duplicate-copy box starts unchecked unless drs.ini
        ' says otherwise.
        chb_fukuhon.Checked = CBool(DRSGetProfileInt("drs.ini", "getu", "make_receDNFD_fukuhon", 0))

        UseReceOldUI = DRSGetProfileInt("drs.ini", "nb1", "UseReceOldUI", 0)

        label_status.Text = ""
        ' The year and month boxes start at the values from GetCurrentDate; the export reads both
        ' back as text.
        Syear.Text = GetCurrentDate.GetCurrentYear2().ToString()
        Smonth.Text = GetCurrentDate.GetCurrentMonth2().ToString()
    End Sub

    ''' <summary>
    ''' Decides success by whether receErrorlog.txt exists in the current directory, and opens it in
    ''' Notepad when it does. The result is always 1.
    ''' </summary>
    Private Function Msgbox_done() As Integer
        Dim pfn As Object
        If Dir$("receErrorlog.txt") <> "" Then
            MsgBox("書き込みが終了しました。" & vbCrLf & _
            "エラーが検出されました。恐れ入りますが、修正の上再度書き込みをお願いいたします。" & vbCrLf & _
            "エラーログファイルは " & CurDir$ & "\receErrorlog.txtです。")
            '一応 2016-08-17
            pfn = Shell("notepad " & CurDir$ & "\receErrorlog.txt", AppWinStyle.NormalFocus)
        Else
            MsgBox("書き込みが無事終了しました。")
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Reports completion from the rows of ErLogTbl_makeFD2. FDout_Click empties that table before
    ''' exporting, so any row present was logged during this run.
    ''' </summary>
    Private Function Msgbox_done_New(Optional ByVal info As String = "") As Integer
        Dim msg As String
        'ベリファイエラー対応 2017-01-19
        Using connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            connection.Open()
            Dim command As OleDbCommand
            Dim sqlStr As String

            sqlStr = "SELECT * FROM ErLogTbl_makeFD2"
            command = connection.CreateCommand()
            command.CommandText = sqlStr
            Dim reader As OleDbDataReader = command.ExecuteReader()
            If reader.HasRows() = True Then
                Dim reportName As String = "ErLogRpt_makeFD"
                msg = "書き込みが終了しました。" & vbCrLf & _
                "レセ電算請求データ出力時にエラーが検出されました。レポート「FD作成時に行ったチェック及び修正」に表示しています。"
            Else
                msg = "書き込みが無事終了しました。"
            End If
            reader.Close()
            command.Dispose()
        End Using

        ' Extra text, such as the output path passed by FDout_Click, goes on its own line only
        ' when non-empty.
        If Len(info) > 0 Then
            msg = msg & vbCrLf & info
        End If
        MsgBox(msg)
        Msgbox_done_New = 1
        Exit Function
        MsgBox(Err.Description)
        Resume L1
L1:
    End Function

    ''' <summary>
    ''' Runs the whole export in order: destination, clearing the error log, importing tables,
    ''' building the record set, writing the file, optional check, local copy, completion message
    ''' and optional duplicate.
    ''' </summary>
    Private Sub FDout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FDout.Click

        Dim strFilename As String
        Dim fnddir As String
        Dim returncode As Integer

        Dim Sttable As DataTable

        If flag_FDout_Clicked = 1 Then Exit Sub
        flag_FDout_Clicked = 1

        ' Clears any cancel left over from an earlier run; otherwise the first check below would
        ' abort at once.
        ch_ErrorCheckMain.flag_Chudan = 0

        ' Relative names, such as the local copy written at the end, resolve against this
        ' directory.
        ChDir("\drs\win3")
        TimeCounter.StartTimer(1, "FDout_Click")

        '進捗状況フォーム
        Dim frmMessage As a
        Dim folderBox As InputFolderBox = New InputFolderBox()

        If UseReceOldUI Then
            'ドライブ(フロッピーかMO)をユーザーに指定させる;
            fnddir = GetDriveName()
            If VB.Len(fnddir) > 0 Then
                ' Keeps only the first character plus a colon, e.g. "E" becomes "E:", so the file
                ' path becomes "E:\RECEIPTC.UKE".
                fnddir = VB.Left(fnddir, 1) & ":"
            End If

            If ch_ErrorCheckMain.flag_Chudan = 1 Then flag_FDout_Clicked = 0 : MakeErrorLog.Atoshimatsu() : Exit Sub
        Else
            Dim fso = CreateObject("Scripting.FileSystemObject")
            folderBox.Label2.Visible = False
            folderBox.Label1.Visible = True
            ' Group value "2" shows the second label instead of the first before the box opens.
            If CommonAccessClass.GetValueInGroupBox(DriveType) = "2" Then
                folderBox.Label1.Visible = False
                folderBox.Label2.Visible = True
            End If


            ' The last saved destination is offered again, with "A:" when none is stored.
            Dim InitialPath As String = OperationOfSetting.ReadStrSetting("RecentSavePath", "A:")
            folderBox.input.Text = InitialPath

            fnddir = GetFolderName(folderBox)
            folderBox.Label1.Visible = False
            folderBox.Label2.Visible = False

            If ch_ErrorCheckMain.flag_Chudan = 1 Then flag_FDout_Clicked = 0 : MakeErrorLog.Atoshimatsu() : Exit Sub

            ' Removes one trailing backslash so that fnddir & "\" & name never doubles it, e.g.
            ' "D:\out\" becomes "D:\out" and "A:\" becomes "A:".
            Dim ii As Integer = InStrRev(fnddir, "\")
            Dim iend As Integer = VB.Len(fnddir)
            If ii = iend Then fnddir = VB.Left(fnddir, iend - 1)

            ' Saved after trimming, so the next run offers the trimmed form.
            OperationOfSetting.WriteStrSetting("RecentSavePath", fnddir)
        End If


        'データベースからテーブルを作って、１レコードデータを作製する。
        TimeCounter.StartTimer(2, "ImportDBF")

        frmMessage = New a()
        label_status.ForeColor = Color.FromArgb(0, 0, 0)

        label_status.Text = "データベースをインポートしています…"
        Application.DoEvents()

        ImportFromDB.ChangeDirToWin3()

        ' Makes sure the error log table exists before the delete below runs against it.
        Using cn As OleDbRecdn2kh = New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            cn.MakeErrorLogTable2()
        End Using

        Using connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            connection.Open()
            Dim sqlStr As String
            sqlStr = "delete * from ErLogTbl_makeFD2"
            Dim command As OleDbCommand = connection.CreateCommand()
            command.CommandText = sqlStr
            command.ExecuteNonQuery()
        End Using

        Dim dic_year As Integer
        Dim dic_mon As Integer
        Dim tbl_year As String

        '請求年月
        If 2 = VB.Len(Smonth.Text) Then
            tbl_year = 4 & (VB.Val(Syear.Text) - 1988) & Smonth.Text
        Else
            tbl_year = 4 & (VB.Val(Syear.Text) - 1988) & "0" & Smonth.Text
        End If
        dic_year = VB.Val(Syear.Text)
        dic_mon = VB.Val(Smonth.Text)
        ' 見出しの SEMONTH は令和の形（50606 など）か平成の形（tbl_year）で、Recdn と同じく両方を探す
        Dim tbl_yearR As String = MakeRecordSet.MakeGYYMMStr(dic_year, dic_mon)
        ' The Reiwa-form key and two drs.ini flags are passed to the writers through shared fields
        ' rather than parameters.
        CsvWriter.G_semonth = tbl_yearR
        CsvWriter.G_MiddlePointAsGaiji = DRSGetProfileInt("drs.ini", "getu", "MiddlePointAsGaiji", 0)
        OperationOfSetting.G_RE_PnameHankaku = DRSGetProfileInt("drs.ini", "getu", "RE_PnameHankaku", 1)

        Dim i_Year As Integer = dic_year
        ' These only reach KhhdName and KhmsName, and with Integrate forced to 1 below those names
        ' do not depend on them.
        Dim i_Month As Integer = dic_mon - 1

        If dic_mon = 0 Then
            dic_mon = 12
            dic_year = dic_year - 1
        End If

        Dim retCode As Integer

        ImportFromDB.bKhhdMake = False
        ImportFromDB.bKhmsMake = False

        Dim Integrate As Integer
        Dim Dbf_Khhd As String
        Dim Dbf_Khms As String
        Dim DbfKhhdPast As String
        Dim DbfKhmsPast As String
        Dim DbfKhhdPastArray() As String
        Dim DbfKhmsPastArray() As String

        Integrate = DRSGetProfileInt("drs.ini", "getu", "Integrate_ReceDN", 1)
        ' Integrate ends as 1 whatever drs.ini holds, so the table names resolve to plain "khhd"
        ' and "khms" and the past-table loops always run.
        Integrate = 1
        ImportFromDB.bForceIntegrate = True
        Dbf_Khhd = KhhdName(i_Year, i_Month, Integrate, False)
        Dbf_Khms = KhmsName(i_Year, i_Month, Integrate, False)

        'Khhd
        ImportFromDB.ImportDbf(Dbf_Khhd, VB.Val(tbl_yearR), VB.Val(tbl_year))
        If ch_ErrorCheckMain.flag_Chudan = 1 Then flag_FDout_Clicked = 0 : MakeErrorLog.Atoshimatsu() : Exit Sub
        ' Fills both arrays with past-month table names for this month key; an array left as
        ' Nothing skips its loop.
        ImportFromDB.MakeKhhdKhmsPastDbfArray(tbl_year, DbfKhhdPastArray, DbfKhmsPastArray)

        If (Integrate = 1) And Not DbfKhhdPastArray Is Nothing Then
            If DbfKhhdPastArray.Length > 0 Then
                For Each DbfKhhdPast In DbfKhhdPastArray
                    ImportFromDB.ImportDbf(DbfKhhdPast, tbl_yearR, tbl_year)
                    If ch_ErrorCheckMain.flag_Chudan = 1 Then flag_FDout_Clicked = 0 : MakeErrorLog.Atoshimatsu() : Exit Sub
                Next
            End If
        End If

        'Khms
        'MakeSeikyuieisyoCSVの中で廃止病名コードを使用しているため追加 2017-01-10
        ImportFromDB.ImportDbf(Dbf_Khms, VB.Val(tbl_yearR), VB.Val(tbl_year))
        If ch_ErrorCheckMain.flag_Chudan = 1 Then flag_FDout_Clicked = 0 : MakeErrorLog.Atoshimatsu() : Exit Sub
        If (Integrate = 1) And Not DbfKhmsPastArray Is Nothing Then
            If DbfKhmsPastArray.Length > 0 Then
                For Each DbfKhmsPast In DbfKhmsPastArray
                    ImportFromDB.ImportDbf(DbfKhmsPast, VB.Val(tbl_yearR), VB.Val(tbl_year))
                    If ch_ErrorCheckMain.flag_Chudan = 1 Then flag_FDout_Clicked = 0 : MakeErrorLog.Atoshimatsu() : Exit Sub
                Next
            End If
        End If

        ' The obsolete-name replacement needs an EXTRA field in the detail table; without it the
        ' export stops and tells the user which dbf and ndx to delete before recomputing.
        If OperationOfSetting.ReadSetting("ReplaceHaisiByoumei") > 0 Then
            If WriteDetailRecord.FindFieldInTable("EXTRA", Dbf_Khms) = False Then
                MsgBox("電算請求データ中間テーブル （" & Dbf_Khms & _
                       ".dbf） に、フィールド「EXTRA」がないため、廃止病名差し替え機能は使用できません。" & vbCr & vbCr & _
                       "以下のファイルを削除してから、月末計算をやり直してください。" & vbCr & _
                       "　・drs\DBF\" & Dbf_Khms & ".dbf" & vbCr & _
                       "　・drs\DBF\" & Dbf_Khms & ".ndx")
                flag_FDout_Clicked = 0 : MakeErrorLog.Atoshimatsu() : Exit Sub
            End If
        End If

        TimeCounter.EndTimer(2)

        'レセ電算出力データ作成中です・・
        Dim strShinryoArray() As String
        Dim RowCount As Integer

        Dim yohou As String

        ' The option values are swapped: "1" becomes claim type "2" and "2" becomes "1".
        Select Case CommonAccessClass.GetValueInGroupBox(optTeisyutu)
            Case "1"
                yohou = "2"
            Case "2"
                yohou = "1"
        End Select
        CsvWriter.G_KokuhoShaho = VB.Val(yohou)

        TimeCounter.StartTimer(3, "MakeRecordSetFromHdrDBF")
        Dim sougouByouin As Integer = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)
        If sougouByouin <> 0 Then
            ' Called for its effect on the tables; the count it returns is replaced by the next
            ' assignment to RowCount.
            RowCount = GetShinryoCode.getShinryoCodeFromKhms(Dbf_Khhd, Dbf_Khms)
        End If
        ' A single empty entry is passed as the code list, so no code filter is supplied.
        ReDim strShinryoArray(0)
        strShinryoArray(0) = ""
        ' Sttable is declared without a value, and the code after this relies on this call to
        ' supply it.
        RowCount = MakeRecordSet.MakeRecordSetFromHdrDBF(Sttable, Dbf_Khhd, yohou, tbl_yearR, tbl_year, strShinryoArray, "")

        If ch_ErrorCheckMain.flag_Chudan = 1 Then flag_FDout_Clicked = 0 : MakeErrorLog.Atoshimatsu() : Exit Sub
        TimeCounter.EndTimer(3)

        If sougouByouin <> 0 Then

            'Sttable を shinryocode でソート
            Dim dtShinryocodeOrdered As DataTable
            ' Clone copies only the columns; rows are imported in shinryocode order, so the writer
            ' sees receipts grouped by code.
            dtShinryocodeOrdered = Sttable.Clone

            For Each row As DataRow In Sttable.Select(Nothing, "shinryocode ASC")
                dtShinryocodeOrdered.ImportRow(row)
            Next
            Sttable = dtShinryocodeOrdered
        End If

        TimeCounter.StartTimer(4, "WriteCSV")

        label_status.Text = "CSVファイルに出力中…"
        Application.DoEvents()

        strFilename = "RECEIPTC.UKE"

        '25/04/28 保険者ユーザーへ 2013-06-27 2014-04-10 
        FileClose(1)
        ' A failure opening the output, such as a read-only existing file, jumps to the overwrite
        ' message.
        On Error GoTo err_replace_rece2

        FileOpen(1, fnddir & "\" & strFilename, OpenMode.Output)

        On Error GoTo 0
        Dim DrsUseGoUsingEachRecord As Integer
        DrsUseGoUsingEachRecord = DRSGetProfileInt("drs.ini", "getu", "CalculateGoUsingEachRecord", 0)

        ' Any runtime error while writing is reported as a full disk, whatever its actual cause.
        On Error GoTo L1
        ' In the first branch WriteSougou alone writes the records. Otherwise the IR/YK header,
        ' the MS detail and then the GO trailer are written in that order. returncode is the
        ' receipt count shown in the status line.
        If sougouByouin <> 0 Then
            returncode = WriteDetailRecord.WriteSougou(Sttable, Dbf_Khms)
        Else
            retCode = WriteHeaderAndEndRecord.WriteIR_YK(Sttable, Dbf_Khms, yohou)

            'レコードセットから出力
            ' 04/07/01 ダウンコードをレコードごとに計算する #

            returncode = WriteDetailRecord.WriteMS(Sttable, Dbf_Khms)

            ' A nonzero drs.ini value switches the trailer to the variant computed record by
            ' record.
            If DrsUseGoUsingEachRecord <> 0 Then
                retCode = WriteHeaderAndEndRecord.WriteGOUsingEachRecord(Sttable)
            Else
                retCode = WriteHeaderAndEndRecord.WriteGO(Sttable)
            End If
        End If

        On Error GoTo 0

        FileClose(1)

        TimeCounter.EndTimer(4)

        TimeCounter.StartTimer(5, "ch_rececheck")
        ' Option "1" re-reads the file just written, checks it and shows the ch_ErrorLogTbl grid.
        If CommonAccessClass.GetValueInGroupBox(frmDataCheck) = "1" Then
            label_status.Text = "CSVファイルのエラーチェックをしています…"
            Application.DoEvents()
            ch_ErrorCheckMain.ch_rececheck(fnddir & "\" & strFilename, label_status)
            ch_Report_Visible.ch_Report_Out_Grid("ch_ErrorLogTbl")
        End If
        TimeCounter.EndTimer(5)

        Application.DoEvents()

        ' The folder is shortened to 21 characters so the message fits the label.
        label_status.Text = "終了： " & returncode & "件のレセプトをファイル「" & shortenPathString(fnddir, 21) & "\RECEIPTC.UKE」に出力しました。"

        Dim obj = CreateObject("Scripting.FileSystemObject")

        ' Keeps a second copy, named copyRECEIPTC.UKE, in the current directory.
        FileCopy(fnddir & "\" & strFilename, "copy" & strFilename)

        TimeCounter.EndTimer(1)
        TimeCounter.OutputTimerLog()

        retCode = Msgbox_done_New("出力先：" & fnddir & "\RECEIPTC.UKE")

        If chb_fukuhon.Checked = True Then


            If UseReceOldUI Then
                retCode = MakeFukuhon.MakefukuhonFD(VB.Left(fnddir, 1), strFilename)
            Else
                ' FileSystemObject drive type 1 means removable, so the duplicate is made only on
                ' removable media.
                If obj.Drives(obj.GetDriveName(fnddir)).DriveType = 1 Then
                    retCode = MakeFukuhon.MakefukuhonFD2(fnddir, strFilename)
                Else
                    Call MsgBox("FDまたはMOドライブでないため、副本作成は行いません。")
                End If
            End If

            Application.DoEvents()

        End If

        flag_FDout_Clicked = 0

        Exit Sub

' The file could not be opened for output. Nothing was written, and the guard flag is cleared so
' the user can retry.
err_replace_rece2:

        label_status.Text = fnddir & "\" & strFilename & "に上書きできませんでした。ファイルを削除してから再度実行してください。"
        MsgBox(fnddir & "\" & strFilename & "に上書きできませんでした。書き込み権限、プロパティの読み取り属性などを確認し、ファイルを削除してから再度実行してください。")
        Application.DoEvents()

        flag_FDout_Clicked = 0

        Exit Sub

' Reached from any error during writing.
L1: 'Error
        label_status.Text = "ディスクに十分な空き容量がありません。容量の大きなメディアを用意し、再度実行してください。"
        Application.DoEvents()

        flag_FDout_Clicked = 0
        Exit Sub

    End Sub

    ''' <summary>
    ''' With integrate 1 the name is fixed at "khhd". Otherwise a two-digit year past 2000 and a
    ''' two-digit month are appended, e.g. (2024, 5) gives "khhd2405". isDPC prefixes "DPC".
    ''' </summary>
    Private Function KhhdName(ByVal shinryoYear As Integer, ByVal shinryoMonth As Integer, ByVal integrate As Integer, ByVal isDPC As Boolean) As String
        Dim result As String = ""

        If isDPC Then
            result = "DPC"
        End If

        If integrate = 1 Then
            result = result & "khhd"
        Else
            result = result & "khhd" & String.Format("{0:D2}{1:D2}", shinryoYear - 2000, shinryoMonth)
        End If

        Return result

    End Function

    ''' <summary>
    ''' Same naming rule as KhhdName with "khms", e.g. (2024, 5, 0, True) gives "DPCkhms2405".
    ''' </summary>
    Private Function KhmsName(ByVal shinryoYear As Integer, ByVal shinryoMonth As Integer, ByVal integrate As Integer, ByVal isDPC As Boolean) As String
        Dim result As String = ""

        If isDPC Then
            result = "DPC"
        End If

        If integrate = 1 Then
            result = result & "khms"
        Else
            result = result & "khms" & String.Format("{0:D2}{1:D2}", shinryoYear - 2000, shinryoMonth)
        End If

        Return result

    End Function

    ''' <summary>
    ''' Shows the folder box and polls it while pumping messages until GetFolder returns something
    ''' non-empty. The literal "Nothing" means the user cancelled: the cancel flag is set and the
    ''' result stays unassigned.
    ''' </summary>
    Private Function GetFolderName(ByVal form As InputFolderBox) As String

        Dim result As String = ""
        form.Visible = True

        Do
            System.Windows.Forms.Application.DoEvents()
            result = form.GetFolder()
        Loop Until result <> ""

        If result = "Nothing" Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            form.Visible = False
        Else
            GetFolderName = result
        End If

    End Function

    ''' <summary>
    ''' Asks for a drive letter by media type. An empty answer or Cancel on the insert prompt sets
    ''' the cancel flag and returns nothing.
    ''' </summary>
    Private Function GetDriveName() As String
        Dim Space As String
        Dim driveName As String
        Dim ActDrv As Integer
        Dim fileNum As Integer
        Dim tempFileName As String
        Select Case CommonAccessClass.GetValueInGroupBox(DriveType)
            Case 1.0#
                driveName = InputBox("フロッピーディスクのドライブをアルファベット指定して下さい" & Chr(13) & "(例：　A）", "ドライブの指定", "A")
            Case 2.0#
                driveName = InputBox("ＭＯディスクのドライブをアルファベット指定して下さい" & Chr(13) & "(例：　E）", "ドライブの指定", "E")
            Case Else
        End Select
        If driveName = "" Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            Exit Function
        End If

        'ドライブ選択 -> MO(FD)の挿入（yesならフォルダ処理へ）
        If CommonAccessClass.GetValueInGroupBox(DriveType) = "1" Then
            ActDrv = MsgBox(driveName & "ドライブにフロッピーディスクを挿入してOKをクリックしてください", MsgBoxStyle.OkCancel)
        Else
            ActDrv = MsgBox(driveName & "ドライブにＭＯディスクを挿入してOKをクリックしてください", MsgBoxStyle.OkCancel)
        End If
        If ActDrv = MsgBoxResult.Cancel Then
            MsgBox("処理を中止します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            Exit Function
        End If
        On Error GoTo L0

        ' The 60-space buffer receives the temporary name. The name is cut just after its first
        ' "p", then the file is created by opening it for append and deleted. Any failure in this
        ' probe lands at L0 as an unwritable drive.
        Space = Microsoft.VisualBasic.Space(60)
        Dim tempPath As String = driveName & ":"
        ActDrv = ConvFDtoMultiVolume.GetTempFileName(tempPath, "tst", 0, Space)
        tempFileName = VB.Left(Space, InStr(Space, "p"))

        fileNum = FreeFile()
        FileOpen(fileNum, tempFileName, OpenMode.Append)

        FileClose(fileNum)
        ActDrv = ConvFDtoMultiVolume.DeleteFile(tempFileName)

        'Bドライブ関しては例外
        If StrConv(driveName, vbUpperCase) = "A" And Dir(tempPath & "\*") <> "" Then    'レセ電データファイルの存在チェック
            MsgBox("このディスクには既にファイル又はフォルダが存在します。ファイルやフォルダのないディスクを挿入しなおして下さい。処理を中断します。")
            ch_ErrorCheckMain.flag_Chudan = 1
            Exit Function
        End If

        GetDriveName = driveName
        Exit Function
L0: 'Error
        MsgBox("指定されたドライブ「" & driveName & "」にはデータが書き込めません。ディスクを挿入するか、書き込めるドライブを指定しなおしてください。" & vbCrLf & _
               "処理を中断します。")
        ch_ErrorCheckMain.flag_Chudan = 1
        Exit Function

    End Function

    ''' <summary>
    ''' Ignored during an export. Otherwise it closes this form and opens FDmenu, and any error is
    ''' shown before exiting.
    ''' </summary>
    Private Sub backmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackMenu.Click
        Dim obj As String
        Dim openArgs As String
        If flag_FDout_Clicked = 1 Then Exit Sub
        On Error GoTo L1
        obj = "FDmenu"
        CommonAccessClass.CloseForm(Name)
        CommonAccessClass.OpenForm(obj, "", openArgs, 2, "")
L0: Exit Sub
L1: 'Error
        MsgBox(Err.Description)
        Resume L0
    End Sub

    ''' <summary>
    ''' Empties four work tables, then empties and drops khhd and khms when they exist. The
    ''' connection here is used only for the drop statements.
    ''' </summary>
    Private Sub DeleteTables()
        Using connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            connection.Open()

            MakeRecordSet.DelTblAllRecEx("ErLogTbl_makeFD2")
            MakeRecordSet.DelTblAllRecEx("ch_ErrorLogTbl")
            MakeRecordSet.DelTblAllRecEx("BATCHNUM")
            MakeRecordSet.DelTblAllRecEx("ch_AllRece")

            Dim name_khhd As String = "khhd"
            Dim name_khms As String = "khms"
            Dim command As OleDbCommand
            Dim sqlStr As String

            If ImportFromDB.IsTableExist(name_khhd) Then
                MakeRecordSet.DelTblAllRecEx(name_khhd)
                sqlStr = "drop table " & name_khhd
                command = connection.CreateCommand()
                command.CommandText = sqlStr
                command.ExecuteNonQuery()
            End If

            If ImportFromDB.IsTableExist(name_khms) Then
                MakeRecordSet.DelTblAllRecEx(name_khms)
                sqlStr = "drop table " & name_khms
                command = connection.CreateCommand()
                command.CommandText = sqlStr
                command.ExecuteNonQuery()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Removes the work tables through DeleteTables.
    ''' </summary>
    Private Sub Form_Unload(ByVal Cancel As Integer)
        '一時テーブルの削除
        DeleteTables()
    End Sub

    ''' <summary>
    ''' Returns str unchanged when it fits. Otherwise it keeps the front and back around "...". For
    ''' length 21 that is 9 leading characters, "..." and 9 trailing characters, 21 in all. For
    ''' length 3 or less it returns only that many dots.
    ''' </summary>
    Public Function shortenPathString(ByVal str As String, ByVal length As Integer) As String
        If length >= VB.Len(str) Then
            shortenPathString = str
        Else
            If length <= 3 Then
                shortenPathString = VB.Left("...", length)
            Else
                shortenPathString = VB.Left(str, (length - 3) \ 2) & "..." & VB.Right(str, length - 3 - (length - 3) \ 2)
                shortenPathString = VB.Left(shortenPathString, length)
            End If
        End If
    End Function

End Class
