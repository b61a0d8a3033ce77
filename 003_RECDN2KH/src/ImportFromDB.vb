' Copies records from .dbf files into tables of the Access file recdn2kh.mdb. The .dbf files are
' read through a late-bound table object from PantbWrapper, and the tables are written through OLE
' DB (ImportDbf, ImportDbfForMonths) or through DAO on MakeRecordSet.db_current (ImportDbf_DAO).
' Each importer builds the target table from the source's field list, then reads the source in
' batches returned by Select. Every record's text is split with CutString and TrimChar, and a row
' is added unless a month or key check rejects it. In the I-type layout a khms file is read under
' keys built from each row of the khhd table already in the database, so khhd has to be imported
' first. The importers share the module flags, the status label and flag_Chudan, and the entry
' points call ChangeDirToWin3 before opening files by bare name.
Imports System.Runtime.InteropServices

Module ImportFromDB

    ''' <summary>
    ''' Progress text is written here every hundredth record inside the import loops. When no form
    ''' has assigned a label, the importers create a detached Label so those writes still succeed.
    ''' </summary>
    Public label_status_extImp As Label
    ''' <summary>
    ''' These two let the DAO error handlers name the failing record. ImportDbfKhmsByKhhd_DAO stores
    ''' the raw text of each record it reads and the KANJA value of the khhd row it is following.
    ''' ImportDbf_DAO clears the number to 0 at start, so a non-zero value means the failure
    ''' happened during that keyed read.
    ''' </summary>
    Public G_ImportDbfErrRec As String
    Public G_ImportDbfErrPid As Integer

    ''' <summary>
    ''' Reads an integer from an ini-style profile, given the file, section, key and the value to
    ''' return when the key is absent; strings are marshalled as ANSI. Every call here passes the
    ''' bare name drs.ini. The defaults passed (1 for the format and integration switches, 0 for the
    ''' madoguchi switch) decide the behaviour when those keys are missing.
    ''' </summary>
    Private Declare Ansi Function DRSGetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer

    ''' <summary>
    ''' Set to True once a merged khms or khhd table has been dropped and recreated. While set, a
    ''' later merged import of another month appends into the existing table instead of rebuilding
    ''' it. Within this module they are only ever set to True.
    ''' </summary>
    Public bKhmsMake As Boolean = False
    Public bKhhdMake As Boolean = False
    ''' <summary>
    ''' Forces the Integrate_ReceDN setting to 1 in ImportDbf and ImportDbf_DAO, whatever the ini
    ''' holds.
    ''' </summary>
    Public bForceIntegrate As Boolean = False
    ''' <summary>
    ''' When True, the MsgBox calls that test it are skipped. flag_Chudan is still set, so a caller
    ''' can detect the failure without a dialog.
    ''' </summary>
    Public bNoMsg As Boolean = False

    ''' <summary>
    ''' The overloads without months pass 0 for both. Each of these branches requires a non-zero
    ''' semonthTaisho, so a 0 turns off the keyed khhd index, the SEMONTH filter and the merging of
    ''' monthly tables.
    ''' </summary>
    Function ImportDbf(ByVal strTblName As String) As Integer
        Return ImportDbf(strTblName, 0, 0, Nothing)
    End Function


    Function ImportDbf(ByVal strTblName As String, _
                       ByVal semonthTaisho As Integer, _
                       ByVal semonthHeisei As Integer) As Integer
        Return ImportDbf(strTblName, semonthTaisho, semonthHeisei, Nothing)
    End Function

    ''' <summary>
    ''' Imports strTblName.dbf into the table of the same name in recdn2kh.mdb through OLE DB. It
    ''' returns -1 on success, and every other exit leaves the initial 0. The source is opened with
    ''' the shared table object. The target table is dropped and rebuilt from the field list, unless
    ''' a merged table was already made this session. Records are then read batch by batch, or, for
    ''' an I-type khms file, handed to ImportDbfKhmsByKhhd. semonthTaisho and semonthHeisei limit
    ''' which SEMONTH values are kept.
    ''' </summary>
    Function ImportDbf(ByVal strTblName As String, _
                       ByVal semonthTaisho As Integer, _
                       ByVal semonthHeisei As Integer, _
                       ByVal khhdName As String) As Integer

        Dim intSt As Integer    'Status
        Dim sSimonth As String
        Dim recCount As Integer
        Dim strFldVal As String
        Dim lSimonth As Long

        ' Any run-time error after this point jumps to ErrReturn1. That includes errors raised
        ' inside ImportDbfKhmsByKhhd, which sets no handler of its own.
        On Error GoTo ErrReturn1

        ' Selects the drs\win3 directory before any file is touched. The source is then opened by
        ' bare name (strTblName plus .dbf), and the database path below starts at the drive root.
        Call ChangeDirToWin3()
        ' PanTb is typed Object, so every call on it is late-bound and resolved by name at run
        ' time, which is why both the opendb and OpenDB spellings work.
        Dim PanTb As Object = PantbWrapper.GetGlobalPantb()    '汎用テーブルのインスタンスが生成される・共有される

        If PanTb Is Nothing Then
            If bNoMsg = False Then MsgBox("汎用テーブルオブジェクトが作成できません。処理を中止します。サポートに連絡してください。")
            flag_Chudan = 1
            Exit Function
        End If

        ' The leading backslash makes this path start at the root of the current drive, which
        ' ChangeDirToWin3 has just selected.
        Using oleDB2 As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Using conn As System.Data.OleDb.OleDbConnection = oleDB2.GetConnection()
                ' Without this, the progress updates in the record loop would have no label to
                ' write to.
                If label_status_extImp Is Nothing Then
                    label_status_extImp = New Label()
                End If

                Dim bKhms_Attach As Boolean
                Dim bOver1024 As Boolean
                Dim bIntegrateReceDN As Boolean
                Dim strDbf As String
                Dim strFldNam As String
                Dim strFldTyp As String
                Dim iIntegrReceDN As Integer
                Dim strNdx As String
                Dim intDbase3 As Integer
                Dim sMadoguchi As Integer
                Dim strWkStr As String
                Dim strRecord As String
                Dim bKeyChange As Boolean
                Dim intEo As Integer    'EOF
                Dim iCnt As Integer
                Dim StRecord As String
                Dim strKeyVal As String
                Dim dataTable As System.Data.DataTable
                Dim intTt As Integer    'Transaction count
                Dim strarrVal As String
                Dim lastDate As String
                Dim objDatarow As System.Data.DataRow
                Dim lonVal As Long

                If strTblName.IndexOf("rdtrc") = -1 Then
                    intDbase3 = DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1)
                Else
                    intDbase3 = DRSGetProfileInt("drs.ini", "getu", "RDT_format_dbase3", 1)
                End If
                ' With the default of 1, or when bForceIntegrate is set, an eight-character khhd
                ' or khms name given with a month is merged below into a table named by its first
                ' four characters.
                iIntegrReceDN = DRSGetProfileInt("drs.ini", "getu", "Integrate_ReceDN", 1)
                If bForceIntegrate Then
                    iIntegrReceDN = 1
                End If

                ImportDbf = 0

                strDbf = strTblName + ".dbf"

                If strTblName.IndexOf("khms") >= 0 Or strTblName.IndexOf("khhd") >= 0 Then
                    PanTb.opendb(strDbf, "")

                    strWkStr = PanTb.GetFieldInfo()
                    PanTb.closedb()
                    'khmsかkhhd(どちらも周産期情報あり)かつI型ならば
                    If strWkStr.Contains(" I ") Then
                        intDbase3 = 0
                    Else
                        intDbase3 = 1
                    End If
                End If

                bKhms_Attach = False
                bOver1024 = False
                ' An I-type khhd file read with a month goes through an index whose first key
                ' field is SEMONTH. The index file name takes whatever follows the first four
                ' characters of the table name, so khhd1234 gives khhd21234.ndx and plain khhd
                ' gives khhd2.ndx. An existing index is attached as is. Otherwise, except for
                ' plain khhd, the index is built and the file reopened with it. bKhms_Attach
                ' records success and enables the keyed reads later.
                If strTblName.IndexOf("khhd") >= 0 And Not semonthTaisho = 0 And intDbase3 = 0 Then
                    strNdx = "khhd2" + strTblName.Substring(4) + ".ndx"
                    intSt = PanTb.opendb(strDbf, strNdx)
                    If intSt = 0 Then
                        bKhms_Attach = True    '1024インデックス用
                        PanTb.AttachIndex(strNdx)
                    ElseIf strTblName <> "khhd" Then
                        intSt = PanTb.OpenDB(strDbf, "")
                        intSt = PanTb.CreateIndex(strNdx, "SEMONTH KANJA PAPERID HOHDL SIMONTH")
                        intSt = PanTb.CloseDB()
                        intSt = PanTb.OpenDB(strDbf, strNdx)
                        If intSt = 0 Then
                            bKhms_Attach = True    '1024インデックス用
                            PanTb.AttachIndex(strNdx)
                        End If
                    End If
                ElseIf strTblName.IndexOf("khms") >= 0 And intDbase3 = 0 Then  '所属khhdのインデックスか采配番号でリードするため
                    ' For I-type khms files, the index named after the table plus .ndx is attached
                    ' when it opens. ImportDbfKhmsByKhhd later sets its keys on this open file.
                    strNdx = strTblName & ".ndx"
                    intSt = PanTb.opendb(strDbf, strNdx)
                    If intSt = 0 Then
                        PanTb.AttachIndex(strNdx)
                        bOver1024 = True
                    End If
                End If

                ' If neither index path left the file open, it is opened without an index. That
                ' also replaces any failure status left by the index attempts.
                If Not bKhms_Attach And Not bOver1024 Then
                    intSt = PanTb.opendb(strDbf, "")
                End If

                ' Only these four exact names return quietly when the open fails, with no message,
                ' no flag_Chudan and a result of 0. Any other name continues past this check with
                ' a non-zero status.
                If intSt <> 0 And _
                    (strTblName = "khhd" _
                    Or strTblName = "khms" _
                    Or strTblName = "dpckhhd" _
                    Or strTblName = "dpckhms") Then
                    conn.Close()
                    conn.Dispose()
                    PanTb = Nothing
                    Exit Function
                End If

                ' A non-zero SOUGOU_BYOUIN value adds a SHINRYOCODE column and extra index fields,
                ' and makes the record loop extract a code for that column. The default is 0.
                sMadoguchi = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)
                bIntegrateReceDN = True
                ' Merging applies only when integration is on, a month is given, and the name
                ' contains khhd or khms and is exactly eight characters long. The target name is
                ' then cut to its first four characters, so khhd1234 loads into a table named khhd
                ' while strDbf still names the monthly file. If this session already built that
                ' merged table, bIntegrateReceDN becomes False and the rows are appended instead.
                If iIntegrReceDN = 1 And semonthTaisho > 0 _
                    And (strTblName.IndexOf("khhd") >= 0 Or strTblName.IndexOf("khms") >= 0) _
                    And strTblName.Length = 8 Then
                    strTblName = strTblName.Substring(0, 4)    'khhd/khms 年号年月から年号年

                    If (strTblName = "khhd" Or strTblName = "dpckhhd") And bKhhdMake Then
                        bIntegrateReceDN = False
                    End If

                    If (strTblName = "khms" Or strTblName = "dpckhms") And bKhmsMake Then
                        bIntegrateReceDN = False
                    End If
                End If

                ' Otherwise the target is dropped if present and rebuilt. For khhd and khms names
                ' (or their dpc forms) the matching make flag is set, so the next merged month
                ' appends.
                If bIntegrateReceDN Then
                    oleDB2.DeleteTableWhenExist(strTblName)

                    If strTblName = "khhd" Or strTblName = "dpckhhd" Then bKhhdMake = True
                    If strTblName = "khms" Or strTblName = "dpckhms" Then bKhmsMake = True

                    ' The table is created with no columns, and each column is then added by its
                    ' own ALTER TABLE in field-list order.
                    strRecord = "CREATE TABLE " + strTblName
                    Dim cmdCreate As System.Data.OleDb.OleDbCommand = conn.CreateCommand
                    cmdCreate.CommandText = strRecord
                    cmdCreate.ExecuteNonQuery()
                    cmdCreate.Dispose()

                    ' The field list is comma-separated. In each entry the first space-separated
                    ' word becomes the column name (held in strFldTyp) and the second the type
                    ' letter (held in strFldVal), so an entry KANJA N 10 gives a FLOAT8 column
                    ' KANJA in the dBASE branch. NUMBER is renamed NUM both here and in the record
                    ' parser. The two renames must stay in step, or the values would find no
                    ' column.
                    strFldNam = PanTb.GetFieldInfo()

                    ' With madoguchi set to exactly 1, the source must contain SHINRYOKA. This
                    ' message is shown even when bNoMsg is set, and the empty table created above
                    ' stays in the database.
                    If sMadoguchi = 1 And Not strFldNam.Contains("SHINRYOKA") Then
                        MessageBox.Show("旧総合病院ですがSHINRYOKAフィールドが存在しません。処理を中止します。")
                        flag_Chudan = 1
                        Exit Function
                    End If

                    Dim cmdAlter As System.Data.OleDb.OleDbCommand = conn.CreateCommand

                    While strFldNam <> ""
                        strWkStr = CutString(strFldNam, ",")    '1つのフィールドの情報を切り出す
                        strFldTyp = Trim(CutString(strWkStr, " "))    'フィールドタイプとフィルド属性に分け作成
                        If strFldTyp = "NUMBER" Then strFldTyp = "NUM"
                        strFldVal = Trim(CutString(strWkStr, " "))

                        If intDbase3 = 0 Then
                            Select Case strFldVal
                                Case "C"
                                    ' character
                                    strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " TEXT"
                                    cmdAlter.CommandText = strRecord
                                    cmdAlter.ExecuteNonQuery()
                                Case "I"
                                    ' Int
                                    strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " FLOAT8"
                                    cmdAlter.CommandText = strRecord
                                    cmdAlter.ExecuteNonQuery()
                                Case Else
                                    ' その他
                                    strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " TEXT"
                                    cmdAlter.CommandText = strRecord
                                    cmdAlter.ExecuteNonQuery()
                            End Select
                        Else
                            Select Case strFldVal
                                Case "C"
                                    ' character
                                    strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " TEXT"
                                    cmdAlter.CommandText = strRecord
                                    cmdAlter.ExecuteNonQuery()
                                Case "N"
                                    ' NUMBER
                                    strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " FLOAT8"
                                    cmdAlter.CommandText = strRecord
                                    cmdAlter.ExecuteNonQuery()
                                Case Else
                                    ' その他
                                    strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " TEXT"
                                    cmdAlter.CommandText = strRecord
                                    cmdAlter.ExecuteNonQuery()
                            End Select
                        End If
                    End While

                    ' SHINRYOCODE has no field of its own in the source; the record loop fills it
                    ' from SHINRYOKA text.
                    If sMadoguchi <> 0 Then
                        strRecord = "ALTER TABLE " + strTblName + " ADD SHINRYOCODE FLOAT8"
                        cmdAlter.CommandText = strRecord
                        cmdAlter.ExecuteNonQuery()
                    End If

                    cmdAlter.Dispose()

                    Dim cmdIndex As System.Data.OleDb.OleDbCommand = conn.CreateCommand

                    ' The index is named after the table plus ndx. Madoguchi imports index KANJA,
                    ' HOHDL, SHINRYOCODE and PAPERID, and other imports index KANJA and HOHDL. An
                    ' rdtrc table replaces either with an index on PIDNUM alone.
                    If sMadoguchi <> 0 Then
                        strRecord = "CREATE INDEX " + strTblName + "ndx ON " + strTblName + "(KANJA,HOHDL,SHINRYOCODE,PAPERID)"
                    Else
                        strRecord = "CREATE INDEX " + strTblName + "ndx ON " + strTblName + "(KANJA,HOHDL)"
                    End If

                    If strTblName.IndexOf("rdtrc") <> -1 Then
                        strRecord = "CREATE INDEX " + strTblName + "ndx ON " + strTblName + "(PIDNUM)"
                    End If

                    cmdIndex.CommandText = strRecord
                    cmdIndex.ExecuteNonQuery()
                    cmdIndex.Dispose()
                End If

                ' The I-type khms load takes this path only when the target name is exactly khms,
                ' whether it was given so or produced by the merge cut. It is driven by the khhd
                ' table already stored in the database rather than read sequentially, so khhd must
                ' be loaded first. The helper's return value is overwritten with -1 below once it
                ' finishes.
                If strTblName = "khms" And intDbase3 = 0 Then
                    ImportDbf = ImportDbfKhmsByKhhd(strTblName, semonthTaisho, semonthHeisei, "khhd", PanTb)
                Else
                    StRecord = New String(" "c, 1000)
                    ' When the SEMONTH-led khhd index is attached, the key is set to semonthTaisho
                    ' so that Select returns that month's records. The I-type key comes from
                    ' Henrei.HexIndex with length 4. The dBASE key turns the first five characters
                    ' of the month, written in decimal, into hex character codes, so 12345 becomes
                    ' 0x3132333435 with length 5. The month must therefore print with at least
                    ' five digits.
                    If bKhms_Attach And Not semonthTaisho = 0 Then 'インデックスが対象と平成で異なる場合を考慮
                        If intDbase3 = 0 Then
                            strKeyVal = "0x" + Henrei.HexIndex(semonthTaisho, 8)
                            intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 4)
                        Else
                            strarrVal = semonthTaisho    'integerをstringにすることで結果自動的に右詰めになる
                            strKeyVal = "0x" + Hex(Asc(Mid$(strarrVal, 1))) + _
                                               Hex(Asc(Mid$(strarrVal, 2))) + _
                                               Hex(Asc(Mid$(strarrVal, 3))) + _
                                               Hex(Asc(Mid$(strarrVal, 4))) + _
                                               Hex(Asc(Mid$(strarrVal, 5)))
                            intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 5)
                        End If
                    End If

                    ' A first pass walks every batch only to total the record count shown in the
                    ' progress text. Select(1) then restarts at the first batch, and Movetop
                    ' positions on its first record. A batch of exactly 1024 records is treated as
                    ' meaning that Select(2) may return more.
                    intTt = 0
                    intEo = PanTb.Select(1)
                    While intEo > 0
                        intTt = intTt + intEo
                        intEo = PanTb.Select(2)
                    End While

                    intEo = PanTb.Select(1)
                    Call PanTb.Movetop()

                    bKeyChange = False
                    ' If the first month's key found nothing and a different second month is
                    ' given, the key switches to semonthHeisei before reading starts. bKeyChange
                    ' marks that the second key is in use, so the loop stops after its batches.
                    If intEo = 0 And bKhms_Attach And Not semonthHeisei = 0 And Not semonthTaisho = semonthHeisei Then
                        If intDbase3 = 0 Then
                            strKeyVal = "0x" + Henrei.HexIndex(semonthHeisei, 8)
                            intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 4)
                        Else
                            strarrVal = semonthHeisei
                            strKeyVal = "0x" + Hex(Asc(Mid$(strarrVal, 1))) + _
                                               Hex(Asc(Mid$(strarrVal, 2))) + _
                                               Hex(Asc(Mid$(strarrVal, 3))) + _
                                               Hex(Asc(Mid$(strarrVal, 4))) + _
                                               Hex(Asc(Mid$(strarrVal, 5)))
                            intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 5)
                        End If
                        intEo = PanTb.Select(1)
                        Call PanTb.Movetop()
                        bKeyChange = True
                    End If
                    ' Rows are collected in this DataTable and written in a single UpdateDataTable
                    ' call after the last batch, so every imported row is held in memory until
                    ' then.
                    dataTable = oleDB2.OpenDataTable(strTblName)
                    Do While intEo <> 0
                        For iCnt = 0 To intEo - 1
                            ' Every hundredth record after the first hundred of a batch, DoEvents
                            ' lets the window repaint and the label is updated. recCount advances
                            ' by 100 each time, so a full batch of 1024 updates at 100 through
                            ' 1000, ten times.
                            If iCnt >= 100 And iCnt Mod 100 = 0 Then
                                System.Windows.Forms.Application.DoEvents()
                                label_status_extImp.Text = "データベースをインポートしています…" & recCount & "件目/" & CStr(intTt) & "件中を処理しています"
                                recCount = recCount + 100
                            End If
                            objDatarow = dataTable.NewRow()

                            StRecord = ""
                            ' The cursor advances right after the record text is fetched, so the
                            ' skip below can jump to NextDbRecord without moving it.
                            StRecord = PanTb.getfields()
                            Call PanTb.MoveNext()

                            ' Records whose text starts with an asterisk, and empty ones, produce
                            ' no row.
                            If Left$(StRecord, 1) = "*" Or Len(StRecord) = 0 Then
                                GoTo NextDbRecord
                            End If

                            ' bAddReturn marks a record whose SEMONTH falls outside the requested
                            ' months. Its row is still built but never added.
                            Dim bIndexMismatch As Boolean = False
                            Dim bAddReturn As Boolean = False
                            ' Each pass consumes one field from StRecord: its name, its type
                            ' letter, a third word that is skipped, and then its value. For NAME C
                            ' 5 "AB", the first three cuts give NAME, C and 5. The next two cuts
                            ' on the quote leave AB" which TrimChar reduces to AB, and the final
                            ' cut removes the comma. A numeric field such as CNT N 3 12, yields 12
                            ' once the comma is trimmed.
                            While StRecord <> ""
                                strFldNam = Trim$(CutString(StRecord, " "))
                                If strFldNam = "NUMBER" Then strFldNam = "NUM"
                                strFldTyp = Trim$(CutString(StRecord, " "))
                                strWkStr = CutString(StRecord, " ")    'タイプ空白サイズの読み飛ばし

                                If intDbase3 = 0 Then
                                    'phasedb用編集
                                    Select Case strFldTyp
                                        Case "C"
                                            strWkStr = CutString(StRecord, Chr(34))    '最初の""切り出し
                                            strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                            strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                            strWkStr = CutString(StRecord, ",")        '読み飛ばし
                                            If strFldVal = "" Then
                                                strFldVal = " "
                                            End If
                                            ' A field with no column of that name is skipped with
                                            ' Continue While. Its value has already been cut from
                                            ' StRecord, so the next pass still starts at a field
                                            ' name.
                                            If Not dataTable.Columns.Contains(strFldNam) Then Continue While
                                            objDatarow(strFldNam) = strFldVal

                                        Case "I"
                                            strFldVal = Trim(CutString(StRecord, ","))
                                            strFldVal = Trim(TrimChar(strFldVal, ","))
                                            If Not dataTable.Columns.Contains(strFldNam) Then Continue While
                                            ' Val reads the leading number, so 12 stays 12, while
                                            ' empty or non-numeric text gives 0.
                                            objDatarow(strFldNam) = Val(strFldVal)
                                    End Select
                                Else
                                    'dBASE3用編集
                                    Select Case strFldTyp
                                        Case "C"
                                            strWkStr = CutString(StRecord, Chr(34))    '最初の""切り出し
                                            strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                            strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                            strWkStr = CutString(StRecord, ",")        '読み飛ばし
                                            If strFldVal = "" Then
                                                strFldVal = " "
                                            End If
                                            If Not dataTable.Columns.Contains(strFldNam) Then Continue While
                                            objDatarow(strFldNam) = strFldVal

                                        Case "N"
                                            strFldVal = Trim(CutString(StRecord, ","))
                                            strFldVal = Trim(TrimChar(strFldVal, ","))
                                            If Not dataTable.Columns.Contains(strFldNam) Then Continue While
                                            objDatarow(strFldNam) = Val(strFldVal)
                                    End Select
                                End If

                                ' The month filter runs only when the keyed index is not attached;
                                ' otherwise the key already selects by month. With semonthTaisho
                                ' 12345 and semonthHeisei 0, a SEMONTH of 12346 marks the row to
                                ' be dropped and 12345 keeps it. With semonthTaisho 0 nothing is
                                ' dropped.
                                If Not bKhms_Attach And strFldNam = "SEMONTH" Then
                                    lSimonth = CLng(Val(strFldVal))
                                    If Not semonthTaisho = 0 And Not semonthTaisho = lSimonth And Not semonthHeisei = lSimonth Then
                                        bAddReturn = True
                                    End If
                                End If

                                ' For madoguchi imports, a code for SHINRYOCODE is taken from the
                                ' field text, and lSimonth holds the value parsed by the SEMONTH
                                ' check above. From 42205 on, the whole SHINRYOKA value is used.
                                ' Below that, a value starting with IR and longer than two
                                ' characters supplies its sixth comma-separated item.
                                If sMadoguchi Then
                                    If lSimonth >= 42205 Then
                                        '平成十八年四月以降の場合
                                        If strFldNam = "SHINRYOKA" Then
                                            sSimonth = strFldVal
                                        End If
                                    Else
                                        '平成十七年三月以前の場合
                                        If Left$(strFldVal, 2) = "IR" And Not Len(strFldVal) = 2 Then
                                            ' The five cuts discard the first five comma-separated
                                            ' items, the sixth cut takes the next one, and
                                            ' TrimChar drops its comma, so IR,a,b,c,d,E,f yields
                                            ' E. The value has already been stored in the row, so
                                            ' cutting strFldVal here leaves the stored column
                                            ' unchanged.
                                            For lonVal = 0 To 4
                                                sSimonth = CutString(strFldVal, ",")
                                            Next
                                            strFldVal = CutString(strFldVal, ",")
                                            sSimonth = TrimChar(strFldVal, ",")
                                        End If
                                    End If
                                End If
                            End While

                            ' The captured code is stored only when it is non-empty.
                            If sMadoguchi And Not sSimonth = "" Then
                                objDatarow("SHINRYOCODE") = sSimonth
                            End If

                            If bAddReturn = False Then
                                dataTable.Rows.Add(objDatarow)
                            End If

NextDbRecord:
                        Next

                        ' A full batch of 1024 asks Select(2) for the next one. A shorter batch
                        ' ends the current key. If the second month has not yet been tried and
                        ' applies, the key switches to semonthHeisei and reading restarts;
                        ' otherwise intEo = 0 ends the loop. bKeyChange is set even when no second
                        ' key applies, so this switch happens at most once.
                        If intEo = 1024 Then
                            intEo = PanTb.Select(2)
                            If intEo <> 0 Then Call PanTb.Movetop()
                        Else
                            If bKeyChange Then
                                intEo = 0
                            Else
                                bKeyChange = True
                                If bKhms_Attach And Not semonthHeisei = 0 And Not semonthTaisho = semonthHeisei Then
                                    If intDbase3 = 0 Then
                                        strKeyVal = "0x" + Henrei.HexIndex(semonthHeisei, 8)
                                        intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 4)
                                    Else
                                        lastDate = semonthHeisei
                                        strKeyVal = "0x" + Hex(Asc(Mid$(lastDate, 1))) + _
                                                           Hex(Asc(Mid$(lastDate, 2))) + _
                                                           Hex(Asc(Mid$(lastDate, 3))) + _
                                                           Hex(Asc(Mid$(lastDate, 4))) + _
                                                           Hex(Asc(Mid$(lastDate, 5)))
                                        intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 5)
                                    End If
                                    intEo = PanTb.Select(1)
                                    Call PanTb.Movetop()
                                Else
                                    intEo = 0
                                End If
                            End If
                        End If
                    Loop

                    oleDB2.UpdateDataTable(dataTable)
                End If

                ' On success the source is zapped and closed and the reference dropped before
                ' returning -1. The Using blocks then dispose the connection and the database
                ' wrapper.
                PanTb.Zap()
                PanTb.closedb()
                PanTb = Nothing
                ImportDbf = -1     '正常終了
                Exit Function
            End Using
        End Using

' Every error that reaches here gets the same missing-file message, naming strTblName, which by
' then may be the shortened merged name. The result stays 0 and flag_Chudan is set.
ErrReturn1:
        If Not PanTb Is Nothing Then
            PanTb.closedb()
            PanTb = Nothing
        End If
        If bNoMsg = False Then
            MsgBox("指定した計算月に対応するレセプト電算請求データファイル(" & strTblName & ".dbf)がありません。" & vbCrLf _
                   & "月末計算処理で計算月の電算請求データを作成してください。処理を中断します。")
        End If
        Err.Clear()
        flag_Chudan = 1
        Exit Function

    End Function 'ImportDbf

    ''' <summary>
    ''' Scans the recordset's fields for an exact name and returns at the first match. Each field
    ''' passed over is released with Marshal.ReleaseComObject, so the scan does not keep one COM
    ''' reference per column.
    ''' </summary>
    Function ExistField(ByRef rs As DAO.Recordset, ByVal fieldName As String) As Boolean
        For Each fld As DAO.Field In rs.Fields
            If fld.Name = fieldName Then Return True
            Marshal.ReleaseComObject(fld)
        Next
        Return False
    End Function


    ''' <summary>
    ''' Copies the field names into an array once, releasing each DAO field object. The DAO import
    ''' can then test a column with Array.IndexOf for every parsed field instead of walking the
    ''' Fields collection each time.
    ''' </summary>
    Function MakeFieldList(ByRef rs As DAO.Recordset) As String()
        Dim fld As DAO.Field
        Dim lst As New List(Of String)
        For Each fld In rs.Fields
            lst.Add(fld.Name)
            Marshal.ReleaseComObject(fld)
        Next fld
        Return lst.ToArray
    End Function
    '
    '---------------------------------------------------------------------
    '   機能：積み込みルーチン ver. 1.0
    '   返値：0   :正常終了
    '         非0 :エラー
    '---------------------------------------------------------------------
    Function ImportDbf_DAO(ByVal strTblName As String) As Integer
        ' As with ImportDbf, the shorter overloads pass 0 months, which disables month keys, the
        ' month filter and merging.
        Return ImportDbf_DAO(strTblName, 0, 0, Nothing)
    End Function
    Function ImportDbf_DAO(ByVal strTblName As String, ByVal semonthTaisho As Integer, ByVal semonthHeisei As Integer) As Integer
        Return ImportDbf_DAO(strTblName, semonthTaisho, semonthHeisei, Nothing)
    End Function

    ''' <summary>
    ''' DAO counterpart of ImportDbf, working on MakeRecordSet.db_current; it returns -1 on success
    ''' and 0 otherwise. It differs in several ways: it also runs the I-type test on ddms and ddhd
    ''' files, and it rebuilds the khhd month index every time that path applies. It also appends a
    ''' SEI9BIMODE column and keeps a stage description in strStr for the error message. An I-type
    ''' khms load goes to ImportDbfKhmsByKhhd_DAO.
    ''' </summary>
    Function ImportDbf_DAO(ByVal strTblName As String, _
                       ByVal semonthTaisho As Integer, _
                       ByVal semonthHeisei As Integer, _
                       ByVal khhdName As String) As Integer
        Dim intSt As Integer    'Status
        Dim sSimonth As String
        Dim recCount As Integer
        Dim strFldVal As String
        Dim lSimonth As Long

        ' Cleared here so the error handler can tell whether the failure came during the keyed
        ' khms read, which fills in this number.
        G_ImportDbfErrPid = 0
        On Error GoTo ErrReturn1

        Dim bKhms_Attach As Boolean
        Dim bOver1024 As Boolean
        Dim bIntegrateReceDN As Boolean
        Dim db As DAO.Database = MakeRecordSet.db_current
        Dim strDbf As String
        ' strStr is overwritten at each stage with a short marker, and during parsing with the
        ' record text and field names, so the message in ErrReturn1 shows where processing
        ' stopped.
        Dim strStr As String = "ImportDbf_DAO Start"
        If label_status_extImp Is Nothing Then
            label_status_extImp = New Label()
        End If
        Dim strFldNam As String
        Dim strFldTyp As String
        Dim iIntegrReceDN As Integer
        Dim strNdx As String
        Dim intDbase3 As Integer
        Dim PanTb As Object
        Dim sMadoguchi As Integer
        Dim table As DAO.TableDef
        Dim strWkStr As String
        Dim index As Object
        Dim fld As Object
        Dim bKeyChange As Boolean
        Dim intEo As Integer    'EOF
        Dim StRecord As String
        Dim iCnt As Integer
        Dim strKeyVal As String
        Dim dataTable As DAO.Recordset
        Dim intTt As Integer    'Transaction count
        Dim strarrVal As String
        Dim lastDate As String
        Dim fldLst() As String
        Dim lonVal As Long
        Dim tField As DAO.TableDef
        Dim tIndex As DAO.TableDef
        Dim objIndex As Object

        If strTblName.IndexOf("rdtrc") = -1 Then
            intDbase3 = DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1)
        Else
            intDbase3 = DRSGetProfileInt("drs.ini", "getu", "RDT_format_dbase3", 1)
        End If
        iIntegrReceDN = DRSGetProfileInt("drs.ini", "getu", "Integrate_ReceDN", 1)    'RDTRC形式を採用してもKHMS/KHHDは統合にならない。このため採用。
        If bForceIntegrate Then
            iIntegrReceDN = 1
        End If

        ImportDbf_DAO = 0

        Call ChangeDirToWin3()
        PanTb = PantbWrapper.GetGlobalPantb()    '汎用テーブルのインスタンスが生成される・共有される

        strStr = "汎用テーブルオブジェクト作成前"

        If PanTb Is Nothing Then
            If bNoMsg = False Then MsgBox("汎用テーブルオブジェクトが作成できません。処理を中止します。サポートに連絡してください。")
            flag_Chudan = 1
            Exit Function
        End If

        strStr = "汎用テーブルオブジェクト作成後"

        strDbf = strTblName + ".dbf"

        ' Same I-type test as in ImportDbf, widened here to ddms and ddhd names.
        If strTblName.IndexOf("khms") >= 0 Or _
           strTblName.IndexOf("khhd") >= 0 Or _
           strTblName.IndexOf("ddms") >= 0 Or _
           strTblName.IndexOf("ddhd") >= 0 Then
            PanTb.opendb(strDbf, "")

            strWkStr = PanTb.GetFieldInfo()
            PanTb.closedb()
            'khmsかkhhd(どちらも周産期情報あり)かつI型ならば
            If strWkStr.Contains(" I ") Then
                intDbase3 = 0
            Else
                intDbase3 = 1
            End If

        End If

        strStr = "テーブルオープン前"

        bKhms_Attach = False
        bOver1024 = False
        ' Here the SEMONTH-led index is created afresh each time and the file reopened with it; no
        ' existing index file is tried first.
        If strTblName.IndexOf("khhd") >= 0 And Not semonthTaisho = 0 And intDbase3 = 0 Then
            strNdx = "khhd2" + strTblName.Substring(4) + ".ndx"
            intSt = PanTb.OpenDB(strDbf, "")
            intSt = PanTb.CreateIndex(strNdx, "SEMONTH KANJA PAPERID HOHDL SIMONTH")
            intSt = PanTb.CloseDB()
            intSt = PanTb.OpenDB(strDbf, strNdx)
            If intSt = 0 Then
                bKhms_Attach = True    '1024インデックス用
                PanTb.AttachIndex(strNdx)
            End If
        ElseIf strTblName.IndexOf("khms") >= 0 And intDbase3 = 0 Then  '所属khhdのインデックスか采配番号でリードするため
            strNdx = strTblName & ".ndx"
            intSt = PanTb.opendb(strDbf, strNdx)
            If intSt = 0 Then
                PanTb.AttachIndex(strNdx)
                bOver1024 = True
            End If
        End If

        If Not bKhms_Attach And Not bOver1024 Then
            intSt = PanTb.opendb(strDbf, "")
        End If

        ' As in ImportDbf, the four fixed names return 0 quietly when the open fails; here only
        ' the table reference is dropped.
        If intSt <> 0 And _
            (strTblName = "khhd" _
            Or strTblName = "khms" _
            Or strTblName = "dpckhhd" _
            Or strTblName = "dpckhms") Then
            PanTb = Nothing
            Exit Function
        End If

        strStr = "テーブルオープン後"
        sMadoguchi = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)


        bIntegrateReceDN = True
        If iIntegrReceDN = 1 And semonthTaisho > 0 _
            And (strTblName.IndexOf("khhd") >= 0 Or strTblName.IndexOf("khms") >= 0) _
            And strTblName.Length = 8 Then
            strTblName = strTblName.Substring(0, 4)    'khhd/khms 年号年月から年号年

            If (strTblName = "khhd" Or strTblName = "dpckhhd") And bKhhdMake Then
                bIntegrateReceDN = False
            End If

            If (strTblName = "khms" Or strTblName = "dpckhms") And bKhmsMake Then
                bIntegrateReceDN = False
            End If
        End If

        ' Any TableDef with this name is deleted before the new one is defined.
        If bIntegrateReceDN Then
            'make table
            For Each table In db.TableDefs
                If table.Name = strTblName Then
                    db.TableDefs.Delete(strTblName)
                    Exit For
                End If
            Next

            ' Fields are appended to the TableDef before it is appended to the database, and the
            ' index only after that, since DAO requires a new table to hold at least one field
            ' when it is appended. tField and tIndex are further references to this same TableDef.
            table = db.CreateTableDef(strTblName)

            If strTblName = "khhd" Or strTblName = "dpckhhd" Then bKhhdMake = True
            If strTblName = "khms" Or strTblName = "dpckhms" Then bKhmsMake = True

            If table Is Nothing Then
                If bNoMsg = False Then
                    MsgBox(strTblName + "テーブルが作成できませんでした。処理を中断します。サポートに連絡してください。")
                End If
                flag_Chudan = 1
                Exit Function
            End If

            strStr = "インポート中"

            strFldNam = PanTb.GetFieldInfo()
            tField = table

            ' Field entries are split as in ImportDbf. C becomes dbText, the numeric letter of the
            ' active layout becomes dbDouble, and anything else becomes dbText.
            Do While strFldNam <> ""
                strWkStr = CutString(strFldNam, ",")    '1つのフィールドの情報を切り出す
                strFldTyp = Trim$(CutString(strWkStr, " "))    'フィールドタイプとフィルド属性に分け作成
                If strFldTyp = "NUMBER" Then strFldTyp = "NUM"
                strFldVal = Trim(CutString(strWkStr, " "))
                If intDbase3 = 0 Then
                    Select Case strFldVal
                        Case "C"
                            tField.Fields.Append(tField.CreateField(strFldTyp, DAO.DataTypeEnum.dbText))
                        Case "I"
                            tField.Fields.Append(tField.CreateField(strFldTyp, DAO.DataTypeEnum.dbDouble))
                        Case Else
                            tField.Fields.Append(tField.CreateField(strFldTyp, DAO.DataTypeEnum.dbText))
                    End Select
                Else
                    Select Case strFldVal
                        Case "C"
                            tField.Fields.Append(tField.CreateField(strFldTyp, DAO.DataTypeEnum.dbText))
                        Case "N"
                            tField.Fields.Append(tField.CreateField(strFldTyp, DAO.DataTypeEnum.dbDouble))
                        Case Else
                            tField.Fields.Append(tField.CreateField(strFldTyp, DAO.DataTypeEnum.dbText))
                    End Select
                End If
            Loop

            If sMadoguchi Then
                tField.Fields.Append(tField.CreateField("SHINRYOCODE", DAO.DataTypeEnum.dbDouble))
            End If

            ' SEI9BIMODE is appended to every table built here, after any SHINRYOCODE. The record
            ' loop fills it only if the source carries a field of that name.
            tField.Fields.Append(tField.CreateField("SEI9BIMODE", DAO.DataTypeEnum.dbDouble))
            tField = Nothing

            strStr = "テーブル作成前"
            db.TableDefs.Append(table)
            strStr = "テーブル作成後"

            tIndex = table
            strStr = "インデックス作成1"

            strStr = "インデックス作成2"
            ' The index takes the table name plus ndx and orders by KANJA and HOHDL, with
            ' SHINRYOCODE and PAPERID added for madoguchi imports; there is no PIDNUM variant.
            ' Refresh makes the appended index visible in the Indexes collection.
            index = tIndex.CreateIndex(strTblName + "ndx")
            strStr = "インデックス作成3"
            objIndex = index
            strStr = "インデックス作成4"

            strStr = "インデックス作成4-1"
            fld = index.CreateField("KANJA")
            strStr = "インデックス作成4-2"
            index.Fields.Append(fld)
            strStr = "インデックス作成5"
            index.Fields.Append(index.CreateField("HOHDL"))


            strStr = "インデックス作成6"

            If sMadoguchi Then
                strStr = "インデックス作成7"
                index.Fields.Append(index.CreateField("SHINRYOCODE"))

                strStr = "インデックス作成8"
                index.Fields.Append(index.CreateField("PAPERID"))
                strStr = "インデックス作成9"
            End If

            objIndex = Nothing
            strStr = "インデックス作成10"
            tIndex.Indexes.Append(index)
            strStr = "インデックス作成11"
            tIndex.Indexes.Refresh()
            strStr = "インデックス作成12"
            tIndex = Nothing
            strStr = "インデックス作成後"

        End If

        ' As in ImportDbf, an I-type khms load is handed to the keyed helper, which reads the khhd
        ' table from the same DAO database.
        If strTblName = "khms" And intDbase3 = 0 Then
            ImportDbf_DAO = ImportDbfKhmsByKhhd_DAO(strTblName, semonthTaisho, semonthHeisei, "khhd", PanTb)
        Else
            StRecord = New String(" "c, 1000)
            strStr = "select前"
            If bKhms_Attach And Not semonthTaisho = 0 Then 'インデックスが対象と平成で異なる場合を考慮
                If intDbase3 = 0 Then
                    strKeyVal = "0x" + Henrei.HexIndex(semonthTaisho, 8)
                    intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 4)
                Else
                    strarrVal = semonthTaisho    'integerをstringにすることで結果自動的に右詰めになる
                    strKeyVal = "0x" + Hex(Asc(Mid$(strarrVal, 1))) + _
                                       Hex(Asc(Mid$(strarrVal, 2))) + _
                                       Hex(Asc(Mid$(strarrVal, 3))) + _
                                       Hex(Asc(Mid$(strarrVal, 4))) + _
                                       Hex(Asc(Mid$(strarrVal, 5)))
                    intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 5)
                End If
            End If

            ' The counting pass, first batch and second-month switch follow ImportDbf. The target
            ' recordset is opened only after counting.
            intTt = 0
            intEo = PanTb.Select(1)
            While intEo > 0
                intTt = intTt + intEo
                intEo = PanTb.Select(2)
            End While

            intEo = PanTb.Select(1)
            Call PanTb.Movetop()
            dataTable = db.OpenRecordset(strTblName)

            strStr = "キーセット前"

            bKeyChange = False
            If intEo = 0 And bKhms_Attach And Not semonthHeisei = 0 And Not semonthTaisho = semonthHeisei Then
                If intDbase3 = 0 Then
                    strKeyVal = "0x" + Henrei.HexIndex(semonthHeisei, 8)
                    intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 4)
                Else
                    strarrVal = semonthHeisei
                    strKeyVal = "0x" + Hex(Asc(Mid$(strarrVal, 1))) + _
                                       Hex(Asc(Mid$(strarrVal, 2))) + _
                                       Hex(Asc(Mid$(strarrVal, 3))) + _
                                       Hex(Asc(Mid$(strarrVal, 4))) + _
                                       Hex(Asc(Mid$(strarrVal, 5)))
                    intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 5)
                End If
                intEo = PanTb.Select(1)
                Call PanTb.Movetop()
                bKeyChange = True
            End If

            With dataTable
                ' The field names are listed once so each parsed field can be checked with
                ' Array.IndexOf. A name not in the list is skipped after its value has been cut,
                ' which keeps the parser aligned.
                fldLst = MakeFieldList(dataTable)
                Do While intEo <> 0
                    For iCnt = 0 To intEo - 1
                        If iCnt >= 100 And iCnt Mod 100 = 0 Then
                            System.Windows.Forms.Application.DoEvents()
                            label_status_extImp.Text = "データベースをインポートしています…" & recCount & "件目/" & CStr(intTt) & "件中を処理しています"
                            recCount = recCount + 100
                        End If

                        ' AddNew starts a record for every source record read. Only a record that
                        ' passes the month filter reaches Update, which saves it.
                        .AddNew()

                        StRecord = ""
                        StRecord = PanTb.getfields()
                        Call PanTb.MoveNext()

                        If Left$(StRecord, 1) = "*" Or Len(StRecord) = 0 Then
                            GoTo NextDbRecord
                        End If
                        ' The raw record is kept in strStr, and each field name is appended as it
                        ' is reached, so an error message shows how far parsing got.
                        strStr = "レコード処理 レコード内容：" & StRecord
                        Dim bIndexMismatch As Boolean = False
                        Dim bAddReturn As Boolean = False
                        While StRecord <> ""
                            strFldNam = Trim$(CutString(StRecord, " "))
                            If strFldNam = "NUMBER" Then strFldNam = "NUM"
                            strFldTyp = Trim$(CutString(StRecord, " "))
                            strWkStr = CutString(StRecord, " ")    'タイプ空白サイズの読み飛ばし

                            strStr = strStr & " フィールド名：" & strFldNam


                            If intDbase3 = 0 Then
                                'phasedb用編集
                                Select Case strFldTyp
                                    Case "C"
                                        strWkStr = CutString(StRecord, Chr(34))    '最初の""切り出し
                                        strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                        strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                        strWkStr = CutString(StRecord, ",")        '読み飛ばし
                                        If strFldVal = "" Then
                                            strFldVal = " "
                                        End If
                                        If Array.IndexOf(fldLst, strFldNam) = -1 Then Continue While

                                        .Fields(strFldNam).Value = strFldVal

                                    Case "I"
                                        strFldVal = Trim(CutString(StRecord, ","))
                                        strFldVal = Trim(TrimChar(strFldVal, ","))
                                        If Array.IndexOf(fldLst, strFldNam) = -1 Then Continue While
                                        .Fields(strFldNam).Value = strFldVal
                                End Select
                            Else
                                'dBASE3用編集
                                Select Case strFldTyp
                                    Case "C"

                                        strWkStr = CutString(StRecord, Chr(34))    '最初の""切り出し
                                        ' For DATA0 to DATA3, the value is cut at the closing
                                        ' quote followed by the next field name (EXTRA after
                                        ' DATA3) instead of at the next quote, so quotes inside
                                        ' the value survive. CutString also removes that search
                                        ' text, so the comma and next name are put back. For
                                        ' xx"yy",DATA1 C the cut returns xx"yy" and StRecord
                                        ' becomes ,DATA1 C. TrimChar then leaves xx"yy, and the
                                        ' comma cut leaves DATA1 C for the next pass.
                                        If strFldNam = "DATA0" Then
                                            strFldVal = CutString(StRecord, """,DATA1")    'アホなposせい(2010/8/25)で本来データナシの部分にデータが紛れ込んでいる場合の対処法
                                            StRecord = ",DATA1" + StRecord
                                        ElseIf strFldNam = "DATA1" Then
                                            strFldVal = CutString(StRecord, """,DATA2")    'アホなposせい(2010/8/25)で本来データナシの部分にデータが紛れ込んでいる場合の対処法
                                            StRecord = ",DATA2" + StRecord
                                        ElseIf strFldNam = "DATA2" Then
                                            strFldVal = CutString(StRecord, """,DATA3")    'アホなposせい(2010/8/25)で本来データナシの部分にデータが紛れ込んでいる場合の対処法
                                            StRecord = ",DATA3" + StRecord
                                        ElseIf strFldNam = "DATA3" Then
                                            strFldVal = CutString(StRecord, """,EXTRA")    'アホなposせい(2010/8/25)で本来データナシの部分にデータが紛れ込んでいる場合の対処法
                                            StRecord = ",EXTRA" + StRecord
                                        Else
                                            strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し　通常の動作
                                        End If
                                        strFldVal = TrimChar(strFldVal, Chr(34))   'キャラクターならば目的の""」に囲まれた情報さえも文字列"01"の取り出し
                                        strWkStr = CutString(StRecord, ",")        '読み飛ばし
                                        If strFldVal = "" Then
                                            strFldVal = " "
                                        End If
                                        If Array.IndexOf(fldLst, strFldNam) = -1 Then Continue While
                                        .Fields(strFldNam).Value = strFldVal

                                    Case "N"
                                        strFldVal = Trim(CutString(StRecord, ","))    '数列は「,」区切り
                                        strFldVal = Trim(TrimChar(strFldVal, ","))
                                        If Array.IndexOf(fldLst, strFldNam) = -1 Then Continue While
                                        .Fields(strFldNam).Value = strFldVal
                                End Select
                            End If

                            If Not bKhms_Attach And strFldNam = "SEMONTH" Then
                                lSimonth = CLng(Val(strFldVal))
                                If Not semonthTaisho = 0 And Not semonthTaisho = lSimonth And Not semonthHeisei = lSimonth Then
                                    bAddReturn = True
                                End If
                            End If

                            If sMadoguchi Then
                                If lSimonth >= 42205 Then
                                    '平成十八年四月以降の場合
                                    If strFldNam = "SHINRYOKA" Then
                                        sSimonth = strFldVal
                                    End If
                                Else
                                    '平成十七年三月以前の場合
                                    If Left(strFldVal, 2) = "IR" And Not Len(strFldVal) = 2 Then
                                        For lonVal = 0 To 4
                                            sSimonth = CutString(strFldVal, ",")
                                        Next
                                        strFldVal = CutString(strFldVal, ",")
                                        sSimonth = TrimChar(strFldVal, ",")
                                    End If
                                End If
                            End If
                        End While

                        If sMadoguchi And Not sSimonth = "" Then
                            .Fields("SHINRYOCODE").Value = sSimonth
                        End If

                        If bAddReturn = False Then
                            .Update()
                        End If
NextDbRecord:
                    Next

                    If intEo = 1024 Then
                        intEo = PanTb.Select(2)
                        If intEo <> 0 Then Call PanTb.Movetop()
                    Else
                        If bKeyChange Then
                            intEo = 0
                        Else
                            bKeyChange = True
                            If bKhms_Attach And Not semonthHeisei = 0 And Not semonthTaisho = semonthHeisei Then
                                If intDbase3 = 0 Then
                                    strKeyVal = "0x" + Henrei.HexIndex(semonthHeisei, 8)
                                    intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 4)
                                Else
                                    lastDate = semonthHeisei
                                    strKeyVal = "0x" + Hex(Asc(Mid$(lastDate, 1))) + _
                                                       Hex(Asc(Mid$(lastDate, 2))) + _
                                                       Hex(Asc(Mid$(lastDate, 3))) + _
                                                       Hex(Asc(Mid$(lastDate, 4))) + _
                                                       Hex(Asc(Mid$(lastDate, 5)))
                                    intSt = PanTb.SetKeyValueAndKeyLength(strKeyVal, 5)
                                End If
                                intEo = PanTb.Select(1)
                                Call PanTb.Movetop()
                            Else
                                intEo = 0
                            End If
                        End If

                    End If

                Loop
            End With
            ' The recordset is closed after the last batch. The source table object is then zapped
            ' and closed as in ImportDbf.
            dataTable.Close()
        End If

        PanTb.Zap()
        PanTb.closedb()
        PanTb = Nothing
        Return -1     '正常終了

' Reached only through a run-time error. When the keyed khms read has set G_ImportDbfErrPid, the
' message names that KANJA value, the raw record and strStr. Otherwise it shows strStr with the
' error number and description.
ErrReturn1:
        If Not PanTb Is Nothing Then
            PanTb.closedb()
            PanTb = Nothing
        End If

        If bNoMsg = False Then
            If Not G_ImportDbfErrPid = 0 Then
                MsgBox(strTblName + ".dbfの読み込み中に患者番号" & G_ImportDbfErrPid & _
                       "でエラーが発生しました。処理を中断します。" + vbCrLf + vbCrLf + "レコード内容：" + G_ImportDbfErrRec _
                       + vbCrLf + vbCrLf + "エラー内容：" + strStr)
            Else
                MsgBox(strTblName + ".dbfの読み込み中にエラーが発生しました。処理を中断します。" + vbCrLf + vbCrLf _
                       + "エラー発生箇所：" + strStr + vbCrLf + vbCrLf _
                       + "エラー番号：" + Err.Number.ToString + vbCrLf + vbCrLf _
                       + "エラー内容：" + Err.Description)
            End If
        End If
        Err.Clear()
        flag_Chudan = 1
        Exit Function

    End Function 'ImportDbf_DAO

    ''' <summary>
    ''' Builds the hex text of a dBASE character key. The value is right-aligned in len characters
    ''' by the format {0,len}, and each of the first len characters adds its character code in hex,
    ''' so 7 with len 3 gives "  7" and then 202037. A wider value is not cut by the format, so only
    ''' its first len characters count: 12345 with len 3 gives 313233. Callers add the 0x prefix.
    ''' </summary>
    Function MakeKeyForDbase3(ByVal iVal As Integer, ByVal len As Integer) As String
        Dim strKeyVal As String, strarrVal As String = String.Format("{0, " + len.ToString + "}", iVal)
        For iCnt As Integer = 1 To len
            strKeyVal = strKeyVal & Hex(Asc(Mid$(strarrVal, iCnt)))
        Next
        Return strKeyVal
    End Function

    ''' <summary>
    ''' Lists khhd files whose four-digit suffixes are computed from semonthTaisho. A file is listed
    ''' only if it opens and holds a record not starting with an asterisk. aKhhd receives those
    ''' names without .dbf, aKhms receives the same names with khms in place of khhd, and the count
    ''' is returned.
    ''' </summary>
    Function MakeKhhdKhmsPastDbfArray(ByVal semonthTaisho As Integer, ByRef aKhhd As String(), ByRef aKhms As String()) As Integer
        Dim khhdList As New List(Of String)
        Dim khmsList As New List(Of String)
        Dim listval As String
        Dim iListCnt As Integer

        ' Uses the shared table object; each file that opens is closed again before the next is
        ' tried.
        Dim PanTb As Object = PantbWrapper.GetGlobalPantb()
        Dim pantbValue As Integer
        Dim y As Integer
        Dim dbName As String
        Dim flag As Boolean
        Dim stRecord As String
        Dim iCnt As Integer

        ' y runs downward from semonthTaisho minus 48200 (above 50000) or 41200, minus 1, to
        ' semonthTaisho minus 48300 or 41300. For 50505 that starts at 2304 and ends at 2205.
        For y = semonthTaisho - If(semonthTaisho > 50000, 48200, 41200) - 1 To semonthTaisho - If(semonthTaisho > 50000, 48300, 41300) Step -1
            ' A multiple of 100 is replaced by the previous hundred plus 12, so the loop visits
            ' 2304 to 2301 and then 2212 down to 2205, twelve values in all.
            If y Mod 100 = 0 Then y = y - 100 + 12
            dbName = "khhd" + (y).ToString + ".dbf"
            pantbValue = PanTb.OpenDB(dbName, "")
            If pantbValue = 0 Then
                pantbValue = PanTb.Select(1)
                flag = False
                PanTb.MoveTop()
                For iCnt = 1 To pantbValue
                    stRecord = PanTb.GetFields()
                    ' A file qualifies at its first record not starting with an asterisk, and
                    ' reading stops there.
                    If (stRecord(0) <> "*") Then
                        flag = True
                        Exit For
                    End If
                    PanTb.MoveNext()
                Next
                ' Substring(0, 8) keeps khhd and the four-digit suffix, dropping .dbf.
                If (flag) Then khhdList.Add(dbName.Substring(0, 8))
                pantbValue = PanTb.CloseDB()
            End If
        Next

        ' The khms names mirror the khhd list one for one; the khms files themselves are not
        ' opened.
        For Each listval In khhdList
            khmsList.Add(listval.Replace("khhd", "khms"))
        Next

        aKhhd = khhdList.ToArray()
        aKhms = khmsList.ToArray()

        iListCnt = khhdList.Count

        PanTb = Nothing
        Return iListCnt
    End Function

    ''' <summary>
    ''' Returns True only when khhd.dbf opens and its first Select returns a non-zero count. A file
    ''' that fails to open or returns 0 gives False.
    ''' </summary>
    Function ExistKhhdDbf() As Boolean
        ' 2009/04/20 ファイルが存在しないときかつkhms.dbfを選択した場合読み込みボタン有効

        Dim PanTb As Object
        Dim pantbValue As Integer

        PanTb = PantbWrapper.GetGlobalPantb()
        pantbValue = PanTb.OpenDB("khhd.dbf", "")
        If pantbValue = 0 Then
            pantbValue = PanTb.Select(1)
            If pantbValue = 0 Then
                ExistKhhdDbf = False
            Else
                ExistKhhdDbf = True
            End If
            pantbValue = PanTb.CloseDB()
        Else
            ExistKhhdDbf = False
        End If

        PanTb = Nothing

    End Function

    Function OutLog(ByVal str As String) As Object
    End Function

    ''' <summary>
    ''' Reports whether khhd.dbf opens and its field list contains a field typed I. That is the same
    ''' test the importers use to choose the I-type parsing, and it gives False when the file does
    ''' not open.
    ''' </summary>
    Function IsKhhdM16() As Boolean
        Dim PanTb As Object
        Dim strWkStr As String
        Dim iPantb As Integer

        PanTb = PantbWrapper.GetGlobalPantb()
        iPantb = PanTb.OpenDB("khhd.dbf", "")
        If iPantb = 0 Then
            strWkStr = PanTb.GetFieldInfo
            If strWkStr.Contains(" I ") Then
                IsKhhdM16 = True
            Else
                IsKhhdM16 = False
            End If
            iPantb = PanTb.CloseDB()
        Else
            IsKhhdM16 = False
        End If
        PanTb = Nothing
    End Function

    ''' <summary>
    ''' Starts at the first record of each batch and calls RemoveFromDB on each record, moving next
    ''' after every call. It then asks Select(2) for the next batch until the count is 0, and
    ''' finally closes the file.
    ''' </summary>
    Sub DeleteAllRecord(ByVal strDbfName As String)
        Dim PanTb As Object = PantbWrapper.GetGlobalPantb()
        Dim intEo As Integer
        Dim iCnt As Integer
        Dim iRem As Integer

        intEo = PanTb.OpenDB(strDbfName, "")
        intEo = PanTb.Select(1)
        While intEo > 0
            PanTb.MoveTop()
            For iCnt = 1 To intEo
                iRem = PanTb.RemoveFromDB()
                PanTb.MoveNext()
            Next
            intEo = PanTb.Select(2)
        End While
        PanTb.CloseDB()
    End Sub

    ''' <summary>
    ''' Fills the khms table by following the khhd table already stored in recdn2kh.mdb. For each
    ''' khhd row it builds a key from KANJA, PAPERID, SHINRYOKA (madoguchi imports with that column
    ''' only), HOHDL and SIMONTH. It sets that key on the open khms file and reads every matching
    ''' record. A record is dropped if its SEMONTH is outside the months, its KIKAN differs from the
    ''' row's, or its KO1HDL differs from a row whose HOHDL is 0. Rows are saved in one
    ''' UpdateDataTable call, and True is returned.
    ''' </summary>
    Function ImportDbfKhmsByKhhd(ByVal strTblName As String, _
                                 ByVal semonthTaisho As Integer, _
                                 ByVal semonthHeisei As Integer, _
                                 ByVal khhdName As String, _
                                 ByRef pantb As Object) As Object
        TimeCounter.StartTimer(20, "ImportDbfKhmsByKhhd")

        Dim intEo As Integer
        Dim StRecord As String
        Dim strFldNam As String
        Dim strFldTyp As String
        Dim strFldVal As String
        Dim iCnt As Integer
        Dim recCount As Integer
        Dim intDbase3 As Integer
        Dim intSt As Integer
        Dim sMadoguchi As Integer
        Dim dataRowKhhd As System.Data.DataRow
        Dim dataTableKhms As System.Data.DataTable
        Dim dataTableKhhd As System.Data.DataTable
        Dim lSimonth As Long
        Dim slRecord As String
        Dim recordCount As Integer
        Dim strStr As String
        Dim strKeyVal As String
        Dim arrVal As Integer
        Dim strarrVal As String
        Dim bAutoReturn As Boolean
        Dim objDatarow As System.Data.DataRow
        Dim kikanValue As String
        Dim ko1HdlKhms As Integer
        Dim lonVal As Long

        ' Opens its own connection to recdn2kh.mdb, so the khhd rows it reads are those an earlier
        ' import has already written.
        Using dbTableRead As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            StRecord = New String(" "c, 1000)

            sMadoguchi = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)
            If strTblName.IndexOf("rdtrc") = -1 Then
                intDbase3 = DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1)
            Else
                intDbase3 = DRSGetProfileInt("drs.ini", "getu", "RDT_format_dbase3", 1)
            End If

            ' The layout is decided from the field list of the khms file that ImportDbf left open.
            If strTblName.IndexOf("khms") >= 0 Or strTblName.IndexOf("khhd") >= 0 Then
                strStr = pantb.GetFieldInfo()

                If strStr.Contains(" I ") Then
                    'khmsかkhhd(どちらも周産期情報あり)かつI型ならば
                    intDbase3 = 0
                Else
                    intDbase3 = 1
                End If
            End If

            ImportDbfKhmsByKhhd = False

            TimeCounter.StartTimer(21, "OpenTable")

            dataTableKhhd = dbTableRead.OpenDataTable(khhdName)
            dataTableKhms = dbTableRead.OpenDataTable(strTblName)

            TimeCounter.EndTimer(21)

            recCount = 0
            For Each dataRowKhhd In dataTableKhhd.Rows
                recCount += 1

                ' The key is matched against the index ImportDbf attached to the khms file. In the
                ' I-type layout, HexIndex is called with 8, 8, an optional 4, 8 and 8, and the
                ' length is 16, or 18 with SHINRYOKA: half those sums. The dBASE widths are 10, 3,
                ' an optional 3, 3 and 5, one byte per character, giving 21 or 24. So KANJA 42,
                ' PAPERID 1, HOHDL 0 and SIMONTH 12345 encode the text "        42  1  012345" in
                ' hex.
                If intDbase3 = 0 Then
                    arrVal = 16
                    strKeyVal = "0x" _
                                & Henrei.HexIndex(dataRowKhhd("KANJA"), 8) _
                                & Henrei.HexIndex(dataRowKhhd("PAPERID"), 8)
                    If sMadoguchi And dataTableKhhd.Columns.Contains("SHINRYOKA") Then
                        strKeyVal = strKeyVal & Henrei.HexIndex(dataRowKhhd("SHINRYOKA"), 4)
                        arrVal = arrVal + 2
                    End If
                    strKeyVal = strKeyVal _
                                & Henrei.HexIndex(dataRowKhhd("HOHDL"), 8) _
                                & Henrei.HexIndex(dataRowKhhd("SIMONTH"), 8)
                Else
                    strarrVal = semonthTaisho
                    arrVal = 21
                    strKeyVal = "0x" & MakeKeyForDbase3(dataRowKhhd("KANJA"), 10) & MakeKeyForDbase3(dataRowKhhd("PAPERID"), 3)
                    If sMadoguchi And dataTableKhhd.Columns.Contains("SHINRYOKA") Then
                        strKeyVal = strKeyVal & MakeKeyForDbase3(dataRowKhhd("SHINRYOKA"), 3)
                        arrVal = arrVal + 3
                    End If
                    strKeyVal = strKeyVal & MakeKeyForDbase3(dataRowKhhd("HOHDL"), 3) & MakeKeyForDbase3(dataRowKhhd("SIMONTH"), 5)
                End If

                TimeCounter.StartTimer(22, "SetKeyValueAndKeyLength")
                intSt = pantb.SetKeyValueAndKeyLength(strKeyVal, arrVal)
                TimeCounter.EndTimer(22)

                TimeCounter.StartTimer(23, "Select")
                ' Select(1) returns the first batch for this key. Batches continue through
                ' Select(2) only while a batch holds exactly 1024 records, and no second-month key
                ' is tried here.
                intEo = pantb.Select(1)
                Call pantb.Movetop()
                TimeCounter.EndTimer(23)
                TimeCounter.StartTimer(24, "DataSet")
                Do While intEo <> 0
                    For iCnt = 0 To intEo - 1
                        If iCnt >= 100 And iCnt Mod 100 = 0 Then
                            System.Windows.Forms.Application.DoEvents()
                            label_status_extImp.Text = "データベースをインポートしています…" & recordCount & "件目を処理しています"
                            recordCount = recordCount + 100
                        End If
                        objDatarow = dataTableKhms.NewRow()


                        StRecord = ""
                        StRecord = pantb.getfields()
                        Call pantb.MoveNext()

                        If Left$(StRecord, 1) = "*" Or Len(StRecord) = 0 Then
                            GoTo NextDbRecord
                        End If

                        Dim bIndexMismatch As Boolean = False
                        bAutoReturn = False
                        While StRecord <> ""
                            strFldNam = Trim$(CutString(StRecord, " "))
                            If strFldNam = "NUMBER" Then strFldNam = "NUM"
                            strFldTyp = Trim$(CutString(StRecord, " "))
                            strStr = CutString(StRecord, " ")    'タイプ空白サイズの読み飛ばし

                            If intDbase3 = 0 Then
                                'phasedb用編集
                                Select Case strFldTyp
                                    Case "C"
                                        strStr = CutString(StRecord, Chr(34))    '最初の""切り出し
                                        strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                        strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                        strStr = CutString(StRecord, ",")                 '読み飛ばし
                                        If strFldVal = "" Then
                                            strFldVal = " "
                                        End If
                                        ' Every parsed field is assigned without a column check,
                                        ' so a field with no khms column raises an error, which
                                        ' ImportDbf's handler reports.
                                        objDatarow(strFldNam) = strFldVal

                                    Case "I"
                                        strFldVal = Trim$(CutString(StRecord, ","))
                                        strFldVal = Trim$(TrimChar(strFldVal, ","))

                                        objDatarow(strFldNam) = Val(strFldVal)
                                End Select
                            Else
                                'dBASE3用編集
                                Select Case strFldTyp
                                    Case "C"
                                        strStr = CutString(StRecord, Chr(34))    '最初の""切り出し
                                        strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                        strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                        strStr = CutString(StRecord, ",")                 '読み飛ばし
                                        If strFldVal = "" Then
                                            strFldVal = " "
                                        End If
                                        objDatarow(strFldNam) = strFldVal

                                    Case "N"
                                        strFldVal = Trim$(CutString(StRecord, ","))
                                        strFldVal = Trim$(TrimChar(strFldVal, ","))
                                        objDatarow(strFldNam) = Val(strFldVal)

                                End Select
                            End If

                            ' Unlike the sequential read, the SEMONTH filter applies to every
                            ' record here.
                            If strFldNam = "SEMONTH" Then
                                lSimonth = CLng(Val(strFldVal))
                                If Not semonthTaisho = 0 And Not semonthTaisho = lSimonth And Not semonthHeisei = lSimonth Then
                                    bAutoReturn = True
                                End If
                            End If

                            ' The khms record's KIKAN text must equal the KIKAN of the khhd row
                            ' being followed; otherwise the record is dropped.
                            If strFldNam = "KIKAN" Then
                                kikanValue = dataRowKhhd("KIKAN")
                                If Not strFldVal = kikanValue Then  'キープしているkhhd月と読み込み中のkhms月が異なる場合中断
                                    bAutoReturn = True
                                End If
                            End If

                            ' For a khhd row whose HOHDL is 0, the record's KO1HDL, read with Val,
                            ' must equal the row's KO1HDL.
                            If dataRowKhhd("HOHDL") = 0 And strFldNam = "KO1HDL" Then
                                ko1HdlKhms = Val(strFldVal)

                                If dataRowKhhd("KO1HDL") <> ko1HdlKhms Then
                                    bAutoReturn = True
                                End If
                            End If

                            If sMadoguchi Then

                                If lSimonth >= 42205 Then
                                    '平成十八年四月以降の場合
                                    If strFldNam = "SHINRYOKA" Then
                                        slRecord = strFldVal
                                    End If
                                Else
                                    '平成十七年三月以前の場合
                                    If Left$(strFldVal, 2) = "IR" And Not (Len(strFldVal) = 2) Then
                                        For lonVal = 0 To 4
                                            slRecord = CutString(strFldVal, ",")
                                        Next
                                        strFldVal = CutString(strFldVal, ",")
                                        slRecord = TrimChar(strFldVal, ",")
                                    End If
                                End If
                            End If

                        End While

                        If sMadoguchi And Not slRecord = "" Then
                            objDatarow("SHINRYOCODE") = slRecord
                        End If

                        If Not bAutoReturn Then
                            dataTableKhms.Rows.Add(objDatarow)
                        End If

NextDbRecord:

                    Next

                    ' A batch smaller than 1024 ends the read for this khhd row, and the outer
                    ' loop moves on to the next row.
                    If intEo = 1024 Then
                        intEo = pantb.Select(2)
                        If intEo <> 0 Then Call pantb.Movetop()
                    Else
                        intEo = 0
                    End If
                Loop

                TimeCounter.EndTimer(24)

            Next

            TimeCounter.StartTimer(25, "UpdateDataTable")
            ' All khms rows gathered across every khhd row are written in this one call.
            dbTableRead.UpdateDataTable(dataTableKhms)
            TimeCounter.EndTimer(25)
        End Using

        ImportDbfKhmsByKhhd = True

        TimeCounter.EndTimer(20)
    End Function

    ''' <summary>
    ''' Formats a five-character code (one era digit, two year digits, two month digits) as an era
    ''' name with year and month. Digits 1 to 5 select the era names, and any other digit returns
    ''' the unknown-era text. Year and month are parsed to Integer, so 03 prints as 3. A shorter
    ''' string, or non-digit text, makes Substring or the conversion throw.
    ''' </summary>
    Public Function ConvertToJapaneseEra(ByVal gyyMm As String) As String
        Dim gengo As Integer = gyyMm.Substring(0, 1)
        Dim yy As Integer = gyyMm.Substring(1, 2)
        Dim mm As Integer = gyyMm.Substring(3, 2)
        Dim gengoName As String = ""
        Select Case gengo
            Case 5
                gengoName = "令和"
            Case 4
                gengoName = "平成"
            Case 3
                gengoName = "昭和"
            Case 2
                gengoName = "大正"
            Case 1
                gengoName = "明治"
            Case Else
                Return "不明な年号"
        End Select
        Return String.Format("{0}{1}年{2}月", gengoName, yy, mm)
    End Function

    ''' <summary>
    ''' Parses the code as ConvertToJapaneseEra does, then adds the two-digit year to the era's base
    ''' year, for example 1988 for code 4. The month is printed without a leading zero. An unknown
    ''' era digit returns the unknown-era text instead of a year.
    ''' </summary>
    Public Function ConvertToGregorian(ByVal gyyMm As String) As String
        Dim gengo As Integer = gyyMm.Substring(0, 1)
        Dim yy As Integer = gyyMm.Substring(1, 2)
        Dim mm As Integer = gyyMm.Substring(3, 2)
        Dim yyyy As Integer
        Dim baseYear As Integer
        Select Case gengo
            Case 5
                baseYear = 2018
            Case 4
                baseYear = 1988
            Case 3
                baseYear = 1925
            Case 2
                baseYear = 1911
            Case 1
                baseYear = 1867
            Case Else
                Return "不明な年号"
        End Select
        yyyy = baseYear + yy
        Return String.Format("{0}年{1}月", yyyy, mm)
    End Function

    ''' <summary>
    ''' DAO counterpart of ImportDbfKhmsByKhhd. It walks the khhd recordset, sets the same kind of
    ''' key on the open khms file for each row, and saves each accepted record with its own Update.
    ''' Repeated khhd keys are read only once, and the KANJA value and raw record are published for
    ''' the caller's error handler. A khms record whose key fields differ from the khhd row stops
    ''' the import with an index-mismatch message. Returns False for an empty khhd, True after every
    ''' row.
    ''' </summary>
    Function ImportDbfKhmsByKhhd_DAO(ByVal strTblName As String, _
                                 ByVal semonthTaisho As Integer, _
                                 ByVal semonthHeisei As Integer, _
                                 ByVal khhdName As String, _
                                 ByRef pantb As Object) As Object
        Dim strFldVal As String
        Dim lSimonth As Long
        Dim slRecord As String
        Dim recordCount As Integer
        TimeCounter.StartTimer(20, "ImportDbfKhmsByKhhd_DAO")
        Dim intEo As Integer
        Dim db As DAO.Database
        Dim StRecord As String = New String(" "c, 1000)
        Dim strStr As String = "ImportDbfKhmsByKhhd_DAO Start"
        Dim strFldNam As String
        Dim strFldTyp As String
        Dim iCnt As Integer
        Dim dictKhhd As Dictionary(Of String, Integer)
        Dim recCount As Integer
        Dim intDbase3 As Integer
        Dim bIndexMismatch As Boolean
        Dim intSt As Integer
        Dim sMadoguchi As Integer
        Dim dataTableKhms As DAO.Recordset
        Dim dataTableKhhd As DAO.Recordset
        Dim strWkStr As String
        Dim iHohdlKhhd As Integer
        Dim strKeyVal As String
        Dim strTempKey As String
        Dim arrVal As Integer
        Dim kohdkjnkey As Integer
        Dim iKanja As Integer
        Dim iPaperId As Integer
        Dim iSimonth As Integer
        Dim iShinryoka As Integer
        Dim iHohdl As Integer
        Dim strarrVal As String
        Dim bRecordAddState As Boolean
        Dim bAutoReturn As Boolean
        Dim iKo1Hdl As Integer
        Dim lonVal As Long
        Dim patientName1 As String
        Dim patientName2 As String

        sMadoguchi = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)

        If strTblName.IndexOf("rdtrc") = -1 Then
            intDbase3 = DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1)
        Else
            intDbase3 = DRSGetProfileInt("drs.ini", "getu", "RDT_format_dbase3", 1)
        End If

        If strTblName.IndexOf("khms") >= 0 Or strTblName.IndexOf("khhd") >= 0 Or strTblName.IndexOf("ddms") >= 0 Or strTblName.IndexOf("ddhd") >= 0 Then
            strWkStr = pantb.GetFieldInfo()

            If strWkStr.Contains(" I ") Then
                'khmsかkhhd(どちらも周産期情報あり)かつI型ならば
                intDbase3 = 0
            Else
                intDbase3 = 1
            End If
        End If

        ImportDbfKhmsByKhhd_DAO = False

        db = MakeRecordSet.db_current

        TimeCounter.StartTimer(21, "OpenTable")
        dataTableKhhd = db.OpenRecordset(khhdName)
        dataTableKhms = db.OpenRecordset(strTblName)
        TimeCounter.EndTimer(21)

        recCount = 0

        ' An empty khhd recordset closes both recordsets and returns False, with no message and no
        ' flag_Chudan; MoveFirst below needs at least one record.
        If dataTableKhhd.RecordCount = 0 Then
            dataTableKhhd.Close()
            dataTableKhms.Close()
            Exit Function
        End If

        dataTableKhhd.MoveFirst()

        strStr = "ImportDbfKhmsByKhhd_DAO キー設定前"

        ' dictKhhd remembers each key already read. For a row whose HOHDL is 0, the hex KO1HDL is
        ' appended to the remembered key only, not to the key sent to the file. Rows differing
        ' only in KO1HDL are therefore each processed, while exact repeats are skipped.
        dictKhhd = New Dictionary(Of String, Integer)
        Do While Not dataTableKhhd.EOF
            recCount = recCount + 1

            With dataTableKhhd
                If intDbase3 = 0 Then
                    arrVal = 16
                    iPaperId = CType(.Fields("PAPERID").Value, Integer)
                    iKanja = CType(.Fields("KANJA").Value, Integer)
                    strKeyVal = "0x" _
                                & Henrei.HexIndex(iKanja, 8) _
                                & Henrei.HexIndex(iPaperId, 8)
                    If sMadoguchi And ExistField(dataTableKhhd, "SHINRYOKA") Then
                        iShinryoka = CType(.Fields("SHINRYOKA").Value, Integer)
                        strKeyVal = strKeyVal & Henrei.HexIndex(iShinryoka, 4)
                        arrVal = arrVal + 2
                    End If
                    iHohdl = CType(.Fields("HOHDL").Value, Integer)
                    iSimonth = CType(.Fields("SIMONTH").Value, Integer)
                    strKeyVal = strKeyVal _
                                & Henrei.HexIndex(iHohdl, 8) _
                                & Henrei.HexIndex(iSimonth, 8)
                Else
                    strarrVal = semonthTaisho
                    arrVal = 21
                    iPaperId = CType(.Fields("PAPERID").Value, Integer)
                    iKanja = CType(.Fields("KANJA").Value, Integer)
                    strKeyVal = "0x" & MakeKeyForDbase3(iKanja, 10) & MakeKeyForDbase3(iPaperId, 3)
                    If sMadoguchi And ExistField(dataTableKhhd, "SHINRYOKA") Then
                        iShinryoka = CType(.Fields("SHINRYOKA").Value, Integer)
                        strKeyVal = strKeyVal & MakeKeyForDbase3(iShinryoka, 3)
                        arrVal = arrVal + 3
                    End If
                    iHohdl = CType(.Fields("HOHDL").Value, Integer)
                    iSimonth = CType(.Fields("SIMONTH").Value, Integer)
                    strKeyVal = strKeyVal & MakeKeyForDbase3(iHohdl, 3) & MakeKeyForDbase3(iSimonth, 5)
                End If
            End With

            kohdkjnkey = CType(dataTableKhhd.Fields("KO1HDL").Value, Integer)
            iHohdlKhhd = CType(dataTableKhhd.Fields("HOHDL").Value, Integer)
            strTempKey = strKeyVal

            If iHohdlKhhd = 0 Then
                strTempKey = strTempKey _
                           & Henrei.HexIndex(kohdkjnkey, 8)
            End If

            If dictKhhd.ContainsKey(strTempKey) Then
                dataTableKhhd.MoveNext()
                Continue Do
            End If
            dictKhhd(strTempKey) = 1

            TimeCounter.StartTimer(22, "SetKeyValueAndKeyLength")
            intSt = pantb.SetKeyValueAndKeyLength(strKeyVal, arrVal)
            TimeCounter.EndTimer(22)

            TimeCounter.StartTimer(23, "Select")
            intEo = pantb.Select(1)
            Call pantb.Movetop()
            TimeCounter.EndTimer(23)

            ' The row's KANJA is published before any khms record is read, so an error during this
            ' row's read is reported with that number by ImportDbf_DAO's handler.
            G_ImportDbfErrPid = CInt(Val(dataTableKhhd.Fields("KANJA").Value))

            TimeCounter.StartTimer(24, "DataSet")
            With dataTableKhms
                Do While intEo <> 0
                    For iCnt = 0 To intEo - 1
                        If iCnt >= 100 And iCnt Mod 100 = 0 Then
                            System.Windows.Forms.Application.DoEvents()
                            label_status_extImp.Text = "データベースをインポートしています…" & recordCount & "件目を処理しています"
                            recordCount = recordCount + 100
                        End If
                        .AddNew()

                        StRecord = ""
                        StRecord = pantb.getfields()
                        ' The raw record is published before parsing, for the same error report.
                        G_ImportDbfErrRec = StRecord
                        Call pantb.MoveNext()

                        If Left$(StRecord, 1) = "*" Or Len(StRecord) = 0 Then
                            GoTo NextDbRecord
                        End If

                        bIndexMismatch = False
                        bAutoReturn = False
                        While StRecord <> ""
                            strFldNam = Trim$(CutString(StRecord, " "))
                            If strFldNam = "NUMBER" Then strFldNam = "NUM"
                            strStr = "ImportDbfKhmsByKhhd_DAO フィールド名：" & strFldNam
                            strFldTyp = Trim$(CutString(StRecord, " "))
                            strWkStr = CutString(StRecord, " ")    'タイプ空白サイズの読み飛ばし

                            If intDbase3 = 0 Then
                                'phasedb用編集
                                Select Case strFldTyp
                                    Case "C"
                                        strWkStr = CutString(StRecord, Chr(34))    '最初の""切り出し
                                        strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                        strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                        strWkStr = CutString(StRecord, ",")                 '読み飛ばし
                                        If strFldVal = "" Then
                                            strFldVal = " "
                                        End If
                                        .Fields(strFldNam).Value = strFldVal

                                    Case "I"
                                        strFldVal = Trim$(CutString(StRecord, ","))
                                        strFldVal = Trim$(TrimChar(strFldVal, ","))
                                        .Fields(strFldNam).Value = Val(strFldVal)
                                End Select
                            Else
                                'dBASE3用編集

                                Select Case strFldTyp
                                    Case "C"
                                        strWkStr = CutString(StRecord, Chr(34))    '最初の""切り出し
                                        strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                        strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                        strWkStr = CutString(StRecord, ",")                 '読み飛ばし
                                        If strFldVal = "" Then
                                            strFldVal = " "
                                        End If
                                        .Fields(strFldNam).Value = strFldVal

                                    Case "N"
                                        strFldVal = Trim$(CutString(StRecord, ","))
                                        strFldVal = Trim$(TrimChar(strFldVal, ","))
                                        .Fields(strFldNam).Value = Val(strFldVal)

                                End Select
                            End If

                            ' Same SEMONTH and KO1HDL checks as the OLE DB helper; KIKAN is not
                            ' compared here.
                            If strFldNam = "SEMONTH" Then
                                lSimonth = CLng(Val(strFldVal))
                                If Not semonthTaisho = 0 And Not semonthTaisho = lSimonth And Not semonthHeisei = lSimonth Then
                                    bAutoReturn = True
                                End If
                            End If

                            If dataTableKhhd.Fields("HOHDL").Value = 0 And strFldNam = "KO1HDL" Then
                                iKo1Hdl = Val(strFldVal)
                                If dataTableKhhd.Fields("KO1HDL").Value <> iKo1Hdl Then
                                    bAutoReturn = True
                                End If
                            End If

                            If sMadoguchi Then

                                If lSimonth >= 42205 Then
                                    '平成十八年四月以降の場合
                                    If strFldNam = "SHINRYOKA" Then
                                        slRecord = strFldVal
                                    End If
                                Else
                                    '平成十七年三月以前の場合
                                    If Left$(strFldVal, 2) = "IR" And Not (Len(strFldVal) = 2) Then
                                        For lonVal = 0 To 4
                                            slRecord = CutString(strFldVal, ",")
                                        Next
                                        strFldVal = CutString(strFldVal, ",")
                                        slRecord = TrimChar(strFldVal, ",")
                                    End If
                                End If
                            End If

                        End While

                        ' Here the code is converted with Val before it is stored.
                        If sMadoguchi And Not slRecord = "" Then
                            .Fields("SHINRYOCODE").Value = Val(slRecord)
                        End If

                        ' After parsing, the key fields of the new khms record are compared with
                        ' the khhd row: KANJA, PAPERID, HOHDL and SIMONTH in the I-type layout, or
                        ' KEY1 to KEY4 in the dBASE layout. Any difference means the keyed read
                        ' returned a record belonging to another khhd row.
                        bRecordAddState = False
                        If intDbase3 = 0 Then
                            If dataTableKhhd.Fields("KANJA").Value <> .Fields("KANJA").Value _
                                Or dataTableKhhd.Fields("PAPERID").Value <> .Fields("PAPERID").Value _
                                Or dataTableKhhd.Fields("HOHDL").Value <> .Fields("HOHDL").Value _
                                Or dataTableKhhd.Fields("SIMONTH").Value <> .Fields("SIMONTH").Value Then
                                bRecordAddState = True
                            End If
                        Else
                            If dataTableKhhd.Fields("KEY1").Value <> .Fields("KEY1").Value _
                                Or dataTableKhhd.Fields("KEY2").Value <> .Fields("KEY2").Value _
                                Or dataTableKhhd.Fields("KEY3").Value <> .Fields("KEY3").Value _
                                Or dataTableKhhd.Fields("KEY4").Value <> .Fields("KEY4").Value Then
                                bRecordAddState = True
                            End If
                        End If

                        ' Both KANJA values are turned into names through PantbHelper for the
                        ' message, which is shown even when bNoMsg is set. Control then jumps to
                        ' ErrReturn1, which closes the khms file and sets flag_Chudan.
                        If bRecordAddState Then
                            patientName1 = ""
                            patientName2 = ""
                            PantbHelper.PidnumToName(Int(dataTableKhhd.Fields("KANJA").Value), patientName1)
                            PantbHelper.PidnumToName(Int(.Fields("KANJA").Value), patientName2)

                            MsgBox("インデックス乖離を検出しました。診療月：" + ConvertToGregorian(dataTableKhhd.Fields("SIMONTH").Value.ToString) + " 患者番号：" + dataTableKhhd.Fields("KANJA").Value.ToString + "「" + patientName1 _
                            + "」のリード中に患者番号：" + dataTableKhms.Fields("KANJA").Value.ToString + "「" + patientName2 _
                            + "」のデータが出現しています。ユーザーサポートに連絡してください。対処するには、khhd.dbf, khms.dbfのインデックスを再作成してください。")
                            GoTo ErrReturn1
                        End If

                        If Not bAutoReturn Then
                            .Update()
                        End If
NextDbRecord:
                    Next

                    If intEo = 1024 Then
                        intEo = pantb.Select(2)
                        If intEo <> 0 Then Call pantb.Movetop()
                    Else
                        intEo = 0
                    End If
                Loop
            End With
            TimeCounter.EndTimer(24)
            dataTableKhhd.MoveNext()
        Loop
        TimeCounter.StartTimer(25, "UpdateDataTable")
        TimeCounter.EndTimer(25)

        dataTableKhhd.Close()
        dataTableKhms.Close()

        ImportDbfKhmsByKhhd_DAO = True

        TimeCounter.EndTimer(20)

        Exit Function
' pantb is ByRef, so clearing it here also clears the caller's PanTb. This label is reached only
' through the GoTo above, since the helper sets no error handler.
ErrReturn1:
        If pantb IsNot Nothing Then
            pantb.closedb()
            pantb = Nothing
        End If

        If bNoMsg = False Then
            If Not G_ImportDbfErrPid = 0 Then
                MsgBox(strTblName + ".dbfの読み込み中に患者番号" & G_ImportDbfErrPid & _
                       "でエラーが発生しました。処理を中断します。" + vbCrLf + vbCrLf + "レコード内容：" + G_ImportDbfErrRec _
                       + vbCrLf + vbCrLf + "エラー内容：" + strStr)
            Else
                MsgBox(strTblName + ".dbfの読み込み中にエラーが発生しました。処理を中断します。" + vbCrLf + vbCrLf + "エラー内容：" + strStr)
            End If
        End If
        Err.Clear()
        flag_Chudan = 1

    End Function 'ImportDbfKhmsByKhhd_DAO

    ''' <summary>
    ''' Imports several monthly files into one table named after the first. MakePanTable opens one
    ''' table object per name, MakeTableToImport rebuilds the target from the first file's field
    ''' list, and Import appends every file in turn. The first step that fails releases all table
    ''' objects, sets flag_Chudan and skips the rest. The return value is 0 in every case, so
    ''' flag_Chudan is the only sign of failure.
    ''' </summary>
    Function ImportDbfForMonths(ByVal strTblName() As String, ByVal lMonthCount As Integer) As Integer
        Dim intReturn As Integer = 0
        ChangeDirToWin3()
        Dim PanTb() As Object
        If Not MakePanTable(PanTb, strTblName, lMonthCount) Then
            ReleasePanTable(PanTb, lMonthCount)
            flag_Chudan = 1
        ElseIf Not MakeTableToImport(PanTb(0), strTblName(0)) Then
            ReleasePanTable(PanTb, lMonthCount)
            flag_Chudan = 1
        ElseIf Not Import(PanTb, strTblName(0), lMonthCount) Then
            ReleasePanTable(PanTb, lMonthCount)
            flag_Chudan = 1
        End If
        Return intReturn

    End Function

    ''' <summary>
    ''' Fills one array slot per month from PantbWrapper.CreatePantb and opens the name plus .dbf in
    ''' each slot; all stay open until Import reads them. An empty field list is treated as a
    ''' missing file and returns False, and any run-time error does the same through ErrReturn1.
    ''' </summary>
    Private Function MakePanTable(ByRef pantb() As Object, _
                  ByVal strTblName() As String, _
                  ByVal lMonthCount As Integer) As Boolean
        On Error GoTo ErrReturn1
        Dim strDbf() As String
        Dim i As Integer
        MakePanTable = False
        ' The array is sized before any object is created, so ReleasePanTable can walk all
        ' lMonthCount slots after an early failure; slots not yet filled stay Nothing.
        ReDim pantb(lMonthCount - 1)
        Dim strStr As String

        For i = 0 To lMonthCount - 1
            pantb(i) = PantbWrapper.CreatePantb()
            If pantb(i) Is Nothing Then
                If bNoMsg = False Then MsgBox("汎用テーブルオブジェクトが作成できません。処理を中止します。サポートに連絡してください。")
                Exit Function
            End If
        Next

        ReDim strDbf(lMonthCount - 1)
        For i = 0 To lMonthCount - 1
            strDbf(i) = strTblName(i) + ".dbf"
            pantb(i).opendb(strDbf(i), "")
            strStr = pantb(i).GetFieldInfo
            If strStr = "" Then
                If bNoMsg = False Then
                    MsgBox("指定した計算月に対応するレセプト電算請求データファイル(" & strTblName(i) & ".dbf)がありません。" & vbCrLf _
                    & "月末計算処理で計算月の電算請求データを作成してください。処理を中断します。")
                End If
                Exit Function
            End If
        Next
        Return True
ErrReturn1:
        If bNoMsg = False Then
            MsgBox("指定した計算月に対応するレセプト電算請求データファイル(" & strTblName(i) & ".dbf)がありません。" & vbCrLf _
            & "月末計算処理で計算月の電算請求データを作成してください。処理を中断します。")
        End If
        Err.Clear()
        Return False

    End Function

    ''' <summary>
    ''' Drops and recreates strTblName from the field list of the file open in pantb. It uses the
    ''' same column mapping, SHINRYOCODE column and index as ImportDbf, without merging or an rdtrc
    ''' index. The layout starts from ReceDN_format_dbase3 and is overridden by the I-type test for
    ''' khms and khhd names. Returns True on success, or False, after a message unless bNoMsg is
    ''' set, on any error.
    ''' </summary>
    Private Function MakeTableToImport(ByRef pantb As Object, ByVal strTblName As String) As Boolean
        On Error GoTo ErrReturn1

        Using conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            conn.Open()

            Dim strWkStr As String
            Dim cmdCreate As System.Data.OleDb.OleDbCommand
            Dim cmdAlter As System.Data.OleDb.OleDbCommand
            Dim cmdIndex As System.Data.OleDb.OleDbCommand
            Dim strFldNam As String
            Dim strFldTyp As String
            Dim strFldVal As String
            Dim intDbase3 As Integer
            Dim sMadoguchi As Integer
            Dim strRecord As String
            Dim strStr As String

            intDbase3 = DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1)

            If strTblName.IndexOf("khms") >= 0 Or strTblName.IndexOf("khhd") >= 0 Then
                strStr = pantb.GetFieldInfo()

                If strStr.Contains(" I ") Then
                    'khmsかkhhd(どちらも周産期情報あり)かつI型ならば
                    intDbase3 = 0
                Else
                    intDbase3 = 1
                End If

            End If

            ' The drop goes through a separate OleDbRecdn2kh, which is disposed before the CREATE
            ' TABLE on this connection runs.
            Using dbTableWrite As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
                dbTableWrite.DeleteTableWhenExist(strTblName)
            End Using

            strRecord = "CREATE TABLE " + strTblName

            cmdCreate = conn.CreateCommand
            cmdCreate.CommandText = strRecord
            cmdCreate.ExecuteNonQuery()
            cmdCreate.Dispose()

            strFldNam = pantb.GetFieldInfo()
            sMadoguchi = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)

            cmdAlter = conn.CreateCommand

            While strFldNam <> ""
                strWkStr = CutString(strFldNam, ",")    '1つのフィールドの情報を切り出す
                strFldTyp = Trim(CutString(strWkStr, " "))    'フィールドタイプとフィルド属性に分け作成
                strFldVal = Trim(CutString(strWkStr, " "))
                If strFldTyp = "NUMBER" Then strFldTyp = "NUM"
                If intDbase3 = 0 Then
                    Select Case strFldVal
                        Case "C"
                            ' character
                            strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " TEXT"
                            cmdAlter.CommandText = strRecord
                            cmdAlter.ExecuteNonQuery()
                        Case "I"
                            ' Int
                            strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " FLOAT8"
                            cmdAlter.CommandText = strRecord
                            cmdAlter.ExecuteNonQuery()
                        Case Else
                            ' その他
                            strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " TEXT"
                            cmdAlter.CommandText = strRecord
                            cmdAlter.ExecuteNonQuery()
                    End Select
                Else
                    Select Case strFldVal
                        Case "C"
                            ' character
                            strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " TEXT"
                            cmdAlter.CommandText = strRecord
                            cmdAlter.ExecuteNonQuery()
                        Case "N"
                            ' NUMBER
                            strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " FLOAT8"
                            cmdAlter.CommandText = strRecord
                            cmdAlter.ExecuteNonQuery()
                        Case Else
                            ' その他
                            strRecord = "ALTER TABLE " + strTblName + " ADD " + strFldTyp + " TEXT"
                            cmdAlter.CommandText = strRecord
                            cmdAlter.ExecuteNonQuery()
                    End Select
                End If
            End While
            If sMadoguchi Then
                strRecord = "ALTER TABLE " + strTblName + " ADD SHINRYOCODE FLOAT8"
                cmdAlter.CommandText = strRecord
                cmdAlter.ExecuteNonQuery()
            End If

            cmdIndex = conn.CreateCommand

            If sMadoguchi Then
                strRecord = "CREATE INDEX " + strTblName + "ndx ON " + strTblName + "(KANJA,HOHDL,SHINRYOCODE,PAPERID)"
            Else
                strRecord = "CREATE INDEX " + strTblName + "ndx ON " + strTblName + "(KANJA,HOHDL)"
            End If

            cmdIndex.CommandText = strRecord
            cmdIndex.ExecuteNonQuery()
            cmdIndex.Dispose()

            MakeTableToImport = True
        End Using
        Exit Function

ErrReturn1:
        If bNoMsg = False Then
            MsgBox(strTblName + "テーブルの作成中にエラーが起こりました。処理を中断します。サポートに連絡してください。")
        End If
        Err.Clear()
        Return False

    End Function

    ''' <summary>
    ''' Appends every month's records to the single DataTable of strTblName. For each file in turn
    ''' it re-derives the layout from that file's field list, so months of different layouts can be
    ''' combined. It reads all batches, closes the file, clears its slot and calls UpdateDataTable.
    ''' There is no month filter: every non-empty record without a leading asterisk becomes a row.
    ''' </summary>
    Private Function Import(ByVal pantb() As Object, ByVal strTblName As String, ByVal lMonthCount As Integer) As Boolean
        Dim intDirRec As Integer
        Dim sSimonth As String
        Dim strFldVal As String
        Dim lSimonth As Long
        Dim tableCount As Integer
        Dim intDbase3 As Integer
        Dim sMadoguchi As Integer
        Dim dataTable As System.Data.DataTable
        Dim intEo As Integer
        Dim StRecord As String
        Dim strFldNam As String
        Dim strFldTyp As String
        Dim elms As Integer
        Dim strStr As String
        Dim blAddFlg As Boolean
        Dim blShinryoka As Boolean
        Dim dataRow As System.Data.DataRow
        Dim strPaperId As String
        Dim lonVal As Long
        ' A failure (such as a later month's field that the table lacks) returns False, and the
        ' caller releases the files and sets flag_Chudan.
        On Error GoTo ErrReturn1

        intDbase3 = DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1)

        Using dbTableWrite As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Using conn As System.Data.OleDb.OleDbConnection = dbTableWrite.GetConnection()
                sMadoguchi = DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0)

                dataTable = dbTableWrite.OpenDataTable(strTblName)

                For tableCount = 0 To lMonthCount - 1

                    If strTblName.IndexOf("khms") >= 0 Or strTblName.IndexOf("khhd") >= 0 Then
                        strStr = pantb(tableCount).GetFieldInfo()
                        'khmsかkhhd(どちらも周産期情報あり)かつI型ならば
                        If strStr.Contains(" I ") Then
                            intDbase3 = 0
                        Else
                            intDbase3 = 1
                        End If
                    End If

                    StRecord = New String(" "c, 1000)   'DoEventsでバックグランド動作する際の同時読みで狂うのを防ぐ。

                    intEo = pantb(tableCount).Select(1)
                    pantb(tableCount).Movetop()
                    Do While intEo <> 0
                        For elms = 0 To intEo - 1
                            If elms >= 100 And elms Mod 100 = 0 Then
                                System.Windows.Forms.Application.DoEvents()
                                label_status_extImp.Text = "データベースをインポートしています…" + CStr(intDirRec) + "件目を処理しています"
                                intDirRec = intDirRec + 100
                            End If

                            dataRow = dataTable.NewRow()

                            StRecord = ""
                            StRecord = pantb(tableCount).getfields()
                            Call pantb(tableCount).MoveNext()

                            If Left$(StRecord, 1) = "*" Or Len(StRecord) = 0 Then
                                GoTo NextDbRecord
                            End If

                            blAddFlg = False
                            blShinryoka = False
                            ' For madoguchi khms records containing SHINRYOKA, PAPERID decides the
                            ' first source of the code. An odd PAPERID takes SHINRYOKA at once
                            ' through Henrei.GetM16FldValue and sets blAddFlg, and an even one
                            ' sets blShinryoka. Either flag enables the extraction in the field
                            ' loop; without one, no code is looked for.
                            If sMadoguchi And InStr(1, strTblName, "khms", CompareMethod.Binary) > 0 And InStr(1, StRecord, "SHINRYOKA", CompareMethod.Binary) > 0 Then
                                strPaperId = Henrei.GetM16FldValue(StRecord, "PAPERID")
                                If Val(strPaperId) Mod 2 = 1 Then
                                    sSimonth = Henrei.GetM16FldValue(StRecord, "SHINRYOKA")
                                    blAddFlg = True
                                Else
                                    blShinryoka = True
                                End If
                            End If

                            While StRecord <> ""
                                strFldNam = Trim$(CutString(StRecord, " "))
                                strFldTyp = Trim$(CutString(StRecord, " "))
                                If strFldNam = "NUMBER" Then strFldNam = "NUM"
                                CutString(StRecord, " ")    'タイプ空白サイズの読み飛ばし

                                If intDbase3 = 0 Then
                                    'phasedb用編集
                                    Select Case strFldTyp
                                        Case "C"
                                            CutString(StRecord, Chr(34))    '最初の""切り出し
                                            strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                            strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                            CutString(StRecord, ",")                 '読み飛ばし
                                            If strFldVal = "" Then
                                                strFldVal = " "
                                            End If
                                            dataRow(strFldNam) = strFldVal

                                        Case "I"
                                            strFldVal = Trim(CutString(StRecord, ","))
                                            strFldVal = Trim(TrimChar(strFldVal, ","))
                                            ' Numeric values are stored as their text rather than
                                            ' through Val.
                                            dataRow(strFldNam) = strFldVal
                                    End Select
                                Else
                                    'dBASE3用編集
                                    Select Case strFldTyp
                                        Case "C"
                                            CutString(StRecord, Chr(34))    '最初の""切り出し
                                            strFldVal = CutString(StRecord, Chr(34))   '次の""切り出し
                                            strFldVal = TrimChar(strFldVal, Chr(34))   '目的の""に囲まれた情報さえも文字列"01"の取り出し
                                            CutString(StRecord, ",")                 '読み飛ばし
                                            dataRow(strFldNam) = strFldVal

                                        Case "N"
                                            strFldVal = Trim(CutString(StRecord, ","))
                                            strFldVal = Trim(TrimChar(strFldVal, ","))
                                            dataRow(strFldNam) = strFldVal
                                    End Select
                                End If

                                ' lSimonth is read from SEMONTH only inside this flag check; the
                                ' extraction rules are the same as in ImportDbf.
                                If sMadoguchi And (blAddFlg Or blShinryoka) Then
                                    If strFldNam = "SEMONTH" Then
                                        lSimonth = CLng(Val(strFldVal))
                                    End If
                                    If lSimonth >= 42205 Then
                                        '平成十八年四月以降の場合
                                        If strFldNam = "SHINRYOKA" Then
                                            sSimonth = strFldVal
                                        End If
                                    Else
                                        '平成十七年三月以前の場合
                                        If Left(strFldVal, 2) = "IR" And (Not Len(strFldVal) = 2) Then
                                            For lonVal = 0 To 4
                                                sSimonth = CutString(strFldVal, ",")
                                            Next
                                            strFldVal = CutString(strFldVal, ",")
                                            sSimonth = TrimChar(strFldVal, ",")
                                        End If
                                    End If
                                End If
                            End While

                            If sMadoguchi And Not sSimonth = "" Then
                                ' The code is converted with Val before it goes into SHINRYOCODE.
                                dataRow("SHINRYOCODE") = Val(sSimonth)
                            End If
                            dataTable.Rows.Add(dataRow)
NextDbRecord:
                        Next

                        If intEo = 1024 Then
                            intEo = pantb(tableCount).Select(2)
                            If intEo <> 0 Then Call pantb(tableCount).Movetop()
                        Else
                            intEo = 0
                        End If
                    Loop

                    ' Each month's file is closed and its slot cleared as soon as it has been
                    ' read, so ReleasePanTable skips it after a later failure.
                    Call pantb(tableCount).closedb()
                    pantb(tableCount) = Nothing

                    dbTableWrite.UpdateDataTable(dataTable)

                Next
                Return True
            End Using
        End Using

ErrReturn1:
        If bNoMsg = False Then
            MsgBox(strTblName + "テーブルへの読み込み中にエラーが発生しました。処理を中断します。" + vbCrLf + vbCrLf + "エラー内容：" + Err.Description)
        End If
        Err.Clear()
        Return False

    End Function 'Import


    ''' <summary>
    ''' Splits str at the first occurrence of key. The result runs up to and including the first
    ''' character of key, and str keeps only what follows the whole key: CutString("AB,CD", ",")
    ''' returns "AB," and leaves "CD", which is why callers Trim or TrimChar the result. With no
    ''' occurrence, the whole string is returned and str becomes empty, which ends the callers'
    ''' While str &lt;&gt; "" loops.
    ''' </summary>
    Public Function CutString(ByRef str As String, ByVal key As String) As String
        Dim pos As Integer
        CutString = ""
        pos = InStr(1, str, key, vbBinaryCompare)
        If pos = 0 Then
            CutString = str
            str = ""
        Else
            CutString = Left$(str, pos)
            str = Mid$(str, pos + Len(key))
        End If
    End Function

    ''' <summary>
    ''' Cuts str at a double quote that is followed by a comma or another quote. From the first
    ''' quote it jumps from quote to quote until the character after one is a comma or a quote. For
    ''' "ab"c",x it stops at the third quote, returns "ab"c" and leaves ,x. With no quote at all,
    ''' the whole string is returned and str emptied. Without a qualifying quote, the cut ends at
    ''' the last quote found.
    ''' </summary>
    Public Function CutStringDoubleQuotation(ByRef str As String) As String
        Dim pos As Integer
        Dim i As Integer
        CutStringDoubleQuotation = ""
        pos = InStr(1, str, Chr(34), vbBinaryCompare)
        If pos = 0 Then
            CutStringDoubleQuotation = str
            str = ""
        Else
            i = pos + 1
            Do Until StrComp(Mid$(str, i, 1), Chr(44), vbBinaryCompare) = 0 Or StrComp(Mid$(str, i, 1), Chr(34), vbBinaryCompare) = 0
                i = InStr(i, str, Chr(34), vbBinaryCompare)
                If i = 0 Then Exit Do
                pos = i
                i = i + 1
            Loop
            CutStringDoubleQuotation = Left$(str, pos)
            str = Mid$(str, pos + 1)
        End If
    End Function

    ''' <summary>
    ''' Removes one occurrence of key from the start and one from the end, if present, and nothing
    ''' inside. A quoted "01" with its quotes becomes 01, 12, becomes 12 when key is a comma, and an
    ''' empty string comes back empty.
    ''' </summary>
    Public Function TrimChar(ByVal str As String, ByVal key As String) As String
        Dim strTemp As String
        Dim pos As Integer
        strTemp = str
        If InStr(1, strTemp, key, vbBinaryCompare) = 1 Then
            strTemp = Right$(strTemp, Len(strTemp) - 1)
        End If
        If Len(strTemp) > 0 Then
            pos = InStr(Len(strTemp), strTemp, key, vbBinaryCompare)
            If pos <> 0 And pos = Len(strTemp) Then
                strTemp = Left$(strTemp, Len(strTemp) - 1)
            End If
        End If
        TrimChar = strTemp
    End Function

    ''' <summary>
    ''' Switches to the drs\win3 folder at the root of the current drive. The first three characters
    ''' of the current directory give the drive root, so D:\work leads to D:\drs\win3\. A current
    ''' directory starting with / uses that single character as the root.
    ''' </summary>
    Public Sub ChangeDirToWin3()
        Dim cwd As String
        Dim firstDir As String
        Dim secondDir As String

        cwd = System.IO.Directory.GetCurrentDirectory()
        firstDir = Left$(cwd, If(cwd.StartsWith("/"), 1, 3))
        secondDir = firstDir & "drs\win3\"
        ChDrive(firstDir)
        ChDir(secondDir)
    End Sub

    ''' <summary>
    ''' Closes and clears every non-empty slot up to lMonthCount, skipping the slots Import has
    ''' already cleared.
    ''' </summary>
    Private Sub ReleasePanTable(ByRef pantb() As Object, ByVal lMonthCount As Integer)
        Dim count As Integer
        For count = 0 To lMonthCount - 1
            If Not pantb(count) Is Nothing Then
                Call pantb(count).closedb()
                pantb(count) = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks the Jet provider for the schema rows of type TABLE, which excludes system tables and
    ''' views. It compares each TABLE_NAME with TblName and stops at the first match, using its own
    ''' connection to recdn2kh.mdb on the current drive.
    ''' </summary>
    Public Function IsTableExist(ByVal TblName As String) As Boolean
        IsTableExist = False
        Dim intLoop As Integer
        Using conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            '接続を開く
            conn.Open()

            'テーブルの一覧を取得。
            Dim schemaTbl As System.Data.DataTable = _
                conn.GetOleDbSchemaTable( _
                System.Data.OleDb.OleDbSchemaGuid.Tables, _
                New Object() {Nothing, Nothing, Nothing, "TABLE"})
            'OleDb.OleDbSchemaGuid.Tables, { カタログ, スキーマ, テーブル名, テーブルタイプ }
            For intLoop = 0 To schemaTbl.Rows.Count - 1
                If schemaTbl.Rows(intLoop)("TABLE_NAME") = TblName Then
                    IsTableExist = True
                    Exit For
                End If
            Next intLoop
        End Using

    End Function

    ''' <summary>
    ''' Maps pidnum values to the PNAME field of person.dbf and caches each name found in a shared
    ''' Hashtable. It holds its own PantbObject, not the object from PantbWrapper, and opens and
    ''' closes person.dbf around each lookup the cache cannot answer.
    ''' </summary>
    Public Class PantbHelper
        Private Shared pnameTbl As New Collections.Hashtable
        Private Shared pantb As New PantbObject

        ''' <summary>
        ''' On a cache miss, the key is 0x followed by six lower-case hex digits with length 3, so
        ''' pidnum 255 becomes 0x0000ff; larger values give more digits while the length stays 3. A
        ''' positive Select2 count takes PNAME from the first record, strips surrounding double
        ''' quotes and caches it. Otherwise pname is empty and nothing is cached, so a missing
        ''' number is searched again on every call.
        ''' </summary>
        Public Shared Function PidnumToName(ByVal pidnum As Integer, ByRef pname As String) As Boolean
            If (pnameTbl.ContainsKey(pidnum)) Then
                pname = pnameTbl(pidnum)
                Return True
            End If
            pantb.OpenDB("person.dbf", "pidnum.ndx")
            pantb.AttachIndex("pidnum.ndx")

            Dim sPidnum As String
            sPidnum = String.Format("0x{0:x6}", pidnum)

            pantb.SetKeyValueAndKeyLength(sPidnum, 3)
            Dim rc As Integer
            rc = pantb.Select2(1)
            If (rc > 0) Then
                pantb.MoveTop()
                pname = PantbObject.GetFieldValue("PNAME", pantb.GetFields).Trim(""""c)
                pnameTbl(pidnum) = pname
            Else
                pname = String.Empty
            End If
            pantb.CloseDB()
            Return rc > 0
        End Function

        ''' <summary>
        ''' Returns only whether the pidnum was found and discards the name; a name that is found is
        ''' still cached.
        ''' </summary>
        Public Shared Function PidnumToName(ByVal pidnum As Integer) As Boolean
            Dim name As String
            Return PidnumToName(pidnum, name)
        End Function
    End Class
End Module
