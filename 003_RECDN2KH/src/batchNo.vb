''' <summary>
''' Lists the batch numbers found in a header DBF so the user can select some, see the patients
''' under them, and record them against the two month values passed in. On load it splits the shared
''' OpenArgs into the two month values and the DBF base name. It then empties BATCHNUM, refills it
''' through HdrReadDBF and rebinds bnoList from that table. Each selection change re-queries
''' BATCHNUM for distinct patients into pidList, and AddMonth writes each selected batch into
''' SIMONTHandSEMONTH. OpenArgs must be set before the form loads, and each exit path goes through
''' Close_Click, which reopens FDoutMonths.
''' </summary>
Public Class batchNo

    Inherits System.Windows.Forms.Form
    'バッチ番号一覧の検索とリスト形成
    Public Shared OpenArgs As String
    ''' <summary>
    ''' Base file name without extension; HdrReadDBF appends ".dbf" and ".ndx" to it.
    ''' </summary>
    Public hdrdbf As String
    ''' <summary>
    ''' First dash-separated part of OpenArgs; bound to 計算年月 in AddMonth and used in the title
    ''' label.
    ''' </summary>
    Public SIMONTH As String
    ''' <summary>
    ''' Second dash-separated part of OpenArgs; bound to 請求年月 in AddMonth.
    ''' </summary>
    Public semonth As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub batchNo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This list reflects whatever BATCHNUM held before this load and is replaced once
        ' HdrReadDBF has refilled the table.
        Dim BNoArrayList As ArrayList = CommonAccessClass.DBItemListCreate("BNO_List")
        If BNoArrayList.Count <> 0 Then
            bnoList.DataSource = BNoArrayList
            bnoList.DisplayMember = "DisplayData"
            bnoList.ValueMember = "ListData1"
        End If

        Dim OpenArgsVal() As String
        ' OpenArgs must have exactly three dash-separated parts, e.g. "a-b-hdr" gives SIMONTH "a",
        ' semonth "b", hdrdbf "hdr"; a file name that itself contains a dash yields more parts and
        ' the form closes.
        OpenArgsVal = Split(batchNo.OpenArgs, "-")

        If UBound(OpenArgsVal) <> 2 Then
            MsgBox("対象のDBFが指定されていません")
            ' Exit Sub after Close_Click keeps the rest of the load from running against the
            ' closed form.
            Call Close_Click(sender, e) : Exit Sub
        Else
            Me.SIMONTH = OpenArgsVal(0)
            Me.semonth = OpenArgsVal(1)
            Me.hdrdbf = OpenArgsVal(2)
        End If

        ' Input such as "a-b-" passes the part count but leaves the file name empty, so it is
        ' checked separately.
        If hdrdbf = "" Then
            MsgBox("対象のDBFが指定されていません")
            Call Close_Click(sender, e) : Exit Sub
        End If

        lblTitle.Text = SIMONTH & "分請求差分情報"

        ' HdrReadDBF only appends rows, so BATCHNUM is emptied first to keep batches from an
        ' earlier run out of the list.
        Call MakeRecordSet.DelTblAllRecEx("BATCHNUM")

        Call HdrReadDBF(Me.hdrdbf)
        ' バッチ番号一覧は BATCHNUM を読み込んでから作り直す（先に作った一覧は前回の内容）
        bnoList.DataSource = CommonAccessClass.DBItemListCreate("BNO_List")
        bnoList.DisplayMember = "DisplayData"
        bnoList.ValueMember = "ListData1"
    End Sub

    Private Sub AddMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMonth.Click
        On Error GoTo ErrorHandler
        ' Each click opens its own connection, and Using closes it when the block ends.
        Using hCNN As New OleDb.OleDbConnection( _
            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")

            hCNN.Open()

            If bnoList.SelectedItems.Count <> 0 Then
                Dim i As Integer
                With bnoList
                    For i = 0 To .SelectedItems.Count - 1
                        ' Jet OLE DB binds ? markers by position in the order parameters are
                        ' added, not by name, so semonth goes to 請求年月 and SIMONTH to 計算年月 here.
                        Dim strSQL As String = ("SELECT * FROM SIMONTHandSEMONTH " _
                                                & "WHERE (請求年月 = ? " _
                                                & "AND 計算年月 = ? " _
                                                & "AND バッチ番号 = ?);")
                        Dim cmd As OleDb.OleDbCommand = hCNN.CreateCommand
                        cmd.CommandText = strSQL
                        cmd.Parameters.AddWithValue("@請求年月", semonth)
                        cmd.Parameters.AddWithValue("@計算年月", SIMONTH)
                        cmd.Parameters.AddWithValue("@バッチ番号", CStr(.SelectedItems(i).ListData1))

                        Dim MihariDr As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        ' Inserts only when no row exists for this month pair and batch, so
                        ' clicking again does not create duplicates.
                        If Not MihariDr.HasRows Then
                            strSQL = ("INSERT INTO SIMONTHandSEMONTH" _
                                    & "(計算年月,請求年月,バッチ番号) " _
                                    & "VALUES (?, ?, ?)")
                            Dim icmd As OleDb.OleDbCommand = hCNN.CreateCommand
                            icmd.CommandText = strSQL
                            icmd.Parameters.AddWithValue("@計算年月", SIMONTH)
                            icmd.Parameters.AddWithValue("@請求年月", semonth)
                            icmd.Parameters.AddWithValue("@バッチ番号", CStr(.SelectedItems(i).ListData1))
                            icmd.ExecuteNonQuery()
                            icmd.Dispose()
                        End If
                        MihariDr.Close()
                        cmd.Dispose()
                    Next
                End With
            End If
        End Using
        Exit Sub

' Any failure abandons the remaining selected batches; rows inserted before the error stay in the
' table.
ErrorHandler:
        MsgBox("対象バッチ番号の登録でエラーが発生しました。")
        Exit Sub
    End Sub

    Private Sub bnoList_AfterUpdate() Handles bnoList.SelectedIndexChanged
        Call PersonListUpdate()
    End Sub

    Private Sub Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close.Click
        Dim FileFromPath As String
        ' If CloseForm raises an error, the message is shown and Resume OpenFd still opens
        ' FDoutMonths, so the caller form returns either way.
        On Error GoTo ErrorHandler

        CommonAccessClass.CloseForm(Me.Name)

OpenFd:
        CommonAccessClass.OpenForm("FDoutMonths", "", FileFromPath, 2, "WITHOUT_INIT")
        Exit Sub

ErrorHandler:
        MsgBox(Err.Description)
        Resume OpenFd

    End Sub

    ''' <summary>
    ''' Reads every record of the named DBF, looks up the patient name in person.dbf and the batch
    ''' name in batch.dbf, and appends one BATCHNUM row per record that has a non-blank BATCH_NO.
    ''' </summary>
    Private Function HdrReadDBF(ByVal dbfname As String) As Integer

        HdrReadDBF = -1

        ' Errors before the MDB is opened go to ErrorHandler, which shows a message; after the
        ' switch further down they go to ErrorHandler2, which shows nothing.
        On Error GoTo ErrorHandler

        Dim dbf As Object = Nothing
        Dim ret As Integer

        Dim sid As String
        Dim fstr As String

        dbf = PantbWrapper.CreatePantb()
        ret = dbf.opendb(dbfname + ".dbf", dbfname + ".ndx")
        If ret <> 0 Then
            MsgBox(dbfname + ".dbfがオープンできません。")
            HdrReadDBF = -1
            dbf = Nothing
            GoTo ErrorEnd
        End If

        Dim per As Object = Nothing
        per = PantbWrapper.CreatePantb()
        ret = per.opendb("person.dbf", "pidnum.ndx")
        If ret <> 0 Then
            MsgBox("person.dbfがオープンできません。")
            HdrReadDBF = -1
            per = Nothing
            GoTo ErrorEnd
        End If
        ret = per.attachindex("pidnum.ndx")

        Dim btc As Object = Nothing
        btc = PantbWrapper.CreatePantb()

        ' batch.dbf is optional: when it cannot be opened btc stays Nothing and each title falls
        ' back to the batch number itself.
        ret = btc.opendb("batch.dbf", "batch.ndx")
        If ret <> 0 Then
            btc = Nothing
        Else
            ret = btc.attachindex("batch.ndx")
        End If

        On Error GoTo ErrorHandler2

        Using oDB As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Dim dt As DataTable = oDB.OpenDataTable("BATCHNUM")

            Dim recordset As Integer
            Dim record As Integer
            Dim f As String

            Dim strBATCH_NO As String

            ' The value from Select is used as the number of records to walk from Movetop;
            ' Select(2) fetches the next group until it returns 0.
            recordset = dbf.Select(1)

            While recordset
                dbf.Movetop()
                For record = 1 To recordset
                    f = dbf.getfields
                    ' Records whose first character is "*" are skipped.
                    If Strings.Left(f, 1) <> "*" Then
                        strBATCH_NO = Trim(Henrei.GetM16FldValue(f, "BATCH_NO"))
                        ' Jumping to NextRecord, not past it, keeps MoveNext running so the cursor
                        ' still advances.
                        If strBATCH_NO = "" Then GoTo NextRecord

                        Dim dr As DataRow = dt.NewRow()

                        ' INSERT THE VALUES INTO THE FIELDS
                        dr.Item("pidnum") = Val(Henrei.GetM16FldValue(f, "KANJA"))
                        ' The patient number becomes a "0x"-prefixed hex key, searched with a key
                        ' length of 3.
                        sid = "0x" & Henrei.HexIndex(CLng(dr.Item("pidnum")), 6)
                        ret = per.SetKeyValueAndKeyLength(sid, 3)
                        ret = per.Select(1)
                        ' A result of 0 means no match; a fixed placeholder is stored as the name
                        ' instead of stopping the read.
                        If ret = 0 Then
                            dr.Item("pname") = "person.dbfに該当患者が見つかりませんでした"
                        Else
                            per.Movetop()
                            dr.Item("pname") = Henrei.GetM16FldValue(per.getfields, "PNAME")
                        End If
                        dr.Item("BATCH_NO") = strBATCH_NO
                        If Not (btc Is Nothing) Then
                            fstr = "0x" & WriteDetailRecord.ConvertToHex(strBATCH_NO)
                            ' Key length is the byte count of the hex digits after "0x": "0x" plus
                            ' eight hex digits is 10 characters, 10 / 2 - 1 = 4.
                            ret = btc.SetKeyValueAndKeyLength(fstr, Len(fstr) / 2 - 1)
                            ret = btc.Select(1)
                            If ret = 0 Then
                                dr.Item("title") = strBATCH_NO
                            Else
                                btc.Movetop()
                                dr.Item("title") = Henrei.GetM16FldValue(btc.getfields, "BATCH_NAME")
                            End If
                        Else
                            dr.Item("title") = strBATCH_NO
                        End If
                        ' INSERT THE ROW INTO THE TABLE.
                        dt.Rows.Add(dr)
                        ' Each row is written as soon as it is added, so rows read before an error
                        ' remain in the MDB.
                        oDB.UpdateDataTable(dt)
                    End If
NextRecord:
                    dbf.MoveNext()
                Next record
                recordset = dbf.Select(2)
            End While
        End Using
        GoTo ErrorEnd
ErrorHandler:
        MsgBox("汎用テーブルオブジェクトの作成に失敗しました")
        HdrReadDBF = -1
        GoTo ErrorEnd
ErrorHandler2:
        HdrReadDBF = -1
' Every path ends here; each DBF handle is closed only if it was created and not already cleared.
ErrorEnd:
        If Not (dbf Is Nothing) Then
            ret = dbf.closedb()
            dbf = Nothing
        End If
        If Not (per Is Nothing) Then
            ret = per.closedb()
            per = Nothing
        End If
        If Not (btc Is Nothing) Then
            ret = btc.closedb()
            btc = Nothing
        End If
    End Function

    Private Sub GetPidList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetPidList.Click
        On Error GoTo ErrorHandler

        Dim strSQL As String

        If bnoList.SelectedItems.Count <> 0 Then
            strSQL = ""
            Dim i As Integer
            With bnoList
                For i = 0 To .SelectedItems.Count - 1
                    If strSQL = "" Then
                        ' One term per selected item joined with OR, e.g. batches 10 and 11 give
                        ' "(BATCH_NO = '10') OR (BATCH_NO = '11')".
                        strSQL = strSQL & "(BATCH_NO = '" _
                                      & .SelectedItems(i).ListData1 & "')"
                    Else
                        strSQL = strSQL & " OR (BATCH_NO = '" _
                                      & .SelectedItems(i).ListData1 & "')"
                    End If
                Next
            End With
        End If

        strSQL = ("SELECT DISTINCT PIDNUM AS 患者番号,PNAME AS 患者氏名 " _
                  & "FROM BATCHNUM WHERE " & strSQL)
        Exit Sub

ErrorHandler:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Refills pidList with the patients of the selected batches; any error exits silently and
    ''' leaves pidList as it was.
    ''' </summary>
    Private Sub PersonListUpdate()

        On Error GoTo ErrorHandler

        Dim strSQL As String

        strSQL = ""
        If bnoList.SelectedItems.Count <> 0 Then
            Dim i As Integer
            With bnoList
                For i = 0 To .SelectedItems.Count - 1
                    If strSQL = "" Then
                        strSQL = strSQL & "(BATCH_NO = '" _
                                      & .SelectedItems(i).ListData1 & "')"
                    Else
                        strSQL = strSQL & " OR (BATCH_NO = '" _
                                      & .SelectedItems(i).ListData1 & "')"
                    End If
                Next
            End With
        End If

        ' DISTINCT collapses a patient who appears under several selected batches into one entry.
        strSQL = ("SELECT DISTINCT PIDNUM AS 患者番号,PNAME AS 患者氏名 " _
                  & "FROM BATCHNUM WHERE " & strSQL)
        ' DBItemListCreate is given a full SQL statement here, whereas on load it receives the
        ' name "BNO_List".
        pidList.DataSource = CommonAccessClass.DBItemListCreate(strSQL)
        pidList.DisplayMember = "DisplayData"
        Exit Sub

ErrorHandler:
        Exit Sub

    End Sub
End Class
