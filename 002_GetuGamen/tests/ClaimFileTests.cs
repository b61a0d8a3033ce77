/*
 * Runs GetuGamen's main window against a throwaway /drs/win3 and checks the claim files, DPC
 * files, dump window and 返戻 tab it produces through RECDN2KH. The constructor moves the live
 * folder's contents aside, copies in the shipped settings and binaries, and builds dBASE tables
 * with Pantb. Dispose puts the original contents back. While a test runs, a 100 ms timer answers
 * dialogs: message boxes are recorded and confirmed, and a form whose type name is a key in
 * dialogs gets that handler once. Each test opens the window on a tab, clicks buttons or menu
 * items, and registers handlers before the click that opens a dialog.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using GetuGamen.Forms;
using Xunit;

namespace GetuGamen.Tests
{
    /// <summary>
    /// The claim files and returned claims that GetuGamen's window reaches through RECDN2KH (Recdn2kh.exe): 電算ファイル
    /// 書き込み after the sorting and calculation, 電算ファイル作成 without sorting, the EF file, the file check, the
    /// dump, the 返戻 tab. RECDN2KH works in \drs\win3, so the tests lay out a /drs/win3 of their own (what was there
    /// is put back afterwards) with the settings that 002 ships, the sorter and calculation engine, the facility in
    /// home.dat (医療機関コード 1312345, prefecture 13), an empty disease master (by_maste.dbf) and the month's tables of
    /// two patients of 2026/10 made through the pantb stand-in: 1001 山田太郎 社保本人 (paper 3, insurer 06130013),
    /// visits on the 5th and 12th, 361 points; 1002 鈴木花子 国保 (paper 7, insurer 138016), a visit on the 7th, 500
    /// points. The lists ask for claim month 2026/11. Dialogs are answered by a timer, after it has returned; message
    /// boxes' texts are kept in Messages.
    /// </summary>
    public class ClaimFileTests : IDisposable
    {
        /// <summary>
        /// Relative paths here resolve from the working directory, which the constructor sets to
        /// this folder, so RECDN2KH's \drs\win3 and these paths name the same place.
        /// </summary>
        const string Win3 = "/drs/win3";
        readonly string oldDir = Directory.GetCurrentDirectory();
        /// <summary>
        /// A fresh name per run, so one run's moved-aside files never mix with another's.
        /// </summary>
        readonly string backup = Path.Combine("/drs", "getugamen-claimfile-" + Guid.NewGuid().ToString("N"));
        readonly string exeDir = Path.GetDirectoryName(typeof(GetuMain).Assembly.Location);
        /// <summary>
        /// Code page 932 (Shift_JIS) is used for the UKE, HEN, home.dat and position.ini texts that
        /// the tests read and write.
        /// </summary>
        readonly Encoding sjis = Encoding.GetEncoding(932);
        readonly Timer answerer = new Timer();
        readonly List<string> Messages = new List<string>();
        /// <summary>
        /// Handlers are keyed by the dialog's type name. Answer removes a handler before running
        /// it, so each registration answers one showing of its form.
        /// </summary>
        readonly Dictionary<string, Action<Form>> dialogs = new Dictionary<string, Action<Form>>();
        GetuMain window;
        string proposed;

        public ClaimFileTests()
        {
            Directory.CreateDirectory(Win3);
            Directory.CreateDirectory(backup);
            // The C: entry is skipped so the drive link survives every run, both here and in
            // Dispose.
            foreach (string entry in Directory.GetFileSystemEntries(Win3).Where(e => Path.GetFileName(e) != "C:"))
                Directory.Move(entry, Path.Combine(backup, Path.GetFileName(entry)));
            foreach (string file in Directory.GetFiles(Path.Combine(exeDir, "win3")))
                File.Copy(file, Path.Combine(Win3, Path.GetFileName(file)));
            // The binaries go into Win3 as well as staying beside the test assembly, so programs
            // started from the working directory find them.
            foreach (string file in new[] { "hnmai832.exe", "getusb.exe", "Pantb.dll" })
                File.Copy(Path.Combine(exeDir, file), Path.Combine(Win3, file));
            // the facility: prefecture 13, 医療機関コード 1312345
            File.WriteAllLines(Path.Combine(Win3, "home.dat"), new[] { "drslicense_start", "home_str5=1312345", "home_str9=13" }, sjis);
            Directory.CreateDirectory(Path.Combine(Win3, "uke"));
            // C: stands for drive C (file.tbl names \drs\win3 on it), as start.sh makes it
            if (!Directory.Exists(Path.Combine(Win3, "C:")))
                System.Diagnostics.Process.Start("ln", "-s / " + Win3 + "/C:").WaitForExit();
            Directory.SetCurrentDirectory(Win3);
            DeleteIniFiles();
            // Rewritten after DeleteIniFiles, so each test starts with only the print switch and
            // the folders GetuGamen proposes come from their defaults. For the 社保 claim file that
            // default is "A:", as the error-check test asserts.
            File.WriteAllText(Path.Combine(exeDir, "position.ini"), "[GetuGamen]\r\nGetuGamenPrintRecept=0\r\n");
            // DrsIni and FileTable keep a static instance. Clearing it makes each test read the
            // files it has just written instead of those read by an earlier test.
            foreach (string singleton in new[] { "GetuGamen.DrsIni", "GetuGamen.FileTable" })
                typeof(GetuMain).Assembly.GetType(singleton).GetField("instance", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
            // _ij gets a new InsatsuJouken so print settings from an earlier test do not carry
            // over.
            typeof(GetuMain).GetField("_ij", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, new InsatsuJouken());

            Table("person.dbf", "PIDNUM I 3,PNAME C 40", "pidnum.ndx", "PIDNUM",
                "PIDNUM 1001,PNAME \"山田太郎\"", "PIDNUM 1002,PNAME \"鈴木花子\"");
            Table("hokname.dbf", "PIDNUM I 3,HO_HDL I 1,HO_NO C 8,HO_SHURUI I 2,HO_KAISHI B 3,HO_SHUURYO B 3", "hokname.ndx", "PIDNUM HO_HDL",
                "PIDNUM 1001,HO_HDL 1,HO_NO \"06130013\",HO_SHURUI 2,HO_KAISHI 0x000000,HO_SHUURYO 0x000000",
                "PIDNUM 1002,HO_HDL 1,HO_NO \"138016\",HO_SHURUI 220,HO_KAISHI 0x000000,HO_SHUURYO 0x000000");
            Table("comeh.dbf", "PIDNUM I 3,CVISIT I 3,TENSU I 4", "cnum.ndx", "PIDNUM CVISIT",
                Visit(1001, 5, 288), Visit(1001, 12, 73), Visit(1002, 7, 500));
            // by_maste.dbf gets its layout and index but no rows, which gives the empty disease
            // master.
            Table("by_maste.dbf", "BY_DENCD C 7,BY_NAME C 40,BY_KIGEN I 4", "BYMDENCD.NDX", "BY_DENCD");

            answerer.Interval = 100;
            answerer.Tick += Answer;
            answerer.Start();
        }

        public void Dispose()
        {
            // The timer stops first so it cannot answer a form while the forms are being disposed.
            answerer.Stop();
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                f.Dispose();
            if (window != null)
                window.Dispose();
            // RECDN2KH's static database connection is closed before Win3 is emptied, so its files
            // can be deleted.
            RECDN2KH.OleDbRecdn2kh.CloseDB();
            Directory.SetCurrentDirectory(oldDir);
            // Anything a test wrote into Win3 is deleted before the backup moves back, so
            // Directory.Move never meets an entry that is already there.
            foreach (string entry in Directory.GetFileSystemEntries(Win3).Where(e => Path.GetFileName(e) != "C:"))
                if (Directory.Exists(entry)) Directory.Delete(entry, true); else File.Delete(entry);
            foreach (string entry in Directory.GetFileSystemEntries(backup))
                Directory.Move(entry, Path.Combine(Win3, Path.GetFileName(entry)));
            Directory.Delete(backup, true);
            DeleteIniFiles();
        }

        void DeleteIniFiles()
        {
            File.Delete(Path.Combine(exeDir, "drs.ini"));
            File.Delete(Path.Combine(exeDir, "position.ini"));
        }

        /// <summary>
        /// The table is created, opened once to build the index on the listed key fields, then
        /// closed, and AddRows fills it. With no rows given it stays empty.
        /// </summary>
        static void Table(string dbf, string layout, string ndx, string keys, params string[] rows)
        {
            PantbObject db = new PantbObject();
            db.CreateTable(dbf, layout);
            db.OpenDB(dbf, "");
            db.CreateIndex(ndx, keys);
            db.CloseDB();
            AddRows(dbf, rows);
        }

        /// <summary>
        /// Each row is a field list such as PIDNUM 1001,PNAME "…". It is written to a new record,
        /// which StoreToDB(0) stores.
        /// </summary>
        static void AddRows(string dbf, params string[] rows)
        {
            PantbObject db = new PantbObject();
            db.OpenDB(dbf, "");
            foreach (string row in rows)
            {
                db.Add();
                db.SetFields(row);
                db.StoreToDB(0);
            }
            db.CloseDB();
        }

        static string Visit(int pidnum, int day, int points)
        {
            // The year and month go above the low eight bits and the day, times 8, below them. For
            // 1001 on the 5th: (2026−1985)·12+9 = 501, 501·256 = 128256, plus 5·8 = 40, gives
            // 128296.
            return string.Format("PIDNUM {0},CVISIT {1},TENSU {2}", pidnum, ((2026 - 1985) * 12 + 9) * 256 + day * 8, points);
        }

        void Answer(object sender, EventArgs e)
        {
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
            {
                // Hidden forms are skipped, so a dialog is answered only once it is showing.
                if (!f.Visible)
                    continue;
                string type = f.GetType().Name;
                if (type == "MessageBoxForm")
                {
                    // The text comes from the message box form's private field msgbox_text.
                    Messages.Add((string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f));
                    List<Button> buttons = f.Controls.OfType<Button>().ToList();
                    (buttons.FirstOrDefault(b => b.Text.Contains("Yes")) ?? buttons.First()).PerformClick();
                }
                else if (dialogs.ContainsKey(type))
                {
                    Action<Form> answer = dialogs[type];
                    dialogs.Remove(type);
                    // BeginInvoke runs the handler after this tick returns. A handler may
                    // therefore click buttons that open further dialogs, and the timer keeps
                    // answering them.
                    f.BeginInvoke(answer, f);
                }
            }
        }

        static T Find<T>(Control parent, string name) where T : Control
        {
            // The search covers nested controls and takes the first match. A missing name throws,
            // which fails the test at that step.
            return (T)parent.Controls.Find(name, true)[0];
        }

        static void Click(Control parent, string button)
        {
            Find<Button>(parent, button).PerformClick();
            // DoEvents lets the messages queued by the click run before the test reads the screen.
            Application.DoEvents();
        }

        void Menu(string item)
        {
            ((ToolStripMenuItem)typeof(GetuMain).GetField(item, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(window)).PerformClick();
            Application.DoEvents();
        }

        /// <summary>The window on the tab asked for, its レセ電 list on claim month 2026/11.</summary>
        UCYoushiList Open(int tab)
        {
            window = new GetuMain(new string[0]);
            window.Show();
            UCYoushiList fdmo = Find<UCYoushiList>(window, "ucFDMO");
            // Year and month are set before the tab changes, so the list reads claim month 2026/11
            // when it is shown.
            Find<TextBox>(fdmo, "tbYear").Text = "2026";
            Find<TextBox>(fdmo, "tbMonth").Text = "11";
            Find<TabControl>(window, "tabMain").SelectedIndex = tab;
            Application.DoEvents();
            return fdmo;
        }

        static void Select(UCYoushiList list, params string[] kinds)
        {
            // Column 0 is the check box and column 1 the kind's text. A row is checked only when
            // its kind is listed, so Select(list) with no kinds unchecks every row.
            foreach (DataGridViewRow row in Find<DataGridView>(list, "dgvInput").Rows)
                row.Cells[0].Value = kinds.Contains(Convert.ToString(row.Cells[1].Value));
        }

        /// <summary>
        /// Sorts and calculates the 社保 claims as レセ電, then writes them with 電算ファイル書き込み into the folder given
        /// (null: the one the output screen proposes, kept in proposed); the text that the screen showed afterwards.
        /// </summary>
        string WriteShahoFile(UCYoushiList fdmo, string folder)
        {
            Click(fdmo, "btnShiwake");
            Select(fdmo, "社保");
            Click(fdmo, "btnStartCalc");
            // The kind is checked again after the calculation, before 電算ファイル書き込み.
            Select(fdmo, "社保");
            string status = null;
            dialogs["FormOutRecdn"] = f => {
                // The proposed folder is read before it is overwritten, so tests can check
                // GetuGamen's default as well as the folder used.
                proposed = Find<TextBox>(f, "tbFolder").Text;
                if (folder != null)
                    Find<TextBox>(f, "tbFolder").Text = folder;
                Click(f, "btnOutput");
                // Status is read after the output and before the close, while the label still
                // shows the result.
                status = Find<Label>(f, "labelStatus").Text;
                Click(f, "btnClose");
            };
            Click(fdmo, "btnFDMOFukusha");
            return status;
        }

        string[] Uke(string file)
        {
            return File.ReadAllLines(file, sjis);
        }

        [Fact]
        public void FdmoWritesTheCalculatedClaimsOfTheKindIntoTheConfiguredFolder()
        {
            // UKEPathShaho is appended to position.ini, so the output screen should propose this
            // folder.
            File.AppendAllText(Path.Combine(exeDir, "position.ini"), "UKEPathShaho=\\drs\\win3\\uke\r\n");
            UCYoushiList fdmo = Open(0);
            string status = WriteShahoFile(fdmo, null);

            Assert.Equal(@"\drs\win3\uke", proposed);
            string[] lines = Uke(Path.Combine(Win3, "uke", "RECEIPTC.UKE"));
            // Only 1001's 社保 claim is written: IR, one RE/HO pair, and GO. Its 361 points are 288
            // + 73 from its two visits.
            Assert.Equal(new[] { "IR", "RE", "HO", "GO" }, lines.Select(l => l.Substring(0, 2)).ToArray());
            Assert.Equal("IR,1,13,1,1312345,,,50811,00,", lines[0]);
            Assert.StartsWith("RE,1,1112,50810,山田太郎,,,,,,,,,1001,", lines[1]);
            Assert.Equal("HO,06130013,,,2,361,,,,,,,,,", lines[2]);
            Assert.Equal("GO,1,361,99", lines[3]);
            Assert.StartsWith("終了： 1件のレセプトを", status);
            // No message box was shown anywhere in the run.
            Assert.Empty(Messages);
        }

        [Fact]
        public void ADatedTableOfTheMonthInDbase3LayoutBringsNoM16Warning()
        {
            // drs.ini asks for dBASE III (recedn_format_dbase3, 1 when absent); the table of 2026/10 is so
            Table("khhd2610.dbf", "KANJA N 8,PAPERID N 3,HOHDL N 3,SIMONTH N 5,SEMONTH N 5,KIKAN N 1", "khhd2610.ndx", "KANJA PAPERID HOHDL SIMONTH");
            UCYoushiList fdmo = Open(0);
            Click(fdmo, "btnShiwake");

            Assert.Empty(Messages);
        }

        [Fact]
        public void ErrorCheckListsTheFileOfTheFolderWrittenToAndChecksIt()
        {
            UCYoushiList fdmo = Open(0);
            WriteShahoFile(fdmo, @"\drs\win3\uke");
            // No UKEPathShaho is set, so "A:" is proposed. The next assert shows the folder used
            // is then saved to position.ini.
            Assert.Equal("A:", proposed);
            Assert.Contains(@"UKEPathShaho=\drs\win3\uke", File.ReadAllText(Path.Combine(exeDir, "position.ini"), sjis));

            List<string> listed = null;
            string result = null;
            Exception emptyBox = null;
            dialogs["FormErrorCheck"] = f => {
                ComboBox files = Find<ComboBox>(f, "cbUkeFileName");
                listed = files.Items.Cast<string>().ToList();
                // An empty file name is tried first. It must show one message box and throw
                // nothing.
                files.Text = "";
                emptyBox = Record.Exception(() => Click(f, "btnErrorCheck"));
                files.Text = listed[0];
                // The checker is a plain Form, so it is registered here, after the check dialog is
                // open and just before the click that shows it.
                dialogs["Form"] = checker => {
                    result = string.Join(" ", checker.Controls.OfType<Label>().Select(l => l.Text));
                    checker.Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<Button>().Single(b => b.Text == "OK").PerformClick();
                };
                Click(f, "btnErrorCheck");
            };
            Menu("miErrorCheck");

            Assert.Equal(new[] { "RECEIPTC.UKE" }, listed.Select(Path.GetFileName).ToArray());
            Assert.Null(emptyBox);
            // The only message is the one for the empty name, so the real check raised none.
            Assert.Equal(new[] { "ファイルが存在しません" }, Messages);
            Assert.EndsWith("エラーはありません。", result);
        }

        [Fact]
        public void AClaimBilledInAnotherMonthIsNamedAndLeftOutOfTheFile()
        {
            // 1001's claim of 2026/10 is carried to claim month 2026/12 (月送り) and calculated so.
            UCYoushiList fdmo = Open(0);
            Click(fdmo, "btnShiwake");
            // Every kind is unchecked, so the sort alone leaves nothing selected before the row is
            // added.
            Select(fdmo);
            DataGridView kobetu = Find<DataGridView>(fdmo.ucKanjaKobetu, "dgvKanja");
            // The row added in 患者個別 carries 1001's claim to claim month 2026/12 as 月送り.
            DataGridViewRow row = kobetu.Rows[kobetu.Rows.Add()];
            row.Cells["colMethod"].Value = "月送り";
            row.Cells["colSeikyu"].Value = "2026/12";
            row.Cells["colPidnum"].Value = "1001";
            Application.DoEvents();
            Click(fdmo, "btnStartCalc");
            Select(fdmo, "社保");
            string status = null;
            dialogs["FormOutRecdn"] = f => {
                Find<TextBox>(f, "tbFolder").Text = @"\drs\win3\uke";
                Click(f, "btnOutput");
                status = Find<Label>(f, "labelStatus").Text;
                Click(f, "btnClose");
            };
            Click(fdmo, "btnFDMOFukusha");

            // The message names the patient that was left out, as "1001 山田太郎" below the
            // explanation.
            Assert.Contains("請求年月が異なるため、電算出力されません。請求年月を変更してから出力してください。" + Environment.NewLine + "1001 山田太郎", Messages);
            Assert.Equal("電算ファイルに出力するレセプトがありませんでした。", status);
        }

        [Fact]
        public void MakeFDWritesTheFileOfTheChosenKindFromTheCalculatedClaims()
        {
            UCYoushiList fdmo = Open(0);
            Click(fdmo, "btnShiwake");
            Select(fdmo, "国保・後期高齢");
            Click(fdmo, "btnStartCalc");
            string month = null;
            dialogs["FormMakeFD"] = f => {
                month = Find<TextBox>(f, "tbYear").Text + "/" + Find<TextBox>(f, "tbMonth").Text;
                Find<ComboBox>(f, "cbKind").SelectedItem = "国保・後期高齢";
                // FormOutRecdn is registered inside FormMakeFD's handler, before btnNext opens it.
                dialogs["FormOutRecdn"] = o => {
                    Find<TextBox>(o, "tbFolder").Text = @"\drs\win3\uke";
                    Click(o, "btnOutput");
                    Click(o, "btnClose");
                };
                Click(f, "btnNext");
                Click(f, "btnClose");
            };
            Menu("miMakeFD");

            Assert.Equal("2026/11", month);
            string[] lines = Uke(Path.Combine(Win3, "uke", "RECEIPTC.UKE"));
            // IR's second field is 2 for the 国保・後期高齢 file, where the 社保 file in the first test has
            // 1.
            Assert.Equal("IR,2,13,1,1312345,,,50811,00,", lines[0]);
            Assert.StartsWith("RE,1,1112,50810,鈴木花子,", lines[1]);
            Assert.Equal("HO,138016,,,1,500,,,,,,,,,", lines[2]);
            Assert.Equal("GO,1,500,99", lines[3]);
        }

        [Fact]
        public void DpcDataRunsGetusbWithItsSwitchAndWritesTheEfFileOfTheMonth()
        {
            // 1003 佐藤花子 社保家族, on an even paper (4), a visit on the 9th
            AddRows("person.dbf", "PIDNUM 1003,PNAME \"佐藤花子\"");
            AddRows("hokname.dbf", "PIDNUM 1003,HO_HDL 1,HO_NO \"06130013\",HO_SHURUI 3,HO_KAISHI 0x000000,HO_SHUURYO 0x000000");
            AddRows("comeh.dbf", Visit(1003, 9, 640));
            // Only the window is needed, because the DPC data dialog is opened from the menu.
            Open(0);
            foreach (string ef in new[] { "EFg", "EFn" })
            {
                string status = null;
                dialogs["FormDPCData"] = f => {
                    Find<RadioButton>(f, ef == "EFg" ? "rbGairai" : "rbNyuin").Checked = true;
                    Find<TextBox>(f, "tbFolder").Text = @"\drs\win3\uke";
                    Click(f, "btnStart");
                    status = Find<Label>(f, "labelStatus").Text;
                    Click(f, "btnClose");
                };
                Menu("miDPCData");

                // 入院: the first visit of the month as the day of admission, and the 入院 mark at the end
                Func<string, string, string> line = (admitted, text) => string.Format(text, ef == "EFn" ? admitted : "00000000", ef == "EFn" ? 1 : 0);
                // There is one row per visit: 1001 has two and the others one each. 1003, 社保家族,
                // shows 1116 where the others show 1112.
                Assert.Equal(new[] {
                    line("20261005", "131312345,0000001001,00000000,{0},,1,0,,,,,,,288,0,288,,288,0,0,1,06130013,1112,20261005,,,,,,{1},"),
                    line("20261005", "131312345,0000001001,00000000,{0},,2,0,,,,,,,73,0,73,,73,0,0,1,06130013,1112,20261012,,,,,,{1},"),
                    line("20261007", "131312345,0000001002,00000000,{0},,1,0,,,,,,,500,0,500,,500,0,0,1,138016,1112,20261007,,,,,,{1},"),
                    line("20261009", "131312345,0000001003,00000000,{0},,1,0,,,,,,,640,0,640,,640,0,0,1,06130013,1116,20261009,,,,,,{1},") },
                    Uke(Path.Combine(Win3, "uke", ef + "_131312345_2610.txt")));
                // The status counts 3件 while the file holds four rows.
                Assert.Equal(@"終了： 3件のデータをファイル「\drs\win3\uke\" + ef + "_131312345_2610.txt」に出力しました。", status);
            }
            // The folder used for the DPC data is saved to position.ini.
            Assert.Contains(@"DPCDataPath=\drs\win3\uke", File.ReadAllText(Path.Combine(exeDir, "position.ini"), sjis));
        }

        [Fact]
        public void NaiyouHyoujiOpensRecdnsClaimFileDump()
        {
            Open(0);
            Menu("miNaiyouHyouji");

            // Exactly one visible RECDN2KH.FDdump form must be open.
            Assert.Single(Application.OpenForms.Cast<Form>(), f => f.GetType().FullName == "RECDN2KH.FDdump" && f.Visible);
        }

        /// <summary>A returned-claim file (as RECDN2KH's import reads it) with one claim of each patient.</summary>
        void WriteHenFile()
        {
            // The file holds two returned claims, 1001 with reason A1 and 1002 with reason B2. Its
            // GO total, 861, is 361 + 500.
            File.WriteAllLines(Path.Combine(Win3, "RECEIPTC.HEN"), new[] {
                "HI,1,50812,3",
                "RE,1,1112,50811,山田太郎,1,3450101,,,,,,,1001,,,,,,42004,0101,",
                "HO,06130013,,3",
                "1,1,1,HR,,,,,A1,資格喪失後の受診,,,0000000001",
                "1,1,2,RC,資格喪失後の受診",
                "RE,2,1112,50811,鈴木花子,2,3450101,,,,,,,1002,,,,,,42004,0101,",
                "HO,138016,,3",
                "1,1,1,HR,,,,,B2,保険者番号誤り,,,0000000002",
                "1,1,2,RC,保険者番号誤り",
                "GO,2,861,99" }, sjis);
            // position.ini is rewritten so that HenreiFilePath points at the file just written,
            // which the read button loads.
            File.WriteAllText(Path.Combine(exeDir, "position.ini"), "[GetuGamen]\r\nGetuGamenPrintRecept=0\r\nHenreiFilePath=/drs/win3/RECEIPTC.HEN\r\n");
        }

        List<string> HenreiRows()
        {
            // Each grid row becomes its cell values joined by spaces, in column order, as the
            // asserts spell them.
            return Find<DataGridView>(window, "dgvHenrei").Rows.Cast<DataGridViewRow>()
                .Select(r => string.Join(" ", r.Cells.Cast<DataGridViewCell>().Select(c => Convert.ToString(c.Value)))).ToList();
        }

        [Fact]
        public void ReadingAReturnedClaimFileListsItsClaimsInTheHenreiTab()
        {
            WriteHenFile();
            Open(1);
            // The tab is empty until the file is read.
            Assert.Empty(HenreiRows());

            // The button's name, bthHenrei, is used as the window declares it.
            Click(window, "bthHenrei");

            Assert.Equal(new[] {
                "未請求 山田太郎 1001 2026年12月 2026年11月 06130013 A1(資格喪失後の受診)",
                "未請求 鈴木花子 1002 2026年12月 2026年11月 138016 B2(保険者番号誤り)" }, HenreiRows());
        }

        [Fact]
        public void DeletingASelectedReturnedClaimRemovesItFromTheTabAndTheTables()
        {
            WriteHenFile();
            Open(1);
            Click(window, "bthHenrei");
            DataGridView grid = Find<DataGridView>(window, "dgvHenrei");
            grid.ClearSelection();
            // Only the first row, 1001's claim, is selected.
            grid.Rows[0].Selected = true;

            Click(window, "btnDelete");

            // Answer confirmed the delete question, and it was the only message box shown.
            Assert.Equal(new[] { "選択した行のデータを削除します。よろしいですか？" }, Messages);
            Assert.Equal(new[] { "未請求 鈴木花子 1002 2026年12月 2026年11月 138016 B2(保険者番号誤り)" }, HenreiRows());
            // Leaving and re-entering the tab reloads the list, so the single remaining row shows
            // the claim was also deleted from the tables and not just from the grid.
            Find<TabControl>(window, "tabMain").SelectedIndex = 0;
            Find<TabControl>(window, "tabMain").SelectedIndex = 1;
            Assert.Single(HenreiRows());
        }
    }
}
