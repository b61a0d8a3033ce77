' Imports a returned-claim file chosen by the user and lists the returned records in a grid bound
' to the "Henrei" table of the recdn2kh database. On load it reads the past-data display setting
' from drs.ini and restores the last file path, then rebuilds the list. Rebuilding empties the
' table, refills it from two dbf/ndx pairs through Henrei.ReadHenreiDbfCore, saves it and
' refreshes the bound dataset. The ini wrappers switch the process current directory to the
' assembly's folder around each native call and then restore it.
Imports System.Reflection
Imports System.IO

Public Class HenreiForm

    Private Declare Ansi Function GetProfileInt Lib "cdrs_ini.dll" Alias "DRS_GetProfileInt" (ByVal FileName As String, _
     ByVal AppName As String, _
     ByVal KeyName As String, _
     ByVal Def As Integer) As Integer

    Private Declare Ansi Function WriteProfileString Lib "cdrs_ini.dll" Alias "DRS_WriteProfileString" (ByVal lpFileName As String, _
    ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String) As Integer

    Private Declare Ansi Function GetProfileString Lib "cdrs_ini.dll" Alias "DRS_GetProfileString" (ByVal FileName As String, _
    ByVal AppName As String, _
    ByVal KeyName As String, _
    ByVal Def As String, _
    ByVal Gstr As String, _
    ByVal size As Integer) As Integer

    ''' <summary>
    ''' Shared, so the path outlives a single form instance; on load it takes precedence over
    ''' position.ini, and it is set only after a successful import.
    ''' </summary>
    Private Shared filePath = ""

    ''' <summary>
    ''' Changes the process-wide current directory for the duration of the native call, so relative
    ''' ini names such as "position.ini" are resolved against the program's folder instead of
    ''' wherever a dialog last left it.
    ''' </summary>
    Public Function DRSWriteProfileString(ByVal lpFileName As String, ByVal lpAppName As String, ByVal lpKeyName As String, _
    ByVal lpString As String) As Integer
        Dim Current As String
        Current = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location))

        Dim retvl As Integer
        retvl = WriteProfileString(lpFileName, lpAppName, lpKeyName, lpString)

        Directory.SetCurrentDirectory(Current)

        Return retvl
    End Function
    Public Function DRSGetProfileInt(ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As Integer) As Integer
        Dim Current As String
        Current = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location))

        Dim retvl As Integer
        retvl = GetProfileInt(FileName, AppName, KeyName, Def)

        Directory.SetCurrentDirectory(Current)

        Return retvl
    End Function

    ''' <summary>
    ''' The caller must pass a buffer already sized to at least size characters, as the native
    ''' function fills Gstr in place; Load passes 1024 spaces with size 1024.
    ''' </summary>
    Public Function DRSGetProfileString(ByVal FileName As String, ByVal AppName As String, ByVal KeyName As String, ByVal Def As String, ByRef Gstr As String, ByVal size As Integer) As Integer
        Dim Current As String
        Current = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location))

        Dim retvl As Integer
        retvl = GetProfileString(FileName, AppName, KeyName, Def, Gstr, size)

        Directory.SetCurrentDirectory(Current)

        Return retvl
    End Function

 
    Private Sub HenreiForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Falls back to 0 when the key is absent, which keeps past billed returns hidden.
        Henrei.G_ViewPastHenreiData = DRSGetProfileInt("drs.ini", "getu", "GetuGamenViewPastHenreiData", 0)

        If (filePath <> "") Then
            TextBox1.Text = filePath
        Else
            Dim tmpStr As String = Space(1024)
            DRSGetProfileString("position.ini", "GetuGamen", "HenreiFilePath", "", tmpStr, 1024)
            ' The native call leaves a NUL-terminated value in the space-filled buffer, so only
            ' the text before the first NUL is kept; a missing key yields the empty default and an
            ' empty box.
            TextBox1.Text = Split(tmpStr, vbNullChar)(0)
        End If
        UpdateList()
    End Sub

    Private Sub UpdateListCore(ByVal hdDbfName As String, ByVal hdNdxName As String, _
                                    ByVal msDbfName As String, ByVal msNdxName As String)

        ' Any runtime error, including a failed Integer.Parse below, jumps to L0 so closedb still
        ' runs.
        On Error GoTo L0

        Dim gPantb As Object
        gPantb = PantbWrapper.GetGlobalPantb

        Dim rc As Long

        Using dao As New OleDbRecdn2kh( _
            "\drs\win3\recdn2kh.mdb")

            Dim dt As DataTable = dao.OpenDataTable("Henrei")

            If gPantb.opendb(hdDbfName, hdNdxName) <> 0 Then
                Return
            End If

            Dim k As Long
            Dim i As Long
            Dim getname As String
            Dim d1 As Integer
            Dim d2 As Integer
            Dim s As String
            Dim r As DataRow

            ' Select(1) returns the number of records in the first batch; each pass reads that
            ' many from the top, and Select(2) fetches the next batch until it returns 0.
            k = gPantb.Select(1)
            Do
                gPantb.Movetop()
                For i = 1 To k
                    getname = gPantb.getfields()

                    ' Rows whose field text starts with "*" are deleted records and are skipped.
                    If Strings.Left(getname, 1) = "*" Then
                        ' 削除レコード
                    Else
                        r = dt.NewRow()
                        r("pidnum") = Henrei.GetM16FldValue(getname, "PIDNUM")
                        ' 診療月
                        s = Henrei.GetM16FldValue(getname, "SIMONTH")
                        r("simonth") = ConvFDtoMultiVolume.GetNenTsukiStr(s)
                        ' 返戻月
                        s = Henrei.GetM16FldValue(getname, "HRMONTH")

                        r("hrmonth") = ConvFDtoMultiVolume.GetNenTsukiStr(s)
                        d2 = Integer.Parse(s)
                        s = Henrei.GetM16FldValue(getname, "FLAG")

                        If (s = "1") Then
                            r("flag") = "請求済"
                        Else
                            r("flag") = "未請求"
                        End If

                        d1 = Integer.Parse(s)

                        ' 返戻理由
                        r("hreason") = Henrei.GetM16FldValue(getname, "HR")
                        r("pname") = Henrei.GetM16FldValue(getname, "PNAME")
                        r("hokensha") = Henrei.GetM16FldValue(getname, "HOKENSHA")

                        ' A billed record (FLAG 1) whose return month is earlier than
                        ' G_HenreiSEMonth is shown only when ViewPastHenreiData is 1; e.g. with
                        ' G_HenreiSEMonth 12, HRMONTH 10 and FLAG 1 the row is dropped by default,
                        ' while FLAG 0 rows are always added. A G_HenreiSEMonth of 0 turns this
                        ' filter off.
                        If d1 = 1 And Henrei.G_HenreiSEMonth > 0 And Henrei.G_HenreiSEMonth > d2 Then
                            ' 過去の返戻データを表示する場合
                            ' drs.ini の [getu] に　GetuGamenViewPastHenreiData=1  を記載した場合
                            If Henrei.G_ViewPastHenreiData = 1 Then
                                dt.Rows.Add(r)
                            End If
                        Else
                            dt.Rows.Add(r)
                        End If
                    End If
                    gPantb.MoveNext()
                Next i
                k = gPantb.Select(2)

            Loop While k <> 0

            dao.UpdateDataTable(dt)

        End Using

L0:
        rc = gPantb.closedb()
    End Sub

    Private Sub UpdateList()

        ' Emptying the table first stops a rebuild from duplicating rows left by the previous one.
        MakeRecordSet.DelTblAllRecEx("henrei")

        Using dao As New OleDbRecdn2kh( _
            "\drs\win3\recdn2kh.mdb")
            Dim dt As DataTable = dao.OpenDataTable("Henrei")

            ' Both sources append into the same DataTable, so the saved table holds the rows of
            ' both pairs.
            Henrei.ReadHenreiDbfCore("hrhd.dbf", "hrhd.ndx", "hrms.dbf", "hrms.ndx", dt)
            Henrei.ReadHenreiDbfCore("hrshd.dbf", "hrshd.ndx", "hrsms.dbf", "hrsms.ndx", dt)

            dao.UpdateDataTable(dt)
            dao.Dispose()

        End Using

        ' Refilled only after the save, so the grid shows what was written to the database.
        Me.HenreiTableAdapter.Fill(Me.HenreiDataSet.Henrei)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim OpenFileDialog1 As New System.Windows.Forms.OpenFileDialog()

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "返戻ファイルを開く"

        OpenFileDialog1.Filter = "返戻ファイル (RECEIPTC.HEN, RECEIPTC.SAH)|RECEIPTC.HEN;RECEIPTC.SAH|すべてのファイル(*.*)|*.*"

        ' Saved so the directory can be restored if the dialog changes it during browsing.
        Dim Current As String
        Current = Directory.GetCurrentDirectory()

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            TextBox1.Text = OpenFileDialog1.FileName
        End If
        OpenFileDialog1.Dispose()

        Directory.SetCurrentDirectory(Current)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Comparing a String with Nothing treats Nothing as "", so an empty box skips the import.
        If (TextBox1.Text <> Nothing) Then
            Dim ret As Integer
            ret = Henrei.ImportCSV(TextBox1.Text)
            ' Only a zero return counts as success; only then is the list rebuilt and the path
            ' kept in both position.ini and the shared field.
            If (ret = 0) Then

                UpdateList()

                ' ファイルパスをセーブ
                DRSWriteProfileString("position.ini", "GetuGamen", "HenreiFilePath", TextBox1.Text)
                filePath = TextBox1.Text
            End If
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the month in the shared Henrei.G_HenreiSEMonth, which the past-return filter in
    ''' UpdateListCore compares against each record's return month.
    ''' </summary>
    Public Sub SetSEMonth(ByVal seMonth As Integer)
        Henrei.G_HenreiSEMonth = seMonth
    End Sub
End Class
