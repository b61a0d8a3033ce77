Option Strict Off
Option Explicit On

''' <summary>
''' The update steps after the checks, in /auto runs of Installer.exe from a CD folder that each test makes (the
''' program's files and what the CD brings) on a DRS folder that it makes. The DRS's Oracle schema is the Jet
''' stand-in's SQLite file that drs.ini [dbman] OdbcDrv names; its common folder (file.tbl) is on a "server".
''' </summary>
Partial Public Class MainCheckTests

    ''' <summary>
    ''' The CD folder the test builds under root. It is separate from cd, the build output its
    ''' program files are copied from.
    ''' </summary>
    Private ReadOnly Property cdMade As String
        Get
            Return Path.Combine(root, "cd")
        End Get
    End Property

    ''' <summary>The common folder of file.tbl, on the server.</summary>
    Private ReadOnly Property common As String
        Get
            ' With the common folder at server/drs/data, the server's DRS folder one level up is
            ' root/server/drs. That is where the update test looks for the copied DOC file.
            Return Path.Combine(root, "server", "drs", "data")
        End Get
    End Property

    Private ReadOnly Property oracle As String
        Get
            ' The SQLite file that drs.ini names as OdbcDrv. Sql runs statements on it directly.
            Return Path.Combine(root, "oracle.db")
        End Get
    End Property

    ''' <summary>The CD: Installer.exe and the files it runs with, and Installer.xml with the keys given.</summary>
    Private Sub MakeCd(ParamArray keys As String())
        ' Every file MakeCd copies must already be in the build output. File.Copy without
        ' overwrite throws if MakeCd runs twice in one test.
        Directory.CreateDirectory(cdMade)
        For Each name As String In {"Installer.exe", "Installer.exe.config", "ComStubs.dll", "Mono.Data.Sqlite.dll", "libdrsnative.so"}
            File.Copy(Path.Combine(cd, name), Path.Combine(cdMade, name))
        Next
        WriteInstallerXml(cdMade, keys)
    End Sub

    ''' <summary>An Oracle DRS: drs.ini [dbman], and file.tbl with the common folder (as DRS writes it, with "\").</summary>
    Private Sub MakeOracleDrs()
        Directory.CreateDirectory(common)
        ' UseODBC=1 and OdbcDrv point the DRS at the SQLite file. The lower-case OdbcUID is what
        ' the update test expects to see upper-cased.
        WriteSjis(Path.Combine(drs, "win3", "drs.ini"), "[dbman]", "UseODBC=1", "OdbcDrv=" & oracle, "OdbcUID=drsuser", "OdbcPass=pw")
        ' The common folder goes in backslash form followed by \*.dbf, e.g.
        ' /tmp/installer-x/server/drs/data becomes \tmp\installer-x\server\drs\data\*.dbf.
        WriteSjis(Path.Combine(drs, "win3", "File.tbl"), "#define " & common.Replace("/", "\") & "\*.dbf")
    End Sub

    ''' <summary>Writes the lines in Shift_JIS with CR LF, making the folder.</summary>
    Private Sub WriteSjis(file As String, ParamArray lines As String())
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        ' Joining with CR LF and appending one more gives every line, the last included, a CR LF
        ' ending.
        System.IO.File.WriteAllText(file, String.Join(vbCrLf, lines) & vbCrLf, sjis)
    End Sub

    ''' <summary>Runs SQL on the Oracle stand-in's file; the first column of the first row, if any.</summary>
    Private Function Sql(text As String) As Object
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & oracle)
            cn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(text, cn)
                ' The tests pass several statements in one text, such as kusuriDbf followed by
                ' inserts. The result is the first column of the first row or Nothing. SQLite
                ' counts come back as Long, hence the 0L and 2L comparisons.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' KUSURI_DBF in its Oracle shape, with KU_TEN0F4 and the other ...0F4 columns typed
    ''' BINARY_FLOAT. The recovery test expects KU_TEN0F4 to come back as NUMBER.
    ''' </summary>
    Private ReadOnly kusuriDbf As String =
        "CREATE TABLE KUSURI_DBF (RECNO NUMBER(10,0) NOT NULL, DELFLG CHAR(1), KU_ID0B1 CHAR(2), KU_NCODE0I2 NUMBER(5,0), " &
        "KU_NAME0C50 CHAR(50), KU_YOMI0Y3 CHAR(6), KU_KCODE0C12 CHAR(12), KU_TANNI0B2 CHAR(4), KU_TEN0F4 BINARY_FLOAT, " &
        "KU_DAYS0B1 CHAR(2), KU_VOL0F4 BINARY_FLOAT, KU_CC0F4 BINARY_FLOAT, KU_TIMES0B2 CHAR(4), KU_GENKA0F4 BINARY_FLOAT, " &
        "KU_LOGIC0I4 NUMBER(11,0), KU_FLAG0B2 CHAR(4), KU_FLAG20B4 CHAR(8), KU_LOGIC20I4 NUMBER(11,0), KU_MAKER0I2 NUMBER(5,0), " &
        "KU_DCODE0C6 CHAR(6), KU_KIGEN0I4 NUMBER(11,0), KU_SEQ0B1 CHAR(2), KU_CDAYS0I2 NUMBER(5,0), KU_JNVOL0F4 BINARY_FLOAT, " &
        "KU_JTVOL0F4 BINARY_FLOAT, KU_KMAS0C9 CHAR(9), KU_GCODE0C30 CHAR(30), KU_MKUBUN0C15 CHAR(15), KU_DENCD0C9 CHAR(9), " &
        "ADDTIME0B5 CHAR(10), DBHNDL0I2 NUMBER(5,0), UPDTIME0B5 CHAR(10), KU_ZORO0B1 CHAR(2));"

    <Fact>
    Public Sub TheAutoRunUpdatesTheDrsFolderOnce()
        ' Version 7 with backup, copy, file.tbl and ini merging, the server check and copy, and
        ' the master patch all switched on.
        MakeCd("INSTALLER_VERSION", "7", "EXIST_DRS_DRIVE", "1", "EXEC_BACKUP", "1", "EXEC_COPY", "1", "EXEC_FILETBL", "1",
               "EXEC_INI", "1", "CHECK_SERVER", "1", "COPY_SERVER_DRS", "1", "EXEC_RUNMASPATCH", "1")
        WriteSjis(Path.Combine(cdMade, "DRS", "win3", "HOKEN.INI"), "[HOKEN]")
        WriteSjis(Path.Combine(cdMade, "DRS", "win3", "prog.txt"), "version 2")
        ' The CD's drs.ini carries UseODBC=0 and a new [getu] key. After the run the site's
        ' UseODBC=1 must survive and only NewKey be added.
        WriteSjis(Path.Combine(cdMade, "INI", "drs.ini"), "[dbman]", "UseODBC=0", "[getu]", "NewKey=1")
        WriteSjis(Path.Combine(cdMade, "INI", "File.tbl"), "#define C:\drs\data\*.dbf", "#define C:\drs\win3\*.xml")
        WriteSjis(Path.Combine(cdMade, "DOC", "更新内容.txt"), "6月の更新")
        ' Statements in the "1-" folder are separated by lines holding only "/". This file creates
        ' T_MST with one old row.
        WriteSjis(Path.Combine(cdMade, "オラクルユーザで実行したいSQL", "1-マスタ更新前に実行", "01.sql"),
             "create table T_MST (CODE CHAR(4), NAME CHAR(20))", "/", "insert into T_MST values ('0001', '旧名称')", "/")
        WriteSjis(Path.Combine(cdMade, "オラクルユーザで実行したいSQL", "2-マスタ更新後に実行", "01.sql"), "create table T_AFTER (N NUMBER)", "/")
        ' A header row, then a quoted field containing a comma, which the patch must load as B,2.
        WriteSjis(Path.Combine(cdMade, "MASTER", "T_MST.csv"), "CODE,NAME", "0001,新名称", "0002,""B,2""")
        ' BrainsUpdate.xml supplies the YM value 202506 that the install record is expected to
        ' carry.
        File.WriteAllText(Path.Combine(cdMade, "BrainsUpdate.xml"), "<BrainsUpdate><YM>202506</YM><Comment>6月更新</Comment></BrainsUpdate>")
        MakeOracleDrs()
        ' The DRS's prog.txt is version 1, so the copy has a file to replace and lists it under
        ' CopyFiles.
        WriteSjis(Path.Combine(drs, "win3", "prog.txt"), "version 1")
        ' another PC of the site has already run the SQL after the master update
        WriteSjis(Path.Combine(common, "EXEC_SQL_2_7.log"), "OTHERPC")

        Dim log As String = Nothing
        ' The third argument runs the Installer.exe copied into cdMade, so the program finds its
        ' Installer.xml and the update files there.
        Assert.Equal(0, RunInstaller("/auto /drsdir=" & drs, log, cdMade))

        Assert.Equal("version 2", File.ReadAllText(Path.Combine(drs, "win3", "prog.txt"), sjis).Trim())
        Assert.True(File.Exists(Path.Combine(drs, "win3", "HOKEN.INI")))
        ' drs.ini: the user upper-cased, the CD's new key added, the site's UseODBC kept
        Dim ini As String = File.ReadAllText(Path.Combine(drs, "win3", "drs.ini"), sjis)
        Assert.Contains("OdbcUID=DRSUSER", ini)
        Assert.Contains("NewKey=1", ini)
        Assert.Contains("UseODBC=1", ini)
        ' file.tbl: the site's *.dbf line stays, *.xml is added
        Dim tbl As String() = File.ReadAllLines(Path.Combine(drs, "win3", "File.tbl"), sjis)
        ' The site's common-folder line stays first and the CD's *.xml line is appended. The CD's
        ' C:\drs\data\*.dbf line does not replace it.
        Assert.Equal({"#define " & common.Replace("/", "\") & "\*.dbf", "#define C:\drs\win3\*.xml"}, tbl)
        ' the server's DRS folder found above the common folder
        Assert.True(File.Exists(Path.Combine(root, "server", "drs", "DOC", "更新内容.txt")))
        ' the SQL before the master update ran once, with its marker; the one after it had run elsewhere
        Assert.Equal(System.Net.Dns.GetHostName(), File.ReadAllText(Path.Combine(common, "EXEC_SQL_1_7.log"), sjis).Trim())
        ' No T_AFTER table shows that the SQL after the master update was skipped because of the
        ' EXEC_SQL_2_7.log marker.
        Assert.Equal(0L, Sql("select count(*) from sqlite_master where name = 'T_AFTER'"))
        ' the master patch replaced the rows and kept the old ones
        Assert.Equal("0001 新名称|0002 B,2", Sql("select group_concat(CODE || ' ' || NAME, '|') from (select * from T_MST order by CODE)"))
        ' T_MST_BAK holds the row that the patch replaced.
        Assert.Equal("旧名称", Sql("select NAME from T_MST_BAK"))
        ' the install record
        Dim record As New System.Xml.XmlDocument()
        record.Load(Path.Combine(drs, "Install.xml"))
        ' The install record keeps Install elements keyed by version, found here by @version='7'.
        Assert.Equal("202506", record.SelectSingleNode("/Installs/Install[@version='7']/YM").InnerText)
        Assert.EndsWith("prog.txt", record.SelectSingleNode("//CopyFiles/Item").InnerText)
        Assert.Contains(record.SelectNodes("//CopyNewFiles/Item").Cast(Of System.Xml.XmlNode)(), Function(n) n.InnerText.EndsWith("HOKEN.INI"))
        Assert.Equal("T_MST", record.SelectSingleNode("//CopyTables/Item").InnerText)
        Assert.DoesNotContain("エラーが発生した処理", log)

        ' A second run on the same CD ends with exit code 1 as already updated, before EXEC_COPY.
        ' T_MST keeps its two rows.
        Assert.Equal(1, RunInstaller("/auto /drsdir=" & drs, log, cdMade))
        Assert.Contains("このＰＣは更新が完了しています。", log)
        Assert.DoesNotContain("EXEC_COPY", log)
        Assert.Equal(2L, Sql("select count(*) from T_MST"))
    End Sub

    <Fact>
    Public Sub RecoveryRebuildsKusuriDbfAndDbUpdateOptionDropsOldBackupTables()
        MakeCd("INSTALLER_VERSION", "7", "EXIST_DRS_DRIVE", "1")
        MakeOracleDrs()
        ' Two rows, one with KU_TEN0F4 12.5, plus two tables: OLD_BAK ends in _BAK, while
        ' EVT_REGISTRY_BACKLOG only contains BAK.
        Sql(kusuriDbf & "INSERT INTO KUSURI_DBF (RECNO, KU_ID0B1, KU_NCODE0I2, KU_TEN0F4) VALUES (1, '00', 0, 0), (2, '01', 5, 12.5);" &
            "CREATE TABLE OLD_BAK (X); CREATE TABLE EVT_REGISTRY_BACKLOG (X);")

        Dim log As String = Nothing
        ' /recovery and /dbupdateOption run with no EXEC_ key on, and the run must still end with
        ' 0.
        Assert.Equal(0, RunInstaller("/auto /recovery /dbupdateOption /drsdir=" & drs, log, cdMade))

        Assert.Equal("NUMBER", Sql("select type from pragma_table_info('KUSURI_DBF') where name = 'KU_TEN0F4'"))
        Assert.Equal(2L, Sql("select count(*) from KUSURI_DBF"))
        Assert.Equal(0L, Sql("select count(*) from sqlite_master where name = 'OLD_BAK'"))
        ' OLD_BAK is dropped, while EVT_REGISTRY_BACKLOG, whose name only contains BAK, stays.
        Assert.Equal(1L, Sql("select count(*) from sqlite_master where name = 'EVT_REGISTRY_BACKLOG'"))
        Assert.DoesNotContain("EXEC_RUNMASPATCH = NG", log)
    End Sub

    <Fact>
    Public Sub WithoutTheValidityRowTheMasterPatchStopsAndTheAutoRunStillEnds()
        MakeCd("INSTALLER_VERSION", "7", "EXIST_DRS_DRIVE", "1", "EXEC_RUNMASPATCH", "1")
        ' The DRS table below holds only a row with KU_ID0B1 '01' and no '00' row, unlike the
        ' recovery test. The run is expected to give up the column type adjustment and leave RECNO
        ' 7 in place.
        WriteSjis(Path.Combine(cdMade, "MASTER", "KUSURI_DBF.csv"), "RECNO,KU_ID0B1,KU_NCODE0I2", "1,00,0")
        MakeOracleDrs()
        Sql(kusuriDbf & "INSERT INTO KUSURI_DBF (RECNO, KU_ID0B1, KU_NCODE0I2) VALUES (7, '01', 5);")

        Dim log As String = Nothing
        ' The exit code is 0 even though a step fails. The failure is logged under the error
        ' heading, and the auto run still ends normally.
        Assert.Equal(0, RunInstaller("/auto /drsdir=" & drs, log, cdMade))

        Assert.Contains("EXEC_RUNMASPATCH = NG KUSURI_DBFのカラム型調整に失敗したため、マスタ更新を中止しました。", log)
        Assert.Contains("-----     エラーが発生した処理     -----", log)
        Assert.Equal(7L, Sql("select RECNO from KUSURI_DBF"))
    End Sub

    <Fact>
    Public Sub OnlyTheNewestBackupsAreKept()
        ' DELETE_OLD_BACKUP_DIR 2 keeps two dated backups: today's new one and drs20200102_01.
        ' drs20200101 is removed, and drs_other, with no date, is left alone.
        MakeCd("INSTALLER_VERSION", "7", "EXIST_DRS_DRIVE", "1", "EXEC_BACKUP", "1", "DELETE_OLD_BACKUP_DIR", "2")
        For Each name As String In {"drs20200101", "drs20200102_01", "drs_other"}
            Directory.CreateDirectory(Path.Combine(root, name))
        Next

        Dim log As String = Nothing
        Assert.Equal(0, RunInstaller("/auto /drsdir=" & drs, log, cdMade))

        ' Ordinal order puts "drs" first and "_" (0x5F) after the digits, so drs20200102_01
        ' precedes today's folder and drs_other comes last.
        Assert.Equal({"drs", "drs20200102_01", "drs" & Format(Now, "yyyyMMdd"), "drs_other"},
                     Directory.GetDirectories(root, "drs*").Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
    End Sub

    <Fact>
    Public Sub WithoutABackupTheSettingsAreNotCopiedToTheDriveRoot()
        MakeCd("INSTALLER_VERSION", "7", "EXIST_DRS_DRIVE", "1", "EXEC_BACKUP", "0")

        Dim log As String = Nothing
        Assert.Equal(0, RunInstaller("/auto /drsdir=" & drs, log, cdMade))

        Assert.Contains("EXEC_BACKUP = SKIP", log)
        ' With no backup, nothing is created at /win3, the root of the drive here.
        Assert.False(Directory.Exists("/win3"))
    End Sub

    <Fact>
    Public Sub DrsFilesAreFoundWhateverTheCaseOfTheirNames()
        ' EXEC_COPY_COMMON copies the CD's COMMON/1312345 folder into the common folder. The
        ' folder name is the home.dat value 13-12345 without its dash.
        MakeCd("INSTALLER_VERSION", "7", "EXIST_DRS_DRIVE", "1", "EXEC_BACKUP", "1", "EXEC_FILETBL", "1", "EXEC_COPY_COMMON", "1")
        WriteSjis(Path.Combine(cdMade, "INI", "File.tbl"), "#define C:\drs\win3\*.xml")
        WriteSjis(Path.Combine(cdMade, "COMMON", "1312345", "common.txt"), "共通")
        Directory.CreateDirectory(common)
        WriteSjis(Path.Combine(drs, "win3", "drs.ini"), "[dbman]", "UseODBC=0")
        ' The DRS keeps lower-case drs.ini and file.tbl, while the CD has File.tbl.
        WriteSjis(Path.Combine(drs, "win3", "file.tbl"), "#define " & common.Replace("/", "\") & "\*.dbf", "#define " & drs.Replace("/", "\") & "\win3\*.dat")
        WriteSjis(Path.Combine(drs, "win3", "home.dat"), "drslicense_start", "home_str5=13-12345")

        Dim log As String = Nothing
        Assert.Equal(0, RunInstaller("/auto /drsdir=" & drs, log, cdMade))

        Assert.Contains("UseODBC=0", File.ReadAllText(Path.Combine(root, "drs" & Format(Now, "yyyyMMdd"), "win3", "Drs.ini"), sjis))
        ' Exactly three files in win3 shows the update wrote into the existing lower-case names
        ' rather than adding File.tbl or Drs.ini beside them.
        Assert.Equal({"drs.ini", "file.tbl", "home.dat"}, Directory.GetFiles(Path.Combine(drs, "win3")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
        Assert.Contains("#define C:\drs\win3\*.xml", File.ReadAllLines(Path.Combine(drs, "win3", "file.tbl"), sjis))
        Assert.True(File.Exists(Path.Combine(common, "common.txt")))
    End Sub
End Class
