' Converts a receipt file named RECEIPTC.UKE into a CSV in the same directory, putting a name and
' unit text in front of each record, then opens the result in Excel. sansyo_Click fills the path
' box, and shosaiok_Click does all the work. It checks the file name, builds temporary indexes on
' ku_maste.dbf and by_maste.dbf through two PantbWrapper table objects, and connects to an Access
' database for the InterpretFieldMeaning table. It then reads the input line by line: SI, IY and
' TO lines are looked up in ku_maste by field 3, SY lines in by_maste by field 1, and all other
' lines are copied through. The tables, both files and the connection stay open for the whole loop
' and are closed before openexcel runs.
Option Strict Off

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Public Class ReseShosaiOut
    Inherits System.Windows.Forms.Form
    Private Sub ReseShosaiOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Puts the path from GetFileName into text1 with every forward slash turned into a backslash,
    ''' so C:/x/RECEIPTC.UKE becomes C:\x\RECEIPTC.UKE.
    ''' </summary>
    Private Sub sansyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sansyo.Click
        Dim file As String
        file = GetFileName()
        text1.Focus()
        text1.Text = file.Replace("/", "\")
    End Sub
    ''' <summary>
    ''' Runs the whole conversion from the path in text1. If the file name is not RECEIPTC.UKE, the
    ''' method shows a prompt and returns whether the user picks OK or Cancel; Cancel also closes
    ''' this form and reopens FDmenu. If the name matches, this form is closed and FDmenu opened
    ''' before the conversion starts.
    ''' </summary>
    Private Sub shosaiok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shosaiok.Click
        text1.Focus()
        Dim file As String
        Dim inputfile As String
        file = text1.Text
        inputfile = GetInputFile(file)
        ' The comparison is case-sensitive under the default Option Compare Binary, so
        ' receiptc.uke is rejected.
        If inputfile <> "RECEIPTC.UKE" Then
            Dim msg As Integer
            msg = MsgBox("RECEIPTC.UKEの場所を指定して下さい", MsgBoxStyle.OkCancel)
            If msg = MsgBoxResult.Cancel Then
                MsgBox("処理を中止します")
                Dim formName As String = "FDmenu"
                Dim buf As String
                CommonAccessClass.CloseForm(Me.Name)
                CommonAccessClass.OpenForm(formName, "", buf, 2, "")
                Exit Sub
            End If
            Exit Sub
        Else
            Dim formName As String = "FDmenu"
            Dim buf As String
            CommonAccessClass.CloseForm(Me.Name)
            CommonAccessClass.OpenForm(formName, "", buf, 2, "")
        End If
        Dim outputdir As String
        Dim outputfile As String
        ' Both the input and output paths are built from outputdir, so the CSV is written beside
        ' the input with GetOutputFile's result plus _SHOSAI.csv as its name.
        outputfile = GetOutputFile(inputfile) & "_SHOSAI.csv"
        outputdir = GetOutPutDir(file)
        ' A new FDmenu instance is used only to hold progress text in label_status1. DoEvents
        ' processes pending window messages before the long loop ties up the UI thread.
        Dim susumu As New FDmenu
        susumu.label_status1.ForeColor = System.Drawing.Color.Black
        susumu.label_status1.Text = "データベースをインポートしています…"
        System.Windows.Forms.Application.DoEvents()
        Dim inputfilenumber As Integer = FreeFile()
        FileOpen(inputfilenumber, outputdir & inputfile, OpenMode.Input)
        ' FreeFile is called again after the first FileOpen so the two handles differ. Two calls
        ' before any open would return the same number.
        Dim outputfilenumber As Integer = FreeFile()
        FileOpen(outputfilenumber, outputdir & outputfile, OpenMode.Output)
        Dim ku_pan As Object = PantbWrapper.CreatePantb()
        susumu.label_status1.Text = "CSVファイルに出力中…"
        If ku_pan Is Nothing Then
            MsgBox("汎用テーブルオブジェクトが作成できません。処理を中止します。サポートに連絡してください。")
            ' flag_Chudan is set to 1 on this failure before returning.
            flag_Chudan = 1
            Exit Sub
        End If
        Dim retu As Integer
        ' opendb, CreateIndex and attachindex return 0 on success; any other value shows a message
        ' and stops the run.
        retu = ku_pan.opendb("ku_maste.dbf", "")
        susumu.label_status1.Text = "データベースを開いています"
        If retu <> 0 Then
            MsgBox("ku_maste.dbfのオープンに失敗しました")
            Exit Sub
        End If
        ' Builds TMPK_DENC.NDX on KU_DENCD then KU_NCODE and closes the table. The table is
        ' reopened with this index further down, before any key lookup.
        retu = ku_pan.CreateIndex("TMPK_DENC.NDX", "KU_DENCD KU_NCODE")
        If retu <> 0 Then
            MsgBox("TMPK_DENC.NDXの作成に失敗しました")
            Exit Sub
        End If
        ku_pan.closedb()

        susumu.label_status1.Text = "書き込みを開始します"
        Dim by_pan As Object = PantbWrapper.CreatePantb()
        If by_pan Is Nothing Then
            MsgBox("汎用テーブルオブジェクトが作成できません。処理を中止します。サポートに連絡してください。")
            flag_Chudan = 1
            Exit Sub
        End If
        retu = by_pan.opendb("by_maste.dbf", "")
        If retu <> 0 Then
            MsgBox("by_maste.dbfのオープンに失敗しました")
            Exit Sub
        End If
        retu = by_pan.CreateIndex("TMPB_DENC.NDX", "BY_DENCD BY_NCODE")
        If retu <> 0 Then
            MsgBox("TMPB_DENC.NDXの作成に失敗しました")
            Exit Sub
        End If
        by_pan.closedb()

        ' Reopens each table with its freshly built index and attaches it, so
        ' SetKeyValueAndKeyLength and Select in the loop search by that key. Only the attachindex
        ' result is checked.
        retu = ku_pan.opendb("ku_maste.dbf", "TMPK_DENC.NDX")
        retu = ku_pan.attachindex("TMPK_DENC.NDX")
        If retu <> 0 Then
            MsgBox("TMPK_DENC.NDXはインデックスとして使用できません")
            Exit Sub
        End If

        retu = by_pan.opendb("by_maste.dbf", "TMPB_DENC.NDX")
        retu = by_pan.attachindex("TMPB_DENC.NDX")
        If retu <> 0 Then
            MsgBox("TMPB_DENC.NDXはインデックスとして使用できません")
            Exit Sub
        End If
        'Recednのデータベースに接続する
        Dim strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                "Data Source=\drs\win3\recdn2kh.mdb"
        ' The data source path starts with a backslash, so it is taken from the root of the
        ' current drive. cn stays open through the loop because cm is executed again for each SI,
        ' IY and TO line.
        Dim cn As New OleDbConnection(strConn)
        cn.Open()

        'SELECT文の作成
        Dim strSelect As String
        ' The whole table is read. Rows are matched on 診療識別, レコード識別情報 and フィールド番号 one by one in
        ' the loop, not in SQL.
        strSelect = "SELECT * FROM InterpretFieldMeaning"
        'コマンドオブジェクトを作成する
        Dim cm As OleDbCommand = cn.CreateCommand()
        cm.CommandText = strSelect
        'データリーダーを取得する
        Dim dr As OleDbDataReader = cm.ExecuteReader()
        ' Each SI, IY and TO line opens its own reader on cm, and a command allows only one open
        ' reader, so this one is closed first.
        dr.Close()
        ' Declared outside the loop, so values carry over between lines. A line with an empty
        ' field 1 uses the ku_ncode of the last line that had one. A line with no matching unit
        ' text keeps the previous tuuti_tanni.
        Dim moji As String
        Dim ku_ncode As Integer
        Dim tuuti_tanni As String
        Dim lineCount As Integer
        ' Each non-empty line is split on every comma, with no handling of quotes. buf(n) is field
        ' n counting from 0, and field 0 chooses the branch. A line with no comma has no buf(1),
        ' which raises an error in the branches that read it.
        Do Until EOF(inputfilenumber)
            Dim lineText = LineInput(inputfilenumber)
            If lineText <> "" Then
                Dim buf = Split(lineText, ",")
                ' Ten slots, indexes 0 to 9. The SI, IY and TO branches fill 0 to 8, and the SY
                ' branch fills 0 to 6.
                Dim ary_ncode(9) As String
                Dim tmp As String = ""
                lineCount += 1
                ' SI, IY and TO lines go through the same steps. Each looks up the 9-character
                ' code in field 3 in ku_maste, then looks up unit text in InterpretFieldMeaning
                ' for field 7 of that record type.
                If buf(0) = "SI" Then
                    moji = buf(3)
                    Dim i As Integer
                    ' Each of the first 9 characters becomes its character code in hex, two digits
                    ' per digit character. For example, 1 gives Asc 49, then Hex 31, so 123456789
                    ' becomes 313233343536373839. A code shorter than 9 characters makes Mid
                    ' return an empty string, and Asc then raises an error.
                    For i = 0 To 8
                        ary_ncode(i) = Mid(moji, i + 1, 1)
                        ary_ncode(i) = Asc(ary_ncode(i))
                        ary_ncode(i) = Hex(ary_ncode(i))
                        tmp = tmp & ary_ncode(i)
                    Next i
                    tmp = "0x" & tmp.PadLeft(18 - tmp.Length, "0"c) & tmp
                    ' The key is passed with a length of 9, one per code character.
                    retu = ku_pan.SetKeyValueAndKeyLength(tmp, 9)
                    If retu <> 0 Then
                        MsgBox("インデックスキーの設定に失敗しました")
                        Exit Sub
                    End If
                    Dim found As Integer
                    ' A zero result means no record. The code is shown in a message box, a
                    ' not-found row carrying the original line is written, and the loop continues.
                    found = ku_pan.Select(1)
                    If found = 0 Then
                        MsgBox("電算コード" & buf(3) & "番のレコードはみつかりません")
                        PrintLine(outputfilenumber, "該当する電算コードはみつかりませんでした" & lineText)
                    Else
                        ' Moves to the first matching record and reads all its fields as one
                        ' string. GetName picks KU_NAME and KU_TANNI from it, and TrimChar strips
                        ' the double quotes.
                        retu = ku_pan.Movetop()
                        Dim records As String
                        records = ku_pan.getfields()
                        Dim ku_name As String
                        ku_name = GetName(records, "KU_NAME")
                        ku_name = TrimChar(ku_name, """")
                        Dim tanni As String
                        Dim tanni_char As String
                        tanni = GetName(records, "KU_TANNI")
                        tanni = TrimChar(tanni, """")
                        ' Only the first 4 characters of KU_TANNI go to DRSGetTanniChar. A value
                        ' shorter than 4 characters makes Substring throw.
                        tanni = tanni.Substring(0, 4)
                        tanni_char = ReceiptShosai.DRSGetTanniChar(tanni)
                        ' With Option Strict Off, the text of field 1 is converted to Integer
                        ' here, and non-numeric text raises an error. An empty field leaves
                        ' ku_ncode unchanged.
                        If buf(1) <> "" Then
                            ku_ncode = buf(1)
                        End If
                        Dim hit As Boolean = False
                        ' Scans InterpretFieldMeaning from the start and stops at the first row
                        ' matching ku_ncode, this record type and field number 7. And does not
                        ' short-circuit, so all three columns are read on every row.
                        dr = cm.ExecuteReader()
                        Do While dr.Read()
                            If dr("診療識別") = ku_ncode And dr("レコード識別情報") = buf(0) And dr("フィールド番号") = 7 Then
                                hit = True
                                Exit Do
                            End If
                        Loop
                        If hit Then
                            ' The reader is still on the matched row when 単位文字列 is read. An empty
                            ' value leaves tuuti_tanni as it was.
                            If dr("単位文字列") <> "" Then tuuti_tanni = dr("単位文字列")
                        End If
                        dr.Close()
                        ' Writes the name, field 5 plus 点, field 4 plus tanni_char, field 6 plus
                        ' tuuti_tanni, then the original line, so at least 7 fields are needed.
                        ' When field 1 is empty, PrintLine gets a separate blank first item ahead
                        ' of the same row.
                        If buf(1) = "" Then
                            PrintLine(outputfilenumber, " ", ku_name & "," & buf(5) & "点" & "," & buf(4) & tanni_char & "," & buf(6) & tuuti_tanni & "," & lineText)

                        Else
                            PrintLine(outputfilenumber, ku_name & "," & buf(5) & "点" & "," & buf(4) & tanni_char & "," & buf(6) & tuuti_tanni & "," & lineText)

                        End If
                    End If
                    susumu.label_status1.Text = lineCount & "件目出力中"
                ElseIf buf(0) = "IY" Then
                    moji = buf(3)
                    Dim i As Integer
                    For i = 0 To 8
                        ary_ncode(i) = Mid(moji, i + 1, 1)
                        ary_ncode(i) = Asc(ary_ncode(i))
                        ary_ncode(i) = Hex(ary_ncode(i))
                        tmp = tmp & ary_ncode(i)
                    Next i
                    tmp = "0x" & tmp.PadLeft(18 - tmp.Length, "0"c) & tmp
                    retu = ku_pan.SetKeyValueAndKeyLength(tmp, 9)
                    If retu <> 0 Then
                        MsgBox("インデックスキーの設定に失敗しました")
                        Exit Sub
                    End If
                    Dim found As Integer
                    found = ku_pan.Select(1)
                    If found = 0 Then
                        MsgBox("電算コード" & buf(3) & "番のレコードはみつかりません")
                        PrintLine(outputfilenumber, "該当する電算コードはみつかりませんでした" & lineText)
                    Else
                        retu = ku_pan.Movetop()
                        Dim records As String
                        records = ku_pan.getfields()
                        Dim ku_name As String
                        ku_name = GetName(records, "KU_NAME")
                        ku_name = TrimChar(ku_name, """")
                        Dim tanni As String
                        Dim tanni_char As String
                        tanni = GetName(records, "KU_TANNI")
                        tanni = TrimChar(tanni, """")
                        tanni = tanni.Substring(0, 4)
                        tanni_char = ReceiptShosai.DRSGetTanniChar(tanni)
                        If buf(1) <> "" Then
                            ku_ncode = buf(1)
                        End If

                        ' Same steps as the SI branch, with its own reader; only the record type
                        ' matched against レコード識別情報 differs.
                        Dim dr1 As OleDbDataReader = cm.ExecuteReader()
                        Dim hit As Boolean = False
                        Do While dr1.Read()
                            If dr1("診療識別") = ku_ncode And dr1("レコード識別情報") = buf(0) And dr1("フィールド番号") = 7 Then
                                hit = True
                                Exit Do
                            End If
                        Loop
                        If hit Then
                            If dr1("単位文字列") <> "" Then tuuti_tanni = dr1("単位文字列")
                        End If
                        dr1.Close()
                        If buf(1) = "" Then
                            PrintLine(outputfilenumber, " ", ku_name & "," & buf(5) & "点" & "," & buf(4) & tanni_char & "," & buf(6) & tuuti_tanni & "," & lineText)
                        Else
                            PrintLine(outputfilenumber, ku_name & "," & buf(5) & "点" & "," & buf(4) & tanni_char & "," & buf(6) & tuuti_tanni & "," & lineText)
                        End If

                    End If
                    susumu.label_status1.Text = lineCount & "件目出力中"
                ElseIf buf(0) = "TO" Then
                    moji = buf(3)
                    Dim i As Integer
                    For i = 0 To 8
                        ary_ncode(i) = Mid(moji, i + 1, 1)
                        ary_ncode(i) = Asc(ary_ncode(i))
                        ary_ncode(i) = Hex(ary_ncode(i))
                        tmp = tmp & ary_ncode(i)
                    Next i
                    tmp = "0x" & tmp.PadLeft(18 - tmp.Length, "0"c) & tmp
                    retu = ku_pan.SetKeyValueAndKeyLength(tmp, 9)
                    If retu <> 0 Then
                        MsgBox("インデックスキーの設定に失敗しました")
                        Exit Sub
                    End If
                    Dim found As Integer
                    found = ku_pan.Select(1)
                    If found = 0 Then
                        MsgBox("電算コード" & buf(3) & "番のレコードはみつかりません")
                        PrintLine(outputfilenumber, "該当する電算コードはみつかりませんでした" & lineText)
                    Else
                        retu = ku_pan.Movetop()
                        Dim records As String
                        records = ku_pan.getfields()
                        Dim ku_name As String
                        ku_name = GetName(records, "KU_NAME")
                        ku_name = TrimChar(ku_name, """")
                        Dim tanni As String
                        Dim tanni_char As String
                        tanni = GetName(records, "KU_TANNI")
                        tanni = TrimChar(tanni, """")
                        tanni = tanni.Substring(0, 4)
                        tanni_char = ReceiptShosai.DRSGetTanniChar(tanni)
                        If buf(1) <> "" Then
                            ku_ncode = buf(1)
                        End If
                        ' Same steps as the SI branch, matching レコード識別情報 against TO.
                        Dim dr1 As OleDbDataReader = cm.ExecuteReader()

                        Dim hit As Boolean = False
                        Do While dr1.Read()
                            If dr1("診療識別") = ku_ncode And dr1("レコード識別情報") = buf(0) And dr1("フィールド番号") = 7 Then
                                hit = True
                                Exit Do
                            End If
                        Loop
                        If hit Then
                            If dr1("単位文字列") <> "" Then tuuti_tanni = dr1("単位文字列")
                        End If
                        dr1.Close()
                        If buf(1) = "" Then
                            PrintLine(outputfilenumber, " ", ku_name & "," & buf(5) & "点" & "," & buf(4) & tanni_char & "," & buf(6) & tuuti_tanni & "," & lineText)
                        Else
                            PrintLine(outputfilenumber, ku_name & "," & buf(5) & "点" & "," & buf(4) & tanni_char & "," & buf(6) & tuuti_tanni & "," & lineText)
                        End If
                    End If
                    susumu.label_status1.Text = lineCount & "件目出力中"
                    'ADODBのRecordsetだと診療の続き（０１に相当する）がとばされるので
                    '処理順序がおかしくなる
                ElseIf buf(0) = "SY" Then
                    ' SY lines use the 7-character code in field 1 and the by_maste index, giving
                    ' 14 hex digits. For example, 1234567 becomes 31323334353637.
                    moji = buf(1)
                    tmp = ""
                    Dim i As Integer
                    For i = 0 To 6
                        ary_ncode(i) = Mid(moji, i + 1, 1)
                        ary_ncode(i) = Asc(ary_ncode(i))
                        ary_ncode(i) = Hex(ary_ncode(i))
                        tmp = tmp & ary_ncode(i)
                    Next i
                    tmp = "0x" & tmp.PadLeft(14 - tmp.Length, "0"c) & tmp
                    ' Key length 7, one per code character.
                    retu = by_pan.SetKeyValueAndKeyLength(tmp, 7)
                    If retu <> 0 Then
                        MsgBox("インデックスキーの設定に失敗しました")
                        Exit Sub
                    End If
                    Dim found As Integer
                    found = by_pan.Select(1)
                    If found = 0 Then
                        MsgBox("電算コード" & buf(1) & "番のレコードはみつかりません")
                        PrintLine(outputfilenumber, "該当する電算コードはみつかりませんでした" & lineText)
                    Else
                        retu = by_pan.Movetop()
                        Dim records As String
                        records = by_pan.getfields()
                        Dim by_name As String
                        by_name = GetName(records, "BY_NAME")
                        by_name = TrimChar(by_name, """")
                        ' SY rows carry only BY_NAME, then six empty columns, then the original
                        ' line.
                        PrintLine(outputfilenumber, by_name & "," & "," & "," & "," & "," & "," & "," & lineText)
                    End If
                    susumu.label_status1.Text = lineCount & "件目出力中"
                Else
                    ' Other record types are copied unchanged, but a non-empty field 1 still
                    ' updates ku_ncode. Later SI, IY or TO lines with an empty field 1 are matched
                    ' against that value.
                    If buf(1) <> "" Then
                        ku_ncode = buf(1)
                    End If
                    PrintLine(outputfilenumber, lineText)
                    susumu.label_status1.Text = lineCount & "件目出力中"
                End If
            Else
                ' Empty lines are copied as blank lines and are not counted in lineCount.
                PrintLine(outputfilenumber, lineText)
            End If
        Loop
        MsgBox(outputdir & "に出力しました。EXCELでファイルを開きます")
        susumu.label_status1.Text = "書き込みが終了しました"
        ' The tables, files, command and connection are all closed before openexcel. This way the
        ' CSV has been fully written and closed when Excel opens it.
        ku_pan.closedb()
        ku_pan = Nothing
        by_pan.closedb()
        by_pan = Nothing
        FileClose(outputfilenumber)
        FileClose(inputfilenumber)
        'コマンドオブジェクトを破棄する
        cm.Dispose()
        cn.Close()
        cn = Nothing
        openexcel(outputdir & outputfile)
    End Sub
    ''' <summary>
    ''' Starts Excel through late binding, opens the file as a workbook, sets column A to width 45
    ''' and shows the window. Clearing the local references leaves Excel running for the user. Any
    ''' error on the way, such as CreateObject failing when Excel is not installed, jumps to e and
    ''' shows a message.
    ''' </summary>
    Sub openexcel(ByVal file As String)
        On Error GoTo e
        Dim ObjExcel As Object
        Dim ObjBooks As Object
        Dim Objbook As Object
        ObjExcel = VB.CreateObject("Excel.Application")
        ObjBooks = ObjExcel.workbooks
        Objbook = ObjBooks.Open((file))
        '列幅の設定
        ObjExcel.Columns("A:A").ColumnWidth = 45
        ObjExcel.Visible = True
        Objbook = Nothing
        ObjBooks = Nothing
        ObjExcel = Nothing
        Exit Sub
e:      MsgBox("EXCELで開けません")
    End Sub
End Class
