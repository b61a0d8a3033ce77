' Imports returned-claim files into two paired pantb tables and reads them back for display or
' deletion: a header table with one row per returned receipt and a detail table holding each
' receipt's raw numeric-led lines. ImportCSV opens or creates the table pair chosen by the file
' extension and then parses the file, handing ".sah" files to ImportCSV_SAH, which applies the
' same parsing to the tables it is given. Both parsers buffer one receipt at a time and write its
' detail rows and header row once the next header-type line arrives. Every table key is a hex
' string built by HexIndex, whose segments follow the index order SIMONTH, PIDNUM, RC_HNDL, FLAG,
' HRMONTH. ReadHenreiDbfCore and DeleteHenreiTableCore search that key by its SIMONTH+PIDNUM
' prefix, and GetM16FldValue pulls single values out of the field strings that the tables return.
Imports adodb
Module Henrei
    ''' <summary>
    ''' File names for the header/detail pair used for ordinary files; the HRSHD/HRSMS pair below is
    ''' used only for ".sah" files.
    ''' </summary>
    Public Const HRHD_DBF As String = "hrhd.dbf"
    Public Const HRHD_NDX As String = "hrhd.ndx"
    ''' <summary>
    ''' Column list given to CreateTable for both header tables. HR is sized 255 to match the
    ''' Shift_JIS byte limit applied in MakeHRHDRecord, and RC_HNDL holds the four-digit code that
    ''' is written as "0x" plus the code.
    ''' </summary>
    Public Const HRHD_FLD As String = "PIDNUM I 3,SIMONTH I 2,HRMONTH I 3,HOKENSHA C 8,Flag I 1,HPNAME C 30,RC C 100,RC_HNDL B 2,SNUM C 32,HR C 255"
    Public Const HRMS_DBF As String = "hrms.dbf"
    Public Const HRMS_NDX As String = "hrms.ndx"
    ''' <summary>
    ''' Column list for both detail tables. Rec is sized 250, which is why the importers cut long
    ''' lines into pieces of at most 250 Shift_JIS bytes, each stored in its own row and numbered by
    ''' LNUM.
    ''' </summary>
    Public Const HRMS_FLD As String = "PIDNUM I 3,SIMONTH I 2,HRMONTH I 3,Flag I 1,LNUM I 3,Rec C 250,RC_HNDL B 2"
    Public Const HRSHD_DBF As String = "hrshd.dbf"
    Public Const HRSHD_NDX As String = "hrshd.ndx"
    Public Const HRSMS_DBF As String = "hrsms.dbf"
    Public Const HRSMS_NDX As String = "hrsms.ndx"

    ''' <summary>
    ''' Threshold for ReadHenreiDbfCore: when it is above 0, rows with flag 1 and a return month
    ''' below it are hidden unless G_ViewPastHenreiData is 1. At 0 the filter is off.
    ''' </summary>
    Public G_HenreiSEMonth As Integer = 0
    ''' <summary>
    ''' Overwritten from drs.ini on every ReadHenreiDbfCore call, so a value set elsewhere lasts
    ''' only until the next read.
    ''' </summary>
    Public G_ViewPastHenreiData As Integer = 0


    ''' <summary>
    ''' Parses a returned-claim file into the given, already opened header and detail tables.
    ''' Returns 0 when the whole file has been read, and -1 if it stopped early: a runtime error, a
    ''' non-numeric patient number, or the user declining to overwrite. Duplicate and fatal messages
    ''' are collected in DupStr and shown together at the end.
    ''' </summary>
    Public Function ImportCSV_SAH(ByVal fp As String, ByRef hdtbl As Object, ByRef mstbl As Object) As Integer
        Dim hdrec As String, msrec As String
        Dim pidnum As String, hr As String, hr2 As String
        Dim SNUM As String
        Dim hrmonth As Integer
        Dim lineNUm As Integer
        Dim UniqKey As String
        Dim ret As Integer
        Dim HenFile As Integer
        Dim ks As Integer
        Dim rc_key As String
        Dim DupErr() As String
        Dim DupStr() As String
        Dim Errkey As String
        Dim kekka_name As String, Errkeys As String
        Dim fld() As String
        Dim lno As Integer
        Dim enc As System.Text.Encoding
        Dim res As Integer
        Dim OldSHKEY As String
        Dim OldRCKey As String
        Dim OldHRKey As String
        Dim OldRCStr As String
        Dim pnew As Integer
        Dim delFlg As Boolean
        Dim SeikyuHist As List(Of String)

        ImportCSV_SAH = -1
        'ファイルオーブン処理（取込ファイル）
        HenFile = FreeFile()
        ' The file is opened before the error handler is installed, so a failure to open is raised
        ' to the caller and never reaches ImportCsvError.
        FileOpen(HenFile, fp, OpenMode.Input)
        On Error GoTo ImportCsvError

        ' The three buffers start with 21 slots. DupErr and DupStr grow through AppendToArray, and
        ' Fld grows in place whenever a receipt has more lines than slots.
        ReDim DupErr(20)
        ReDim Fld(20)
        ReDim DupStr(20)

        Dim recStr As String
        lineNUm = 0

        ks = 0
        delFlg = False

        ' Shift_JIS is used only to count bytes, so that stored pieces fit the byte-sized Rec and
        ' HR columns.
        enc = System.Text.Encoding.GetEncoding("Shift_JIS")

        SeikyuHist = New List(Of String)

        ' Takes a snapshot of the header rows returned by Select(1) before anything is written.
        ' Only rows in this snapshot count as "already imported", so receipts stored earlier in
        ' this same run are never offered for overwrite.
        res = hdtbl.Select(1)
        hdtbl.MoveTop()
        For pnew = 0 To res - 1
            SeikyuHist.Add(hdtbl.GetFields())
            hdtbl.MoveNext()
        Next
        pnew = 0
        hdtbl.ResetSelectCondition()
        Do
            recStr = LineInput(HenFile) 'レセプト１行を読み出し
            ' Lines that do not start with a digit are header-type records (HI, RE, HO, KO). Lines
            ' that do start with a digit are detail lines of the current receipt. An empty line
            ' makes Substring raise an error, which the handler routes to ImportCsvError with the
            ' result still -1.
            If IsNumeric(recStr.Substring(0, 1)) = False Then
                ' A buffered receipt is flushed only once an RC detail line has set OldRCStr. The
                ' last receipt in the file is therefore written only if another non-digit line
                ' follows it.
                If OldRCStr <> "" Then
                    Dim ReceStr As String
                    ' Identity of a receipt within this file. AppendToArray returns 1 when the
                    ' same patient, treatment month, return code and insurer were already stored,
                    ' and that receipt is then skipped with a message.
                    ReceStr = OldSHKEY & "," & OldRCKey & "," & OldHRKey & "," & pidnum
                    If AppendToArray(ReceStr, DupErr) <> 0 Then
                        AppendToArray(kekka_name & "(患者番号：" & OldSHKEY & "）のレセプトが同じ用紙について複数存在しています。二つ目以降は読込をスキップしました。", DupStr)
                    Else
                        ' Detail rows are written before the header row. Each row gets its
                        ' position lno as LNUM, which ReadHenreiDbfCore later uses to rebuild the
                        ' line order.
                        For lno = 0 To lineNUm - 1
                            res = mstbl.Add()
                            msrec = makeHRMSRecord(OldSHKEY, OldRCKey, hrmonth, 0, lno, Fld(lno), pidnum, "0x" & OldHRKey)
                            res = mstbl.setfields(msrec)
                            res = mstbl.StoreToDB(0)
                        Next
                        res = hdtbl.Add()
                        ' Argument order matters: the patient number fills MakeHRHDRecord's
                        ' pidnum, and the HO/KO value held in pidnum fills its hokensha parameter.
                        hdrec = MakeHRHDRecord(OldSHKEY, OldRCKey, hrmonth, kekka_name, OldRCStr, 0, hr, hr2, pidnum, "0x" & OldHRKey, SNUM)
                        res = hdtbl.setfields(hdrec)
                        res = hdtbl.StoreToDB(0)
                    End If
                    ' The receipt state is cleared whether or not it was stored, so the lines of
                    ' the next RE record start at LNUM 0.
                    OldRCKey = ""
                    kekka_name = ""
                    OldSHKEY = ""
                    OldRCStr = ""
                    hr = ""
                    hr2 = ""
                    OldHRKey = ""
                    SNUM = ""

                    '登録できたものも、できなかったものも明細情報は解放する
                    lineNUm = 0
                    ks = 0
                    ReDim Fld(20)

                End If
                ' HI sets the return month for every receipt that follows it, until the next HI
                ' line.
                If GetCSValue(recStr, 0) = "HI" Then
                    hrmonth = Val(GetCSValue(recStr, 2)) '返戻月
                ElseIf GetCSValue(recStr, 0) = "RE" Then
                    ' An RE line starts a new receipt. It supplies the name (field 4), the
                    ' treatment month (field 3), the patient number (field 13) and the return code
                    ' (field 20), and it clears the insurer until an HO or KO line follows.
                    kekka_name = GetCSValue(recStr, 4)
                    OldSHKEY = GetCSValue(recStr, 13) '患者番号
                    OldRCKey = GetCSValue(recStr, 3)
                    pidnum = ""
                    ' A treatment month above 200000 is taken as a Western year followed by two
                    ' month digits. Int(v/100) and v Mod 100 build the "年…月" text that
                    ' ConvertSeirekiToWareki turns into the stored form.
                    If Val(OldRCKey) > 200000 Then
                        Dim tmpstr As String
                        tmpstr = Int(Val(OldRCKey) / 100) & "年" & Val(OldRCKey) Mod 100 & "月"
                        OldRCKey = ConvertSeirekiToWareki(tmpstr)
                    End If
                    OldHRKey = GetCSValue(recStr, 20) '返戻コード
                    '患者番号の6桁に達しないとき、
                    '(6桁に達しないと返戻情報が登録されない)

                    Dim p As Integer
                    ' Cuts the patient number at its first space, but only when that space is
                    ' beyond the second character, so "12 " becomes "12" while a leading " 1" is
                    ' left as is.
                    p = InStr(1, OldSHKEY, " ")
                    If p > 2 Then
                        OldSHKEY = Left(OldSHKEY, p - 1)
                    End If

                    ' An empty return code becomes "0000" so that the key's four-character RC_HNDL
                    ' segment is always filled.
                    If OldHRKey = "" Then
                        OldHRKey = "0000"
                    End If
                    ' A patient number that is not numeric would make CLng fail in the key, so the
                    ' import stops here and the message is shown at ImportCsvError.
                    If Not IsNumeric(OldSHKEY) Then
                        AppendToArray(kekka_name & "(患者番号：" & OldSHKEY & "）の患者番号に数字以外の内容が含まれています。処理を中止しました。", DupStr)
                        GoTo ImportCsvError
                    Else
                        ' Key layout, following the index order: SIMONTH as 4 hex digits, PIDNUM
                        ' as 6, the code padded to 4, FLAG as 2, HRMONTH as 6. Example: 12345,
                        ' 1234, "12", flag 0, 12346 gives "0x3039" & "0004D2" & "0012" & "00" &
                        ' "00303A".
                        UniqKey = "0x" & HexIndex(CLng(OldRCKey), 4) & HexIndex(CLng(OldSHKEY), 6) & Right("0000" & OldHRKey, 4) & _
                                    HexIndex(0, 2) & HexIndex(hrmonth, 6)
                    End If
                    ret = hdtbl.ResetSelectCondition()
                    ' (24 - 2) / 2 = 11, so the search uses the full 11-byte key, which is the sum
                    ' of the column sizes 2+3+2+1+3.
                    ret = hdtbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
                    ret = hdtbl.Select(1)
                    If ret <> 0 Then
                        Errkey = hdtbl.GetFields()
                        ' A matching row is replaced only if it is in the snapshot, meaning it was
                        ' imported before this run.
                        If CompareStr(SeikyuHist, Errkey) Then
                            ' The confirmation is asked once per file. After one "yes", every
                            ' later previously imported match is deleted without asking again.
                            If Not delFlg Then
                                ret = MsgBox("指定された返戻ファイルは、過去に読み込み済みです。読み込み済みの返戻ファイルの情報を上書きしてよろしいですか？", MsgBoxStyle.YesNo)
                                If ret = vbYes Then
                                    delFlg = True
                                Else
                                    MsgBox("読み込みを中断します")
                                    GoTo ImportCsvError
                                End If
                            End If
                            '以前の登録情報があったなら消す
                            res = hdtbl.RemoveFromDB()
                            ' Deletes every detail row with the same key, walking the batches that
                            ' Select(1) and Select(2) return until a batch count of 0 ends the
                            ' loop.
                            res = mstbl.ResetSelectCondition()
                            res = mstbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
                            ret = mstbl.Select(1)
                            Do
                                mstbl.Movetop()
                                For pnew = 1 To ret
                                    res = mstbl.RemoveFromDB()
                                    mstbl.MoveNext()
                                Next
                                ret = mstbl.Select(2)
                            Loop While ret
                            ' Removing the row from the snapshot stops a later receipt in the same
                            ' file from matching it again.
                            SeikyuHist.Remove(Errkey)
                        End If
                    End If
                    ' The same check is repeated for the flag-1 form of the key, so a stored row
                    ' of either flag value is found and replaced.
                    UniqKey = "0x" & HexIndex(CLng(OldRCKey), 4) & HexIndex(CLng(OldSHKEY), 6) & Right("0000" & OldHRKey, 4) & _
                                                        HexIndex(1, 2) & HexIndex(hrmonth, 6)
                    ret = hdtbl.ResetSelectCondition()
                    ret = hdtbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
                    ret = hdtbl.Select(1)
                    If ret <> 0 Then
                        Errkey = hdtbl.GetFields()
                        If CompareStr(SeikyuHist, Errkey) Then
                            If Not delFlg Then
                                ret = MsgBox("指定された返戻ファイルは、過去に読み込み済みです。読み込み済みの返戻ファイルの情報を上書きしてよろしいですか？", MsgBoxStyle.YesNo)
                                If ret = vbYes Then
                                    delFlg = True
                                Else
                                    MsgBox("読み込みを中断します")
                                    GoTo ImportCsvError
                                End If
                            End If
                            res = hdtbl.RemoveFromDB()
                            res = mstbl.ResetSelectCondition()
                            res = mstbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
                            ret = mstbl.Select(1)
                            Do
                                mstbl.Movetop()
                                For pnew = 1 To ret
                                    res = mstbl.RemoveFromDB()
                                    mstbl.MoveNext()
                                Next
                                ret = mstbl.Select(2)
                            Loop While ret
                        End If
                    End If
                ElseIf GetCSValue(recStr, 0) = "HO" Then
                    ' HO supplies the insurer number for the current receipt.
                    pidnum = GetCSValue(recStr, 1)
                ElseIf GetCSValue(recStr, 0) = "KO" Then
                    ' KO supplies the number only when no HO line has done so, so HO wins whenever
                    ' both appear.
                    If pidnum = "" Then
                        pidnum = GetCSValue(recStr, 1)
                    End If
                End If
            Else
                ' Grows Fld by ten more slots once the next index would run past its end.
                If lineNUm > UBound(Fld) Then
                    ReDim Preserve Fld(lineNUm + 10)
                End If

                Fld(lineNUm) = recStr
                ' Field 3 marks the detail type: HR lines add to the reason text and the SNUM
                ' value, and an RC line sets the reason that enables the flush.
                rc_key = GetCSValue(recStr, 3)
                If rc_key = "HR" Then
                    ' Each HR line adds "field8(field9)", so two HR lines yield "A(x)B(y)". The
                    ' result is cut to 255 bytes later, in MakeHRHDRecord.
                    hr = hr & GetCSValue(recStr, 8) & "(" & GetCSValue(recStr, 9) & ")"
                    SNUM = GetCSValue(recStr, 12)
                ElseIf rc_key = "RC" Then
                    OldRCStr = GetCSValue(recStr, 4) '返戻理由
                End If
                Dim UTF8len As Integer
                UTF8len = enc.GetByteCount(recStr)
                ' A line over 250 Shift_JIS bytes is spread over consecutive Fld slots. Example:
                ' 600 bytes gives pieces of 250, 250 and 100 bytes in three slots, and lineNUm
                ' moves past all three after the increment below.
                If UTF8len > 250 Then
                    Do While enc.GetByteCount(recStr) > 250
                        Dim tmpst As String
                        tmpst = recStr
                        ' Dropping one character at a time keeps a two-byte character whole
                        ' instead of splitting it between pieces.
                        Do While enc.GetByteCount(tmpst) > 250
                            tmpst = tmpst.Substring(0, tmpst.Length - 1)
                        Loop
                        Fld(lineNUm) = tmpst
                        lineNUm = lineNUm + 1
                        If lineNUm > UBound(Fld) Then
                            ReDim Preserve Fld(lineNUm + 10)
                        End If
                        ' The remainder is stored in the next slot right away, so the final piece
                        ' that fits is already in place when the loop ends.
                        recStr = recStr.Substring(tmpst.Length)
                        Fld(lineNUm) = recStr
                    Loop
                End If
                lineNUm = lineNUm + 1
            End If
        Loop While Not EOF(HenFile)

        ' Reached only after EOF. Every early exit jumps past this line, so the result stays -1 in
        ' those cases.
        ImportCSV_SAH = 0

' Also reached on success, so the file is closed and the collected messages are shown on every
' path that enters here.
ImportCsvError:
        On Error GoTo 0
        FileClose(HenFile)
        ' Messages are joined until the first empty slot, and a fixed note about the file or the
        ' program used for the first claim is added at the end.
        If DupStr(0) <> "" Then
            ks = 0
            Do While ks <= UBound(DupStr) AndAlso DupStr(ks) <> ""
                Errkeys = Errkeys & DupStr(ks) & vbCrLf
                ks = ks + 1
            Loop
            Errkeys = Errkeys & ".HENファイルに異常があるか、一次請求の際に使用したプログラムのバージョンが古い可能性があります。"
            MsgBox(Errkeys)
        End If
    End Function
    ''' <summary>
    ''' Linear, exact-match search of the snapshot. It returns True at the first equal string.
    ''' </summary>
    Function CompareStr(ByRef arr As List(Of String), ByVal str As String) As Boolean
        For Each s As String In arr
            If s = str Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Entry point for importing a returned-claim file. A ".sah" file is directed to the
    ''' HRSHD/HRSMS tables and ImportCSV_SAH; any other file goes to the HRHD/HRMS tables and is
    ''' parsed here with the same receipt rules. Returns 0 on a full read, otherwise -1, and closes
    ''' both tables on every path that passes closefile.
    ''' </summary>
    Public Function ImportCSV(ByVal fp As String) As Integer
        Dim i As Integer
        Dim CSRec As String
        Dim pidnum As String, hr As String, hr2 As String
        Dim hrmonth As Integer
        Dim lineNUm As Integer
        Dim UniqKey As String
        Dim p As Integer
        Dim ret, res As Integer
        Dim HenFile As Integer
        Dim ks As Integer, rs As Integer
        Dim rc_key As String
        Dim DupErr() As String, DupStr() As String
        Dim Errkey As String, Errkeys As String
        Dim kekka_name As String
        Dim fld() As String
        Dim lno As Integer
        Dim enc As System.Text.Encoding
        Dim ReceStr As String
        Dim OldSHKEY As String
        Dim OldRCKey As String
        Dim OldHRKey As String
        Dim OldRCStr As String
        Dim SNUM As String
        Dim pnew As Integer
        Dim delFlg As Boolean
        Dim fso As Object
        Dim tbl_name As String, ndx_name As String, tbl2_name As String, ndx2_name As String
        Dim tbl As Object
        Dim tbl2 As Object
        Dim flds As String
        Dim SeikyuHist As List(Of String)
        Dim sahidx As Boolean

        'pantb32ファイルのオープン
        ImportCSV = -1

        ' A missing file is reported and the function returns -1 before any table or buffer is
        ' created.
        fso = CreateObject("Scripting.FileSystemObject")
        If Not fso.FileExists(fp) Then
            MsgBox("指定されたファイル(" & fp & ")が存在しません。処理を中断します。")
            Exit Function
        End If

        ' Both tables of a pair use this index, so the key helpers and the deletions above depend
        ' on its field order.
        tbl = PantbWrapper.CreatePantb()
        tbl_name = HRHD_DBF
        ndx_name = HRHD_NDX
        tbl2_name = HRMS_DBF
        ndx2_name = HRMS_NDX
        sahidx = False
        If fp.EndsWith(".sah", StringComparison.CurrentCultureIgnoreCase) Then
            tbl_name = HRSHD_DBF
            ndx_name = HRSHD_NDX
            tbl2_name = HRSMS_DBF
            ndx2_name = HRSMS_NDX
            sahidx = True
        End If
        ' A non-zero return from opendb is treated as "table absent". The table is created, opened
        ' without an index, indexed, closed and reopened with that index attached.
        i = tbl.opendb(tbl_name, ndx_name)
        If i <> 0 Then
            ' Both header tables are created from HRHD_FLD. A failure here jumps to closefile with
            ' the result still -1.
            flds = tbl.CreateTable(tbl_name, HRHD_FLD)
            If flds <> 0 Then
                GoTo closefile
            End If

            i = tbl.opendb(tbl_name, "")
            ' The index order SIMONTH, PIDNUM, RC_HNDL, FLAG, HRMONTH is the order of the segments
            ' in every key this module builds.
            i = tbl.CreateIndex(ndx_name, "SIMONTH PIDNUM RC_HNDL FLAG HRMONTH")
            i = tbl.closedb()
            i = tbl.opendb(tbl_name, ndx_name)
        Else
            ' An existing table has its index rebuilt with the same expression before use.
            i = tbl.CreateIndex(ndx_name, "SIMONTH PIDNUM RC_HNDL FLAG HRMONTH")
            flds = tbl.GetFieldInfo()
            ' A header table without an HPNAME column only triggers a warning. Reading continues,
            ' and ReadHenreiDbfCore falls back to a PNAME column for such rows.
            If flds.IndexOf("HPNAME") = -1 Then
                Windows.Forms.MessageBox.Show(tbl_name & "にPNAMEフィールドが存在します。誤動作の原因になるので、" & tbl_name & "を一度削除してください。")
            End If
        End If
        tbl.attachindex(ndx_name)

        'HMS(返戻明細）ファイルオープン
        tbl2 = PantbWrapper.CreatePantb()
        ' The detail table is opened or created in the same way, from HRMS_FLD.
        i = tbl2.opendb(tbl2_name, ndx2_name)
        If i <> 0 Then
            flds = tbl2.CreateTable(tbl2_name, HRMS_FLD)
            If flds <> 0 Then
                GoTo closefile
            End If

            i = tbl2.opendb(tbl2_name, "")
            i = tbl2.CreateIndex(ndx2_name, "SIMONTH PIDNUM RC_HNDL FLAG HRMONTH")
            i = tbl2.closedb()
            i = tbl2.opendb(tbl2_name, ndx2_name)
        Else
            i = tbl2.CreateIndex(ndx2_name, "SIMONTH PIDNUM RC_HNDL FLAG HRMONTH")
        End If
        i = tbl2.attachindex(ndx2_name)

        ' ImportCSV_SAH shows its own messages. This function's DupStr is still Nothing at
        ' closefile, so no second message box appears.
        If sahidx Then
            ImportCSV = ImportCSV_SAH(fp, tbl, tbl2)
            GoTo closefile
        End If

        'ファイルオーブン処理（取込ファイル）
        HenFile = FreeFile()
        ' As in ImportCSV_SAH, the file is opened before the handler, so an open failure is raised
        ' to the caller while both tables are still open.
        FileOpen(HenFile, fp, OpenMode.Input)
        On Error GoTo ImportCsvError

        enc = System.Text.Encoding.GetEncoding("Shift_JIS")
        ReDim DupErr(20)
        ReDim Fld(20)
        ReDim DupStr(20)

        Dim recStr As String
        lineNUm = 0

        ks = 0
        delFlg = False

        SeikyuHist = New List(Of String)
        ' Snapshot of the rows imported before this run, the same rule as in ImportCSV_SAH.
        res = tbl.Select(1)
        tbl.MoveTop()
        For pnew = 0 To res - 1
            SeikyuHist.Add(tbl.GetFields())
            tbl.MoveNext()
        Next
        pnew = 0
        tbl.ResetSelectCondition()
        Do
            recStr = LineInput(HenFile) 'レセプト１行を読み出し
            ' The line classification, flush, key and overwrite steps below follow the same rules
            ' as ImportCSV_SAH, using tbl and tbl2 as the header and detail tables.
            If IsNumeric(recStr.Substring(0, 1)) = False Then
                If OldRCStr <> "" Then
                    ' Receipt identity used to skip repeats of the same receipt within this file.
                    ReceStr = OldSHKEY & "," & OldRCKey & "," & OldHRKey & "," & pidnum
                    If AppendToArray(ReceStr, DupErr) <> 0 Then
                        AppendToArray(kekka_name & "(患者番号：" & OldSHKEY & "）のレセプトが同じ用紙について複数存在しています。二つ目以降は読込をスキップしました。", DupStr)
                    Else
                        For lno = 0 To lineNUm - 1
                            rs = tbl2.Add()
                            CSRec = makeHRMSRecord(OldSHKEY, OldRCKey, hrmonth, 0, lno, Fld(lno), pidnum, "0x" & OldHRKey)
                            rs = tbl2.setfields(CSRec)
                            rs = tbl2.StoreToDB(0)
                        Next
                        rs = tbl.Add()
                        CSRec = MakeHRHDRecord(OldSHKEY, OldRCKey, hrmonth, kekka_name, OldRCStr, 0, hr, hr2, pidnum, "0x" & OldHRKey, SNUM)
                        rs = tbl.setfields(CSRec)
                        rs = tbl.StoreToDB(0)
                    End If
                    OldRCKey = ""
                    kekka_name = ""
                    OldSHKEY = ""
                    OldRCStr = ""
                    hr = ""
                    hr2 = ""
                    OldHRKey = ""
                    SNUM = ""

                    '登録できたものも、できなかったものも明細情報は解放する
                    lineNUm = 0
                    ks = 0
                    ReDim Fld(20)

                End If
                If GetCSValue(recStr, 0) = "HI" Then
                    hrmonth = Val(GetCSValue(recStr, 2)) '返戻月
                ElseIf GetCSValue(recStr, 0) = "RE" Then
                    kekka_name = GetCSValue(recStr, 4)
                    OldSHKEY = GetCSValue(recStr, 13) '患者番号
                    OldRCKey = GetCSValue(recStr, 3)
                    pidnum = ""
                    If Val(OldRCKey) > 200000 Then
                        Dim tmpstr As String
                        tmpstr = Int(Val(OldRCKey) / 100) & "年" & Val(OldRCKey) Mod 100 & "月"
                        OldRCKey = ConvertSeirekiToWareki(tmpstr)
                    End If
                    OldHRKey = GetCSValue(recStr, 20) '返戻コード
                    '患者番号の6桁に達しないとき、
                    '(6桁に達しないと返戻情報が登録されない)

                    p = InStr(1, OldSHKEY, " ")
                    If p > 2 Then
                        OldSHKEY = Left(OldSHKEY, p - 1)
                    End If

                    If OldHRKey = "" Then
                        OldHRKey = "0000"
                    End If
                    If Not IsNumeric(OldSHKEY) Then
                        AppendToArray(kekka_name & "(患者番号：" & OldSHKEY & "）の患者番号に数字以外の内容が含まれています。処理を中止しました。", DupStr)
                        GoTo ImportCsvError
                    Else
                        ' The 11-byte flag-0 key, built in the same layout shown for
                        ' ImportCSV_SAH.
                        UniqKey = "0x" & HexIndex(CLng(OldRCKey), 4) & HexIndex(CLng(OldSHKEY), 6) & Right("0000" & OldHRKey, 4) & _
                                    HexIndex(0, 2) & HexIndex(hrmonth, 6)
                    End If
                    ret = tbl.ResetSelectCondition()
                    ret = tbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
                    ret = tbl.Select(1)
                    If ret <> 0 Then
                        Errkey = tbl.GetFields()
                        If CompareStr(SeikyuHist, Errkey) Then
                            If Not delFlg Then
                                ret = MsgBox("指定された返戻ファイルは、過去に読み込み済みです。読み込み済みの返戻ファイルの情報を上書きしてよろしいですか？", MsgBoxStyle.YesNo)
                                If ret = vbYes Then
                                    delFlg = True
                                Else
                                    MsgBox("読み込みを中断します")
                                    GoTo ImportCsvError
                                End If
                            End If
                            '以前の登録情報があったなら消す
                            res = tbl.RemoveFromDB()
                            res = tbl2.ResetSelectCondition()
                            res = tbl2.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
                            ret = tbl2.Select(1)
                            Do
                                tbl2.Movetop()
                                For pnew = 1 To ret
                                    res = tbl2.RemoveFromDB()
                                    tbl2.MoveNext()
                                Next
                                ret = tbl2.Select(2)
                            Loop While ret
                            ' Once a row is replaced it leaves the snapshot, so it is not matched
                            ' again later in the same file.
                            SeikyuHist.Remove(Errkey)
                        End If
                    End If
                    ' Flag-1 variant of the same key, checked in the same way.
                    UniqKey = "0x" & HexIndex(CLng(OldRCKey), 4) & HexIndex(CLng(OldSHKEY), 6) & Right("0000" & OldHRKey, 4) & _
                                                        HexIndex(1, 2) & HexIndex(hrmonth, 6)
                    ret = tbl.ResetSelectCondition()
                    ret = tbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
                    ret = tbl.Select(1)
                    If ret <> 0 Then
                        Errkey = tbl.GetFields()
                        If CompareStr(SeikyuHist, Errkey) Then
                            If Not delFlg Then
                                ret = MsgBox("指定された返戻ファイルは、過去に読み込み済みです。読み込み済みの返戻ファイルの情報を上書きしてよろしいですか？", MsgBoxStyle.YesNo)
                                If ret = vbYes Then
                                    delFlg = True
                                Else
                                    MsgBox("読み込みを中断します")
                                    GoTo ImportCsvError
                                End If
                            End If
                            res = tbl.RemoveFromDB()
                            res = tbl2.ResetSelectCondition()
                            res = tbl2.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
                            ret = tbl2.Select(1)
                            Do
                                tbl2.Movetop()
                                For pnew = 1 To ret
                                    res = tbl2.RemoveFromDB()
                                    tbl2.MoveNext()
                                Next
                                ret = tbl2.Select(2)
                            Loop While ret
                        End If
                    End If
                ElseIf GetCSValue(recStr, 0) = "HO" Then
                    pidnum = GetCSValue(recStr, 1)
                ElseIf GetCSValue(recStr, 0) = "KO" Then
                    If pidnum = "" Then
                        pidnum = GetCSValue(recStr, 1)
                    End If
                End If
            Else
                If lineNUm > UBound(Fld) Then
                    ReDim Preserve Fld(lineNUm + 10)
                End If

                Fld(lineNUm) = recStr
                rc_key = GetCSValue(recStr, 3)
                If rc_key = "HR" Then
                    hr = hr & GetCSValue(recStr, 8) & "(" & GetCSValue(recStr, 9) & ")"
                    SNUM = GetCSValue(recStr, 12)

                ElseIf rc_key = "RC" Then
                    OldRCStr = GetCSValue(recStr, 4) '返戻理由
                End If
                Dim UTF8len As Integer
                UTF8len = enc.GetByteCount(recStr)
                ' The same cutting into pieces of at most 250 bytes as in ImportCSV_SAH, so each
                ' piece fits the Rec column.
                If UTF8len > 250 Then
                    Do While enc.GetByteCount(recStr) > 250
                        Dim tmpst As String
                        tmpst = recStr
                        Do While enc.GetByteCount(tmpst) > 250
                            tmpst = tmpst.Substring(0, tmpst.Length - 1)
                        Loop
                        Fld(lineNUm) = tmpst
                        lineNUm = lineNUm + 1
                        If lineNUm > UBound(Fld) Then
                            ReDim Preserve Fld(lineNUm + 10)
                        End If
                        recStr = recStr.Substring(tmpst.Length)
                        Fld(lineNUm) = recStr
                    Loop
                End If
                lineNUm = lineNUm + 1
            End If
        Loop While Not EOF(HenFile)

        ' Set only once the whole file has been read.
        ImportCSV = 0

ImportCsvError:
        On Error GoTo 0
        FileClose(HenFile)
' Target for the early exits too, which is why each cleanup step first checks that its object was
' created.
closefile:
        ' DupStr is Nothing when the exit happened before the buffers were sized, as on
        ' table-creation failure or the ".sah" route.
        If Not DupStr Is Nothing Then
            If DupStr(0) <> "" Then
                ks = 0
                Do While ks <= UBound(DupStr) AndAlso DupStr(ks) <> ""
                    Errkeys = Errkeys & DupStr(ks) & vbCrLf
                    ks = ks + 1
                Loop
                Errkeys = Errkeys & ".HENファイルに異常があるか、一次請求の際に使用したプログラムのバージョンが古い可能性があります。"
                MsgBox(Errkeys)
            End If
        End If
        ' Either table can be Nothing when creation failed before it was opened.
        If Not tbl Is Nothing Then
            tbl.closedb()
            tbl = Nothing
        End If
        If Not tbl2 Is Nothing Then
            tbl2.closedb()
            tbl2 = Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds the header field string given to setfields. Text values are RTrimmed and
    ''' double-quoted; numeric values and the "0x" code stay bare. Callers pass the patient number
    ''' as pidnum and the HO/KO value as hokensha.
    ''' </summary>
    Public Function MakeHRHDRecord(ByVal pidnum As String, ByVal SIMONTH As String, ByVal hrmonth As Integer, ByVal name As String, _
                                        ByVal rc As String, ByVal flag As Integer, ByVal hr As String, ByVal hr2 As String, _
                                        ByVal hokensha As String, ByVal rcHndl As String, ByVal snum As String) As String
        Dim rstr As String

        pidnum = RTrim(pidnum)
        SIMONTH = RTrim(SIMONTH)
        name = RTrim(name)
        rc = RTrim(rc)
        hr = RTrim(hr)
        hokensha = RTrim(hokensha)
        rcHndl = RTrim(rcHndl)
        snum = RTrim(snum)
        ' Drops trailing characters until HR fits 255 Shift_JIS bytes, the size of the HR column.
        ' The full text stays only in the detail rows, where ReadHenreiDbfCore rebuilds it.
        While System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(hr) > 255
            hr = hr.Substring(0, hr.Length - 1)
        End While
        ' Produces, for example, PIDNUM 1234,SIMONTH 12345,HRMONTH 12346,HOKENSHA "x",FLAG 0,…
        ' with each value following its column name and a space.
        rstr = "PIDNUM " & pidnum & _
                ",SIMONTH " & SIMONTH & _
                ",HRMONTH " & hrmonth & _
                ",HOKENSHA """ & hokensha & _
                """,FLAG " & flag & _
                ",HPNAME """ & name & _
                """,RC """ & rc & """" & _
                ",RC_HNDL " & rcHndl & _
                ",SNUM """ & snum & """" & _
                ",HR """ & hr & """"
        MakeHRHDRecord = rstr
    End Function

    ''' <summary>
    ''' Builds one detail-row field string. REC carries a piece of at most 250 bytes, and LNUM gives
    ''' its position within the receipt.
    ''' </summary>
    Public Function makeHRMSRecord(ByVal pidnum As String, ByVal SIMONTH As String, ByVal hrmonth As Integer, ByVal flag As Integer, _
                                        ByVal lnum As String, ByVal fld As String, ByVal hokensha As String, ByVal rcHndl As String) As String
        Dim rstr As String

        pidnum = RTrim(pidnum)
        SIMONTH = RTrim(SIMONTH)
        lnum = RTrim(lnum)
        hokensha = RTrim(hokensha)
        rcHndl = RTrim(rcHndl)
        ' The REC text is not trimmed, so trailing spaces in a piece survive and joined pieces
        ' keep their original spacing.
        rstr = "PIDNUM " & pidnum & _
                ",SIMONTH " & SIMONTH & _
                ",HRMONTH " & hrmonth & _
                ",FLAG " & flag & _
                ",LNUM " & lnum & _
                ",REC " & """" & fld & """" & _
                ",RC_HNDL " & rcHndl
        makeHRMSRecord = rstr
    End Function

    ''' <summary>
    ''' Plain comma split with no quote handling, so a quoted comma also splits. An index beyond the
    ''' last field returns "" instead of failing.
    ''' </summary>
    Public Function GetCSValue(ByVal ls As String, ByVal idx As Integer) As String
        Dim fld As Object
        fld = Split(ls, ",")
        If idx > UBound(fld) Then
            GetCSValue = ""
        Else
            GetCSValue = fld(idx)
        End If

    End Function

    ''' <summary>
    ''' Right-aligns within length characters. "12" at 5 gives "   12", while "123456" at 3 keeps
    ''' only the rightmost "456".
    ''' </summary>
    Public Function LeftPadSpc(ByVal str As String, ByVal length As Integer) As String
        LeftPadSpc = Right(Space(length) & str, length)
    End Function

    ''' <summary>
    ''' Returns the value of one named field from a getfields string, or "" when the name is absent.
    ''' The value starts after the third space following the name and ends at the next comma outside
    ''' double quotes. It is then passed to TrimChar with a double quote and RTrimmed.
    ''' </summary>
    Public Function GetM16FldValue(ByVal ls As String, ByVal fld As String) As String
        Dim n As Integer
        Dim st As String
        Dim n2 As Integer
        Dim ln As String

        ' The surrounding commas let the first and the last field be found with the same ",NAME "
        ' pattern, and stop a name from matching the tail of another name.
        ln = "," & ls & ","
        n = InStr(ln, "," & fld & " ")
        If n = 0 Then
            GetM16FldValue = ""
        Else
            ' Skips the space after the name and the next two spaces, so the value starts one
            ' character after the third space.
            n = InStr(n + 1, ln, " ")
            n = InStr(n + 1, ln, " ")
            n = InStr(n + 1, ln, " ") + 1
            ' InstrPantb ignores commas inside a quoted value, so a quoted reason containing
            ' commas is returned whole.
            n2 = InstrPantb(n, ln, ",")
            st = Mid(ln, n, n2 - n)
            st = TrimChar(st, """")
            st = RTrim(st)
            GetM16FldValue = st
        End If
    End Function

    ''' <summary>
    ''' Same extraction without the final RTrim, used for REC pieces whose trailing spaces must be
    ''' kept when they are rejoined.
    ''' </summary>
    Public Function GetM16FldValue_NoTrim(ByVal ls As String, ByVal fld As String) As String
        Dim n As Integer
        Dim st As String
        Dim n2 As Integer
        Dim ln As String

        ln = "," & ls & ","
        n = InStr(ln, "," & fld & " ")
        If n = 0 Then
            GetM16FldValue_NoTrim = ""
        Else
            n = InStr(n + 1, ln, " ")
            n = InStr(n + 1, ln, " ")
            n = InStr(n + 1, ln, " ") + 1
            n2 = InstrPantb(n, ln, ",")
            st = Mid(ln, n, n2 - n)
            st = TrimChar(st, """")
            GetM16FldValue_NoTrim = st
        End If
    End Function

    ''' <summary>
    ''' Finds word at or after start, skipping occurrences between double quotes. Returns 0 when
    ''' there is none, or when the only match lies inside a quote that is never closed.
    ''' </summary>
    Public Function InstrPantb(ByVal start As Integer, ByVal ls As String, ByVal word As String) As Integer
        Dim ps1 As Integer
        Dim ps2 As Integer
        Dim cnt As Integer

        ps1 = InStr(start, ls, word)
        If ps1 <> 0 Then
            ps2 = InStr(start, ls, """")
            If ps2 <> 0 Then
                ' cnt numbers the quote at ps2. When the match lies before quote cnt, an odd cnt
                ' means an even number of quotes precede it, so it is outside quotes.
                cnt = 1
                Do
                    If ps1 > ps2 And ps2 <> 0 And ps1 <> 0 Then
                        ps2 = InStr(ps2 + 1, ls, """")
                        cnt = cnt + 1
                    Else
                        ' Example: in ,"a,b",x searching for "," from the first quote, the inner
                        ' comma precedes quote 2 and so counts as inside. The search resumes at
                        ' that closing quote and returns the comma after it.
                        If (cnt Mod 2 = 1) Then
                            Exit Do
                        Else
                            If ps2 = 0 Then
                                ps1 = 0
                                Exit Do
                            End If
                            ' Searching again from the closing quote restarts the comparison
                            ' against the quote pair that follows.
                            ps1 = InStr(ps2, ls, word)
                            If ps1 = 0 Then
                                Exit Do
                            End If
                        End If
                    End If
                Loop
            End If
        End If

        InstrPantb = ps1
    End Function

    ''' <summary>
    ''' Upper-case hex of num padded with zeros to length, for example 1234 at 6 gives "0004D2". A
    ''' longer result keeps its leftmost digits, so 74565 (12345 in hex) at 4 gives "1234".
    ''' </summary>
    Public Function HexIndex(ByRef num As Integer, ByRef length As Integer) As String
        Dim st As String

        st = Hex(num)
        If Len(st) > length Then
            st = Left(st, length)
        Else
            Do While Len(st) <> length
                st = "0" & st
            Loop
        End If
        Return st
    End Function

    ''' <summary>
    ''' Adds LineStr at the first empty slot and returns 0, or returns 1 if an equal string is met
    ''' first. Filled slots are always contiguous, so the scan sees every stored entry.
    ''' </summary>
    Private Function AppendToArray(ByVal LineStr As String, ByRef DataArray() As String) As Integer
        Dim Idx As Integer, idx2 As Integer
        Dim ret As Integer = -1

        For Idx = 0 To UBound(DataArray)
            If DataArray(Idx) = "" Then
                DataArray(Idx) = LineStr
                ret = 0
                Exit For
            ElseIf DataArray(Idx) = LineStr Then
                ret = 1 'detected duplicated data
                Exit For
            End If
        Next
        ' The array was full: it grows by ten slots and the new entry goes just past the old end.
        ' With an upper bound of 20, the bound becomes 30 and the entry lands at 21.
        If ret = -1 Then
            'ここまで来たらデータ領域を拡張する
            idx2 = UBound(DataArray)
            ReDim Preserve DataArray(idx2 + 10)
            DataArray(idx2 + 1) = LineStr
            ret = 0
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Fills dt with one row per header row that passes the flag/month filter, then uses the detail
    ''' rows to rebuild return-reason text too long for the header's HR column. Both tables are
    ''' opened on one shared pantb object, one after the other. The function sets no return value of
    ''' its own.
    ''' </summary>
    Public Function ReadHenreiDbfCore(ByVal hdDbfName As String, ByVal hdNdxName As String, ByVal msDbfName As String, ByVal msNdxName As String, ByRef dt As DataTable) As Integer
        Dim selcon1 As Long
        Dim j As Long
        Dim Idx As Long
        Dim lineNUm As Long
        Dim SkipLine As Long
        Dim rec As String
        Dim hdtbl As Object
        Dim lnNum As Integer
        Dim UniqKey As String
        Dim KeyValue() As String, KeyNum() As Integer
        Dim HenreiMon As Integer
        Dim ret As Long
        Dim row As DataRow
        Dim flag1 As Integer
        Dim keval As Integer
        Dim keyindx As Hashtable
        Dim tmpstr As String
        Dim berec As Boolean
        Dim FldVals() As String
        Dim stmp As String

        ' The global object is reused: the header table is closed before the detail table is
        ' opened on the same object.
        hdtbl = PantbWrapper.GetGlobalPantb
        ret = hdtbl.opendb(hdDbfName, hdNdxName)
        If ret <> 0 Then Exit Function
        ' Reread on every call, so a change to the ini value takes effect on the next read.
        G_ViewPastHenreiData = DRSGetProfileInt("drs.ini", "getu", "GetuGamenViewPastHenreiData", 0)
        On Error GoTo ReadHRHDDBFErr1
        keyindx = New Hashtable
        ' Select(1) returns the size of the first batch and Select(2) the size of each later one.
        ' The loop stops at a batch of 0.
        selcon1 = hdtbl.Select(1)
        Do
            hdtbl.Movetop()
            For Idx = 1 To selcon1
                rec = hdtbl.getfields()
                ' Rows whose field string starts with "*" are skipped, and no data row is built
                ' for them.
                If Left(rec, 1) = "*" Then
                    GoTo GetNextHrhdRec
                End If
                row = dt.NewRow()
                row("pidnum") = GetM16FldValue(rec, "PIDNUM")
                tmpstr = GetM16FldValue(rec, "SIMONTH")
                ' Keeps the raw stored SIMONTH for each row because the displayed column holds
                ' only formatted text, and the detail search key needs the number.
                keyindx.Add(row, tmpstr)
                row("simonth") = GetNenTsukiStr(tmpstr)
                tmpstr = GetM16FldValue(rec, "HRMONTH")
                row("hrmonth") = GetNenTsukiStr(tmpstr)
                HenreiMon = Integer.Parse(tmpstr)
                tmpstr = GetM16FldValue(rec, "FLAG")
                If tmpstr = "1" Then
                    row("flag") = "請求済"
                Else
                    row("flag") = "未請求"
                End If

                flag1 = Integer.Parse(tmpstr)
                row("hreason") = GetM16FldValue(rec, "HR")
                ' Tables created before the HPNAME column existed are read through PNAME.
                If rec.IndexOf("HPNAME") = -1 Then
                    row("pname") = GetM16FldValue(rec, "PNAME")
                Else
                    row("pname") = GetM16FldValue(rec, "HPNAME")
                End If

                row("hokensha") = GetM16FldValue(rec, "HOKENSHA")
                ' A return month stored as a Western year plus two month digits is converted
                ' first, so the comparison with G_HenreiSEMonth uses the same form as newer rows.
                If HenreiMon > 200000 And HenreiMon < 999999 Then
                    'こんなのはおかしい！
                    ' HenreiMon = 201711
                    ' となっているはず。
                    Dim henReiMonStr As String

                    henReiMonStr = String.Format("{0}年{1}月", Math.Floor(HenreiMon / 100), HenreiMon Mod 100)

                    HenreiMon = Integer.Parse(ConvertSeirekiToWareki(henReiMonStr))
                End If
                ' Only flag-1 rows older than the threshold are hidden, and shown again when
                ' G_ViewPastHenreiData is 1. Rows with any other flag, or any row when the
                ' threshold is 0, are always added.
                If G_HenreiSEMonth > 0 Then
                    If flag1 = 1 And G_HenreiSEMonth > HenreiMon Then
                        If G_ViewPastHenreiData = 1 Then
                            dt.Rows.Add(row)

                        End If
                    Else
                        dt.Rows.Add(row)
                    End If
                Else
                    dt.Rows.Add(row)
                End If
GetNextHrhdRec:
                hdtbl.MoveNext()
            Next
            selcon1 = hdtbl.Select(2)
        Loop While selcon1 <> 0
' An error while reading headers jumps here, so the rows added so far still get their detail text.
ReadHRHDDBFErr1:
        SkipLine = hdtbl.closedb()
        ret = hdtbl.opendb(msDbfName, msNdxName) '返戻明細ファイルを開く
        If ret <> 0 Then Exit Function
        hdtbl.AttachIndex(msNdxName)
        For Each row In dt.Rows
            ' A 5-byte prefix key (2-byte SIMONTH, 3-byte PIDNUM) matches every detail row of that
            ' patient and month, whatever the return code, flag or return month.
            UniqKey = "0x" & HexIndex(CLng(keyindx(row)), 4) & HexIndex(CLng(row("pidnum")), 6)
            hdtbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
            lnNum = 0
            lineNUm = 0
            ' The first pass only counts the matching rows so that the arrays can be sized. The
            ' second pass reads them.
            selcon1 = hdtbl.Select(1)
            Do While selcon1 > 0
                lnNum = lnNum + selcon1
                selcon1 = hdtbl.Select(2)
            Loop
            berec = False
            stmp = ""
            ' Sized lnNum+1. Only indices 0 to lnNum-1 are filled and searched.
            ReDim KeyNum(lnNum)
            ReDim KeyValue(lnNum)
            selcon1 = hdtbl.Select(1)
            Do While selcon1 > 0
                hdtbl.MoveTop()
                For Idx = 1 To selcon1
                    rec = hdtbl.getfields()
                    KeyValue(lineNUm + Idx - 1) = GetM16FldValue_NoTrim(rec, "REC")
                    KeyNum(lineNUm + Idx - 1) = CLng(GetM16FldValue(rec, "LNUM"))
                    hdtbl.MoveNext()
                Next
                lineNUm = lineNUm + selcon1
                selcon1 = hdtbl.Select(2)
            Loop
            '他の返戻内容も検索できるよう、行カウンターと項目カウンタを使う
            For j = 1 To lnNum
                For keval = 1 To lnNum
                    If KeyNum(keval - 1) = j - 1 Then
                        Exit For
                    End If
                Next
                If keval <= lnNum Then
                    tmpstr = KeyValue(keval - 1)
                    FldVals = tmpstr.Split(",")
                    ' A piece with at least ten fields is a whole line. For an HR line it starts
                    ' "f8(f9" and closes the bracket only when more fields follow, because a
                    ' shorter piece means the reason continues in the next piece.
                    If FldVals.Length >= 10 Then
                        berec = False
                        If FldVals(3) = "HR" Then
                            berec = True
                            stmp = stmp & FldVals(8) & "("
                            stmp = stmp & FldVals(9)
                            If FldVals.Length > 10 Then
                                stmp = stmp & ")"
                            End If
                        End If
                    ElseIf berec Then
                        ' A continuation piece whose first field is "8" ends the reason without
                        ' adding anything. A piece with more fields adds its first field and
                        ' closes the bracket. A single-field piece is added whole and the reason
                        ' continues.
                        If FldVals(0) = "8" Then
                            berec = False
                        Else
                            If FldVals.Length > 1 Then
                                stmp = stmp & FldVals(0) & ")"
                                berec = False
                            Else
                                stmp = stmp & FldVals(0)
                            End If

                        End If
                    End If
                    hdtbl.MoveNext()
                End If
            Next
            ' The header's HR value, already cut to 255 bytes, is replaced only when the rebuilt
            ' text is longer than that.
            If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stmp) > 255 Then
                row("hreason") = stmp
            End If
        Next
        SkipLine = hdtbl.closedb()
    End Function

    ''' <summary>
    ''' Turns "YYYY年M月" text into the numeric month form stored in the tables. From year 2019 month
    ''' 5 on it gives 50000 + (Y - 2018) * 100 + M, and before that 40000 + (Y - 1988) * 100 + M, so
    ''' year 2020 month 1 gives 50201. The first four characters must be the year.
    ''' </summary>
    Private Function NenTsukiToYMMDD(ByVal nenTsukiStr As String) As Integer
        Dim Nen As String
        Dim TukiMin As Integer
        Dim TukiMax As Integer
        Dim Tuki As String

        Nen = nenTsukiStr.Substring(0, 4)
        TukiMin = nenTsukiStr.IndexOf("年")
        TukiMax = nenTsukiStr.IndexOf("月")
        Tuki = nenTsukiStr.Substring(TukiMin + 1, TukiMax - TukiMin - 1)
        ' Nen and Tuki are strings compared with numbers, so Visual Basic converts them to numbers
        ' for these tests.
        If Nen > 2019 Or (Nen = 2019 And Tuki >= 5) Then
            Return 50000 + (Integer.Parse(Nen) - 2018) * 100 + Integer.Parse(Tuki)
        Else
            Return 40000 + (Integer.Parse(Nen) - 1988) * 100 + Integer.Parse(Tuki)
        End If
    End Function

    ''' <summary>
    ''' Turns the same text into year * 100 + month, the Western form that older rows may hold in
    ''' HRMONTH.
    ''' </summary>
    Private Function NenTsukiToYYYYMM(ByVal nenTsukiStr As String) As Integer
        Dim Nen As String
        Dim TukiMin As Integer
        Dim TukiMax As Integer
        Dim Tuki As String

        Nen = nenTsukiStr.Substring(0, 4)
        TukiMin = nenTsukiStr.IndexOf("年")
        TukiMax = nenTsukiStr.IndexOf("月")
        Tuki = nenTsukiStr.Substring(TukiMin + 1, TukiMax - TukiMin - 1)

        ' Nen * 100 forces a numeric conversion, so Tuki is added as a number: year 2017 month 11
        ' gives 201711.
        Return Nen * 100 + Tuki

    End Function

    ''' <summary>
    ''' Deletes the header and detail rows behind the dt rows whose indexes are listed in
    ''' deleteLines. Each pair is opened on its own pantb32 object. Reaching the end, including
    ''' after a runtime error, returns 0 with both tables closed.
    ''' </summary>
    Public Function DeleteHenreiTableCore(ByVal hdDbfName As String, ByVal hdNdxName As String, ByVal msDbfName As String, ByVal msNdxName As String, ByRef dt As DataTable, ByRef deleteLines() As Integer) As Integer
        Dim selcon1 As Long
        Dim j As Long
        Dim rec As String
        Dim hdtbl As Object
        Dim mstbl As Object
        Dim UniqKey As String
        Dim ret As Long
        Dim row As DataRow
        Dim tmpstr As String
        Dim Flag1yyyymm As Integer
        Dim seikyuYYYYMM As Integer
        Dim henreiYYYYMM As Integer
        Dim pidnum As Integer

        ' Separate objects let the header and detail tables stay open together while matching rows
        ' are removed from each.
        hdtbl = CreateObject("pantb32.CPantbCtrl")
        mstbl = CreateObject("pantb32.CPantbCtrl")
        ret = hdtbl.opendb(hdDbfName, hdNdxName)
        If ret <> 0 Then Exit Function
        ret = hdtbl.AttachIndex(hdNdxName)
        ret = mstbl.opendb(msDbfName, msNdxName) '返戻明細ファイルを開く
        If ret <> 0 Then
            hdtbl.closedb()
            Exit Function
        End If
        ret = mstbl.AttachIndex(msNdxName)
        On Error GoTo DelHRHDError
        ' deleteLines indexes dt.Rows, so each entry must refer to an existing row, or the handler
        ' stops the loop.
        For Each delLn As Integer In deleteLines

            row = dt.Rows(delLn)
            ' Rows are read by their displayed column names. Treatment and return months must be
            ' "YYYY年M月" text.
            pidnum = Integer.Parse(row("患者番号"))
            seikyuYYYYMM = NenTsukiToYMMDD(row("診療月"))
            henreiYYYYMM = NenTsukiToYMMDD(row("返戻月"))
            Flag1yyyymm = NenTsukiToYYYYMM(row("返戻月"))

            ' Same 5-byte SIMONTH+PIDNUM prefix as ReadHenreiDbfCore, so every row of that patient
            ' and month is visited and then filtered by HRMONTH.
            UniqKey = "0x" & HexIndex(seikyuYYYYMM, 4) & HexIndex(pidnum, 6)
            ret = hdtbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
            selcon1 = hdtbl.Select(1)
            Do
                hdtbl.Movetop()
                For j = 1 To selcon1
                    rec = hdtbl.GetFields
                    tmpstr = GetM16FldValue(rec, "HRMONTH")
                    ' A row is removed when its return month matches either the converted form or
                    ' the Western form, so older and newer rows are both deleted.
                    If tmpstr = henreiYYYYMM.ToString Or _
                        tmpstr = Flag1yyyymm.ToString Then
                        hdtbl.RemoveFromDB()
                        hdtbl.MoveNext()
                    Else
                        hdtbl.MoveNext()
                    End If
                Next
                selcon1 = hdtbl.Select(2)
            Loop While selcon1 > 0
            ' The detail rows use the same prefix and the same month test, so each receipt's lines
            ' go with its header.
            ret = mstbl.SetKeyValueAndKeyLength(UniqKey, (Len(UniqKey) - 2) / 2)
            selcon1 = mstbl.Select(1)
            Do
                mstbl.Movetop()
                For j = 1 To selcon1
                    rec = mstbl.GetFields
                    tmpstr = GetM16FldValue(rec, "HRMONTH")
                    If tmpstr = henreiYYYYMM.ToString Or _
                        tmpstr = Flag1yyyymm.ToString Then
                        mstbl.RemoveFromDB()
                        mstbl.MoveNext()
                    Else
                        mstbl.MoveNext()
                    End If
                Next
                selcon1 = mstbl.Select(2)
            Loop While selcon1 > 0
        Next
' Both normal completion and a runtime error arrive here, and both tables are closed before
' returning.
DelHRHDError:
        ret = hdtbl.closedb()
        ret = mstbl.closedb()
        Return 0
    End Function
End Module
