''' <summary>
''' A /drs/win3 of the test's own (the settings that 003 ships, a database made from its schema, the folder A: that
''' stands for drive A and the link C: to /) and the month-end claim tables of two patients, written through the pantb
''' stand-in in the layouts that ImportFromDB reads: khhd (one header row per patient, paper and insurance) and khms
''' (the claim lines, keyed KANJA PAPERID [SHINRYOKA] HOHDL SIMONTH), seisan.dbf (the receipt of each claim, keyed
''' SE_SEI9BI SE_PIDNUM), person.dbf and by_maste.dbf. The message boxes and folder boxes that a run shows are
''' answered by a timer; what they said is kept in Messages.
''' </summary>
Public MustInherit Class ClaimTables
    Implements IDisposable

    Protected Const Win3 As String = "/drs/win3"
    Protected ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly oldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly folder As New Win3Folder

    ''' <summary>The texts of the message boxes that were answered, in order.</summary>
    Protected ReadOnly Messages As New List(Of String)
    ''' <summary>What the folder boxes are answered with (InputFolderBox, and InputBoxForm for the 副本).</summary>
    Protected FolderAnswer As String = "A:"
    Protected FukuhonAnswer As String = "Nothing"
    ''' <summary>The folder that the last folder box proposed.</summary>
    Protected ProposedFolder As String
    Private WithEvents answerer As New Timer With {.Interval = 100}

    Public Class Patient
        Public Kanja, PaperId, HoHdl, Ko1Hdl, Ten, ShinryoKa As Integer
        Public Shubetsu, Name, Yomi, Sex As String
        Public Teishutu As String = ""
        Public BatchNo As String = ""
        ''' <summary>The lines after RE (HO, KO, SY, SI, IY ...), written with JOB WRT; "D|text" gives RECORD D.</summary>
        Public Lines As New List(Of String)
    End Class

    ''' <summary>社保本人, 医保単独 (HO), 320 points.</summary>
    Protected Shared Function Taro() As Patient
        Dim p As New Patient With {.Kanja = 1001, .PaperId = 3, .HoHdl = 1, .Ten = 320, .Shubetsu = "1112",
                                   .Name = "テスト　太郎", .Yomi = "テスト　タロウ", .Sex = "1"}
        p.Lines.Add("HO,06130013,'１２３','４５',2,320,,,,,,960,,,")
        p.Lines.Add("SY,4659007,5060501,1,,,01,")
        p.Lines.Add("SI,12,1,112007410,,73,1" & Blank(6) & ",1" & Blank(30))
        Return p
    End Function

    ''' <summary>公費単独 (KO only, HOHDL 0), 560 points.</summary>
    Protected Shared Function Hanako() As Patient
        Dim p As New Patient With {.Kanja = 1002, .PaperId = 9, .Ko1Hdl = 1, .Ten = 560, .Shubetsu = "1212",
                                   .Name = "試験　花子", .Yomi = "シケン　ハナコ", .Sex = "2"}
        p.Lines.Add("KO,12130012,1234567,,3,560,0,,,,,")
        p.Lines.Add("SY,8833421,5060510,1,,,01,")
        p.Lines.Add("SI,12,1,112007410,,73,1" & Blank(6) & ",1,,1" & Blank(28))
        p.Lines.Add("IY,21,1,620002525,3,10,5" & Blank(6) & Blank(31))
        Return p
    End Function

    Protected Shared Function Blank(ByVal n As Integer) As String
        Return New String(","c, n)
    End Function

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Win3, "A:"))
        If Not Directory.Exists(Path.Combine(Win3, "C:")) Then Process.Start("ln", "-s / " & Win3 & "/C:").WaitForExit()
        Directory.SetCurrentDirectory(Win3)
        WriteMasters({Taro(), Hanako()})
        ' a DPC run leaves message boxes off for the rest of the process (ImportFromDB.bNoMsg); each test starts as a new run
        GetType(Recdn).Assembly.GetType("RECDN2KH.ImportFromDB").GetField("bNoMsg").SetValue(Nothing, False)
        answerer.Start()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        answerer.Stop()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        OleDbRecdn2kh.CloseDB()
        Directory.SetCurrentDirectory(oldDir)
        folder.Dispose()
    End Sub

    ''' <summary>Answers what a run shows: message boxes with OK or Yes, the folder boxes with the answers above.</summary>
    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles answerer.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If Not f.Visible Then Continue For
            Try
                Select Case f.GetType().Name
                    Case "Form"
                        ' the VB runtime's InputBox (the drive letter of the old screens): its proposed answer
                        Messages.Add(f.Controls.OfType(Of Label)().First().Text)
                        f.Controls.OfType(Of Button)().First(Function(b) b.DialogResult = DialogResult.OK).PerformClick()
                    Case "MessageBoxForm"
                        Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                        Dim buttons = f.Controls.OfType(Of Button)()
                        Dim ok = buttons.FirstOrDefault(Function(b) b.DialogResult = DialogResult.OK OrElse b.DialogResult = DialogResult.Yes)
                        If ok Is Nothing Then ok = buttons.First()
                        ok.PerformClick()
                    Case "InputFolderBox"
                        ProposedFolder = f.Controls.Find("input", True)(0).Text
                        f.Controls.Find("input", True)(0).Text = FolderAnswer
                        CType(f.Controls.Find("OKbutton", True)(0), Button).PerformClick()
                    Case "InputBoxForm"
                        f.Controls.Find("tbFilePath", True)(0).Text = FukuhonAnswer
                        CType(f.Controls.Find(If(FukuhonAnswer = "Nothing", "btnCancel", "btnOK"), True)(0), Button).PerformClick()
                End Select
            Catch ex As Exception
                ' an exception here would end the test host: keep it where the test's assertions see it
                Messages.Add("answering " & f.GetType().Name & ": " & ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>Sets a key of drs.ini (the first one of that name).</summary>
    Protected Sub SetDrsIni(ByVal key As String, ByVal value As Integer)
        Dim file As String = Path.Combine(Win3, "drs.ini")
        Dim lines() As String = System.IO.File.ReadAllLines(file, Sjis)
        Dim i As Integer = Array.FindIndex(lines, Function(l) l.StartsWith(key & "="))
        lines(i) = key & "=" & value
        System.IO.File.WriteAllLines(file, lines, Sjis)
    End Sub

    ''' <summary>The month code of seisan.dbf: months from 1985/01 (one less for a claim month) * 256 + 248 + 7.</summary>
    Private Shared Function MonthCode(ByVal gyymm As Integer, ByVal seikyu As Boolean) As Integer
        Dim year As Integer = (gyymm \ 100) Mod 100 + If(gyymm >= 50000, 2018, 1988)
        Return ((year - 1985) * 12 + gyymm Mod 100 - If(seikyu, 2, 1)) * 256 + 248 + 7
    End Function

    Private Shared Sub Store(ByVal db As PantbObject, ByVal values As String)
        db.Add()
        db.SetFields(values)
        db.StoreToDB(0)
    End Sub

    ''' <summary>
    ''' khhd&lt;suffix&gt; and khms&lt;suffix&gt; (with khms&lt;suffix&gt;.ndx, and khhd&lt;suffix&gt;.ndx for the 差分請求 list) for claim
    ''' month semonth and treatment month simonth (gyymm), submitted to kikan; withShinryoka adds the 総合病院 field
    ''' (to khms only when headerToo is False, the older layout).
    ''' </summary>
    Protected Sub WriteClaims(ByVal suffix As String, ByVal semonth As Integer, ByVal simonth As Integer, ByVal kikan As Integer,
                              ByVal patients As IEnumerable(Of Patient), Optional ByVal withShinryoka As Boolean = False,
                              Optional ByVal prefix As String = "kh", Optional ByVal headerToo As Boolean = True)
        Dim ka As String = If(withShinryoka, "SHINRYOKA I 2,", "")
        Dim hd As New PantbObject, ms As New PantbObject
        Dim hdName As String = Path.Combine(Win3, prefix & "hd" & suffix), msName As String = Path.Combine(Win3, prefix & "ms" & suffix)
        hd.CreateTable(hdName & ".dbf", "KANJA I 4,PAPERID I 4," & If(headerToo, ka, "") & "HOHDL I 4,ROHDL I 4,KO1HDL I 4,KO2HDL I 4,KO3HDL I 4,SEMONTH I 4," &
                       "SIMONTH I 4,KIKAN I 4,BYOINID I 4,HOTEN I 4,ROTEN I 4,KO1TEN I 4,KO3TEN I 4,YOMI C 40,TEISHUTU C 40,BATCH_NO C 10")
        ms.CreateTable(msName & ".dbf", "KANJA I 4,PAPERID I 4," & ka & "HOHDL I 4,SIMONTH I 4,ROHDL I 4,KO1HDL I 4,KO2HDL I 4,SEMONTH I 4," &
                       "KIKAN I 4,NUMBER I 4,RECORD C 2,JOB C 3,DATA0 C 200,DATA1 C 200,DATA2 C 200,DATA3 C 200,EXTRA C 40")
        hd.OpenDB(hdName & ".dbf", "")
        hd.CreateIndex(hdName & ".ndx", "KANJA PAPERID HOHDL SIMONTH")
        ms.OpenDB(msName & ".dbf", "")
        ms.CreateIndex(msName & ".ndx", "KANJA PAPERID " & If(withShinryoka, "SHINRYOKA ", "") & "HOHDL SIMONTH")
        For Each p As Patient In patients
            Dim keys As String = String.Format("KANJA {0},PAPERID {1},HOHDL {2},KO1HDL {3},SEMONTH {4},SIMONTH {5},KIKAN {6}{7}",
                                               p.Kanja, p.PaperId, p.HoHdl, p.Ko1Hdl, semonth, simonth, kikan,
                                               If(withShinryoka, ",SHINRYOKA " & p.ShinryoKa, ""))
            Store(hd, keys & String.Format(",HOTEN {0},KO1TEN {1},YOMI ""{2}"",TEISHUTU ""{3}"",BATCH_NO ""{4}""",
                                           If(p.HoHdl <> 0, p.Ten, 0), If(p.Ko1Hdl <> 0, p.Ten, 0), p.Yomi, p.Teishutu, p.BatchNo))
            Dim re As String = "," & p.Shubetsu & "," & simonth & ",'" & p.Name & "'," & p.Sex & ",3560101" & Blank(6) & "," & p.Kanja & Blank(24)
            Dim rows As New List(Of String()) From {
                {New String() {"IR", "NON", "IR," & kikan & ",13,1,1312345,,'テスト医院'," & semonth & ",00,03-1234-5678", ""}},
                {New String() {"RE", "NUM", "RE,", re}}}
            For Each line As String In p.Lines
                Dim record As String = If(line.Contains("|"), line.Split("|"c)(0), line.Substring(0, 2))
                rows.Add(New String() {record, "WRT", line.Substring(line.IndexOf("|") + 1), ""})
            Next
            ' 労災: the template of the RS line that ends the file (date, points, count and 99 filled in by WriteRS)
            If kikan = 3 Then rows.Add(New String() {"RS", "NON", "RS,1,,13,'テスト医院',,,,,,,,", ""})
            For i As Integer = 0 To rows.Count - 1
                Store(ms, keys & String.Format(",NUMBER {0},RECORD ""{1}"",JOB ""{2}"",DATA0 ""{3}"",DATA1 ""{4}""", i + 1, rows(i)(0), rows(i)(1), rows(i)(2), rows(i)(3)))
            Next
        Next
        hd.CloseDB()
        ms.CloseDB()
    End Sub

    ''' <summary>seisan.dbf (with SEI9BI.NDX): one receipt for each claim of these patients.</summary>
    Protected Sub WriteSeisan(ByVal semonth As Integer, ByVal simonth As Integer, ByVal patients As IEnumerable(Of Patient))
        Dim db As New PantbObject
        Dim name As String = Path.Combine(Win3, "seisan.dbf")
        If Not System.IO.File.Exists(name) Then
            db.CreateTable(name, "SE_PIDNUM I 4,SE_SEI9BI I 4,SE_ORGSEI9 I 3,SE_KIND B 1,SE_HOSP I 4,SE_TO I 4,SE_DATA B 20,SE_DATA2 B 64")
            db.OpenDB(name, "")
            db.CreateIndex(Path.Combine(Win3, "SEI9BI.NDX"), "SE_SEI9BI SE_PIDNUM")
        Else
            db.OpenDB(name, "")
        End If
        For Each p As Patient In patients
            Store(db, String.Format("SE_PIDNUM {0},SE_SEI9BI {1},SE_ORGSEI9 {2},SE_KIND 0x{3:X2},SE_HOSP {4},SE_TO {5}",
                                    p.Kanja, MonthCode(semonth, True), If(p.HoHdl <> 0, p.HoHdl, p.Ko1Hdl) << 16, p.PaperId,
                                    p.ShinryoKa, MonthCode(simonth, False)))
        Next
        db.CloseDB()
    End Sub

    ''' <summary>person.dbf (pidnum.ndx) with the patients' names and an empty by_maste.dbf (BYMDENCD.NDX).</summary>
    Protected Sub WriteMasters(ByVal patients As IEnumerable(Of Patient))
        Dim db As New PantbObject
        db.CreateTable(Path.Combine(Win3, "person.dbf"), "PIDNUM I 3,PNAME C 40")
        db.OpenDB(Path.Combine(Win3, "person.dbf"), "")
        db.CreateIndex(Path.Combine(Win3, "pidnum.ndx"), "PIDNUM")
        For Each p As Patient In patients
            Store(db, String.Format("PIDNUM {0},PNAME ""{1}""", p.Kanja, p.Name))
        Next
        db.CloseDB()
        db.CreateTable(Path.Combine(Win3, "by_maste.dbf"), "BY_DENCD C 7,BY_NAME C 40,BY_KIGEN I 4")
        db.OpenDB(Path.Combine(Win3, "by_maste.dbf"), "")
        db.CreateIndex(Path.Combine(Win3, "BYMDENCD.NDX"), "BY_DENCD")
        db.CloseDB()
    End Sub

    ''' <summary>The lines of a claim file, read as Shift_JIS.</summary>
    Protected Function ReadUke(ByVal file As String) As String()
        Return System.IO.File.ReadAllLines(file, Sjis)
    End Function
End Class
