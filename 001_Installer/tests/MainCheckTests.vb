Option Strict Off
Option Explicit On

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Installer.exe on a DRS folder and an Installer.xml that each test makes. The program's folder
''' (this test's output, where Installer.exe is) stands for the CD, so Installer.xml is written
''' there. Runs that end abnormally end the process, so they run Installer.exe itself with /auto.
''' </summary>
Public Class MainCheckTests
    Implements IDisposable

    Private ReadOnly sjis As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "installer-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly drs As String = Path.Combine(root, "drs")
    Private ReadOnly cd As String = Path.GetDirectoryName(GetType(Global.Installer.frmMain).Assembly.Location)
    Private ReadOnly installerXml As String = Path.Combine(cd, "Installer.xml")

    Public Sub New()
        Directory.CreateDirectory(drs)
    End Sub

    ''' <summary>
    ''' Removes the Installer.xml written into cd as well as the temporary root. The recursive
    ''' delete also takes the dated backup folders, cdMade and the server folder, since all of them
    ''' sit under root.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(installerXml)
        Directory.Delete(root, True)
    End Sub

    ''' <summary>
    ''' keys come in name/value pairs, so ("A", "1", "B", "2") gives &lt;A&gt;1&lt;/A&gt; and
    ''' &lt;B&gt;2&lt;/B&gt;. The count must be even, otherwise keys(i + 1) runs past the end of the
    ''' array.
    ''' </summary>
    Private Sub WriteInstallerXml(folder As String, ParamArray keys As String())
        Dim xml As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<Installer>" & vbCrLf)
        For i As Integer = 0 To keys.Length - 1 Step 2
            xml.AppendFormat("  <{0}>{1}</{0}>" & vbCrLf, keys(i), keys(i + 1))
        Next
        ' Written as UTF-8 without a byte order mark, matching the encoding in the declaration.
        File.WriteAllText(Path.Combine(folder, "Installer.xml"), xml.Append("</Installer>" & vbCrLf).ToString(), New UTF8Encoding(False))
    End Sub

    ''' <summary>Runs Installer.exe (of the folder exeDir, else of cd) with the arguments; gives its exit code and installer.log.</summary>
    Private Function RunInstaller(arguments As String, ByRef log As String, Optional exeDir As String = Nothing) As Integer
        Dim start As New ProcessStartInfo(Path.Combine(If(exeDir, cd), "Installer.exe"), arguments)
        start.UseShellExecute = False
        ' TMPDIR sends the child's installer.log into this test's root, where the next lines read
        ' it. MONO_IOMAP=all lets Mono resolve backslash paths and file names of any case.
        start.EnvironmentVariables("TMPDIR") = root
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(start)
            ' The log is read only after the process has exited, so it is complete. Two minutes is
            ' the limit.
            Assert.True(p.WaitForExit(120000), "Installer.exe did not end")
            log = File.ReadAllText(Path.Combine(root, "installer.log"), sjis)
            Return p.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub StartButtonRunsTheChecksInOrder()
        ' An empty Installer4.log in the DRS folder is the file that the expected
        ' CHECK_LAST_INSTALLER line names.
        File.WriteAllText(Path.Combine(drs, "Installer4.log"), "", sjis)
        ' The CD-drive, OS, Spread and Office checks are off, so their lines must read SKIP.
        ' CHECK_PROCESS_FILES lists two names that no process has, split by a pipe with spaces
        ' around it.
        WriteInstallerXml(cd, "INSTALLER_VERSION", "5", "EXIST_DRS_DRIVE", "1", "EXIST_CD_DRIVE", "0",
                          "EXIST_DBMAN_PROCESS", "1", "CHECK_LAST_INSTALLER", "1",
                          "CHECK_PROCESS", "1", "CHECK_PROCESS_FILES", "NOSUCH1.exe | NOSUCH2.exe",
                          "CHECK_OS", "0", "CHECK_SPREAD", "0", "CHECK_OFFICE", "0", "EXEC_BACKUP", "1")
        ' The default form from My.Forms runs inside the test process, so btnStart's handler runs
        ' synchronously on this thread.
        Dim form As Global.Installer.frmMain = Global.Installer.My.MyProject.Forms.frmMain
        Dim dialogs As New List(Of String)
        ' This WinForms timer fires only while messages are pumped, as they are inside the message
        ' boxes that the run shows. Each tick closes the first open form other than the main one
        ' and records its title.
        Using closer As New Timer With {.Interval = 200}
            ' answers the message boxes that the run shows
            AddHandler closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If f IsNot form Then dialogs.Add(f.Text) : f.Close() : Exit For
                                        Next
                                    End Sub
            form.Show()
            ' Set after Show and before the click, so the run works on the test's DRS folder.
            Global.Installer.mdlGlobal.gstrDrsDir = drs
            closer.Start()
            form.btnStart.PerformClick()
            closer.Stop()
            form.Close()
        End Using

        Dim lines As String() = File.ReadAllLines(Global.Installer.Log.FilePath, sjis)
        Dim order As String() = {"/drsdir=" & drs, "EXIST_INSTALLER_XML = OK", "EXIST_DRS_DRIVE = " & drs, "EXIST_CD_DRIVE = SKIP",
                                 "EXIST_DBMAN_PROCESS = OK", "CHECK_LAST_INSTALLER = Installer4.log",
                                 "CHECK_PROCESS = NOSUCH1.exe OK", "CHECK_PROCESS = NOSUCH2.exe OK",
                                 "CHECK_OS = SKIP", "CHECK_SPREAD = SKIP", "CHECK_OFFICE = SKIP",
                                 "EXEC_BACKUP = " & drs & Format(Now, "yyyyMMdd")}
        Dim at As Integer = -1
        For Each expected As String In order
            ' FindIndex gives -1 when nothing matches, which fails the found > at check.
            Dim found As Integer = Array.FindIndex(lines, at + 1, Function(l) l.StartsWith(expected))
            Assert.True(found > at, "not in order: " & expected & vbLf & String.Join(vbLf, lines))
            at = found
        Next
        ' Backup creates the DRS path with today's date appended, for example drs followed by
        ' yyyyMMdd.
        Assert.True(Directory.Exists(drs & Format(Now, "yyyyMMdd")))
        ' the steps (all off here) run to the end: the only message is the missing HOKEN.INI, and 開始 is back on
        Assert.Contains("EXEC_COPY = SKIP", String.Join(vbLf, lines))
        Assert.Equal({form.Text}, dialogs.ToArray())
        Assert.True(form.btnStart.Enabled)
    End Sub

    <Fact>
    Public Sub WithoutInstallerXmlTheRunEndsAbnormally()
        Dim log As String = Nothing
        ' Exit code 1 is the abnormal end.
        Assert.Equal(1, RunInstaller("/auto /drsdir=" & drs, log))
        Assert.Contains("EXIST_INSTALLER_XML = NG Installer.xmlが存在しません。", log)
        Assert.Contains("異常終了", log)
        ' No EXIST_DRS_DRIVE line means the run stopped at the first check.
        Assert.DoesNotContain("EXIST_DRS_DRIVE", log)
    End Sub

    <Fact>
    Public Sub AnUpdatedDrsFolderFromTheCommandLineEndsTheRun()
        ' Installer5.log matches INSTALLER_VERSION 5 and marks this PC as already updated.
        File.WriteAllText(Path.Combine(drs, "Installer5.log"), "", sjis)
        WriteInstallerXml(cd, "INSTALLER_VERSION", "5", "EXIST_DRS_DRIVE", "1")
        Dim log As String = Nothing
        Assert.Equal(1, RunInstaller("/auto /drsdir=" & drs, log))
        ' The trailing space requires more text after the path on the same line.
        Assert.Contains("EXIST_DRS_DRIVE = " & drs & " ", log)
        Assert.Contains("このＰＣは更新が完了しています。", log)
        Assert.DoesNotContain("EXIST_DBMAN_PROCESS", log)
    End Sub

    <Fact>
    Public Sub ARunningProgramNamedInCheckProcessFilesEndsTheRun()
        ' Installer.exe itself is running while it checks
        WriteInstallerXml(cd, "INSTALLER_VERSION", "5", "EXIST_DRS_DRIVE", "1", "CHECK_PROCESS", "1",
                          "CHECK_PROCESS_FILES", "NOSUCH1.exe|Installer.exe")
        Dim log As String = Nothing
        Assert.Equal(1, RunInstaller("/auto /drsdir=" & drs, log))
        Assert.Contains("CHECK_PROCESS = NOSUCH1.exe OK", log)
        ' The names around the pipe are checked in order: NOSUCH1.exe passes first, then
        ' Installer.exe fails, and no CHECK_OS line follows.
        Assert.Contains("CHECK_PROCESS = NG Installer.exeが起動しています。", log)
        Assert.DoesNotContain("CHECK_OS", log)
    End Sub
End Class
