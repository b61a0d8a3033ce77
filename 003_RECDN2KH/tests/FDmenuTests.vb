<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main menu (FDmenu) in a /drs/win3 laid out from the settings that 003 ships and a database made from
''' its schema: which buttons the settings show, and the version screen that the menu opens.
''' </summary>
Public Class FDmenuTests
    Implements IDisposable

    ''' <summary>
    ''' The database is opened through the backslash form of this folder ("\drs\win3\recdn2kh.mdb"),
    ''' while drs.ini is found by combining this path with the file name.
    ''' </summary>
    Private Const Win3 As String = "/drs/win3"
    ''' <summary>
    ''' Captured when the instance is built, so Dispose can restore the working directory whatever
    ''' the code under test changed it to.
    ''' </summary>
    Private ReadOnly oldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly folder As New Win3Folder
    ''' <summary>
    ''' Code page 932 (Shift_JIS) is used both to read and to rewrite drs.ini, so the lines a test
    ''' leaves untouched come back with the same text.
    ''' </summary>
    Private ReadOnly sjis As Encoding = Encoding.GetEncoding(932)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied into a list first, because disposing a form removes it from that
        ' collection and would break a loop over the live collection.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        ' Forms and the database are closed before the folder is disposed and the directory is
        ' restored.
        OleDbRecdn2kh.CloseDB()
        Directory.SetCurrentDirectory(oldDir)
        folder.Dispose()
    End Sub

    ''' <summary>Sets one value of the table Setting, through the program's own data class.</summary>
    Private Sub SetSetting(ByVal name As String, ByVal value As Integer)
        Using db As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Dim dt As DataTable = db.OpenDataTable("Setting")
            For Each row As DataRow In dt.Rows
                ' Every row whose NAME matches gets the value; a name with no row changes nothing
                ' and raises no error.
                If CStr(row("NAME")) = name Then row("keyvalue") = value
            Next
            db.UpdateDataTable(dt)
        End Using
    End Sub

    Private Sub SetDrsIni(ByVal key As String, ByVal value As Integer)
        Dim file As String = Path.Combine(Win3, "drs.ini")
        Dim lines() As String = System.IO.File.ReadAllLines(file, sjis)
        For i As Integer = 0 To lines.Length - 1
            ' The key is matched together with its "=", so a longer key that shares the prefix is
            ' left alone; a key that is not in the file is not added.
            If lines(i).StartsWith(key & "=") Then lines(i) = key & "=" & value
        Next
        System.IO.File.WriteAllLines(file, lines, sjis)
    End Sub

    Private Shared Function Shown(ByVal menu As Form, ByVal name As String) As Boolean
        ' Searches nested containers too, and an unknown name throws because element 0 of an empty
        ' result is read. Visible is false while any parent is hidden, which is why each test
        ' shows the menu first.
        Return menu.Controls.Find(name, True)(0).Visible
    End Function

    <Fact>
    Public Sub MenuShowsTheViewerCheckupAndReturnedClaimButtonsWhenTheSettingsAreOn()
        SetSetting("UseResednViewer", 1)
        SetDrsIni("Use_TokuteiKenshin", 1)
        SetDrsIni("ReceOnlineHenrei", 1)

        Using menu As New FDmenu
            menu.Show()
            Assert.True(Shown(menu, "receipt_shosai"))
            Assert.True(Shown(menu, "label_status1"))
            Assert.True(Shown(menu, "コマンド32"))
            Assert.True(Shown(menu, "コマンド36"))
            Assert.True(Shown(menu, "コマンド33"))
        End Using
    End Sub

    <Fact>
    Public Sub MenuHidesThoseButtonsWithTheShippedSettings()
        Using menu As New FDmenu
            menu.Show()
            Assert.False(Shown(menu, "receipt_shosai"))
            Assert.False(Shown(menu, "label_status1"))
            Assert.False(Shown(menu, "コマンド32"))
            Assert.False(Shown(menu, "コマンド36"))
            Assert.False(Shown(menu, "コマンド33"))
            ' With the shipped settings コマンド19 stays visible; the version test below clicks it.
            Assert.True(Shown(menu, "コマンド19"))
        End Using
    End Sub

    <Fact>
    Public Sub VersionButtonOpensTheVersionScreenWithAVersionTableRow()
        Using db As New OleDbRecdn2kh("\drs\win3\recdn2kh.mdb")
            Dim dt As DataTable = db.OpenDataTable("VersionTable")
            Dim row As DataRow = dt.NewRow()
            row("recDN**h_update") = "2024/06/01"
            row("recDN**h_version") = "5.2.1"
            row("recDN**h_updater") = "開発"
            dt.Rows.Add(row)
            db.UpdateDataTable(dt)
        End Using

        Using menu As New FDmenu
            menu.Show()
            CType(menu.Controls.Find("コマンド19", True)(0), Button).PerformClick()
            Application.DoEvents()

            Dim version As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) TypeOf f Is VersionFrm)
            Assert.Equal("5.2.1", version.Controls.Find("txtRecdnVersion", True)(0).Text)
            Assert.Equal("開発", version.Controls.Find("txtRecdnUpdater", True)(0).Text)
            Assert.Equal("/1", version.Controls.Find("lblCount", True)(0).Text)
        End Using
    End Sub
End Class
