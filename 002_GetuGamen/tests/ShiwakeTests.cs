/*
 * Each test builds a private DRS folder and month tables in the constructor, then drives
 * GetuGamen's window as a user would. Open picks a tab and the claim month, and Click and Menu
 * press controls and pump messages. A Windows Forms timer answers the modal forms that those
 * presses open. A handler for a dialog goes into dialogs before the press that shows it, because
 * the press does not return until the dialog closes. Results are read back from the paper grid,
 * seisan.dbf, gout.txt and files beside the test assembly. The current directory, the ini files
 * beside the assembly and GetuMain's static fields are process-wide state that the constructor
 * resets and Dispose restores.
 */
using System;
using System.Collections.Generic;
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
    /// 用紙仕分け, レセプト計算 and the screens around them, from GetuGamen's window, in a DRS folder of the test's
    /// own: the settings that 002 ships, the sorter and calculation engine (hnmai832.exe, getusb.exe) where
    /// GetuGamen starts them, and the month's tables made through the pantb stand-in: person.dbf, hokname.dbf (the
    /// insurances) and comeh.dbf (the visits) of two patients of 2026/10: 1001 社保本人 (paper 3), two visits of
    /// doctor 1 and 361 points; 1002 国保 (paper 7), one visit of doctor 2 and 500 points. The lists are asked
    /// for claim month 2026/11. Output goes to files (position.ini GetuGamenPrintRecept=0: gout.txt). Dialogs are
    /// answered by a timer; the message boxes' texts are kept in Messages.
    /// </summary>
    public class ShiwakeTests : IDisposable
    {
        readonly string oldDir = Directory.GetCurrentDirectory();
        /// <summary>
        /// Named with a new GUID, so each test object gets a folder of its own.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "getugamen-shiwake-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// drs.ini and position.ini are written, checked and deleted in this folder beside the
        /// assembly, not in dir.
        /// </summary>
        readonly string exeDir = Path.GetDirectoryName(typeof(GetuMain).Assembly.Location);
        /// <summary>
        /// This Windows Forms timer ticks on the UI thread inside whatever message loop is running,
        /// including the loop of a modal dialog or message box. That is what lets Answer close them
        /// while a Click is still waiting.
        /// </summary>
        readonly Timer answerer = new Timer();
        readonly List<string> Messages = new List<string>();
        /// <summary>
        /// Compared by name with the button texts of each message box; a test sets it before the
        /// action that shows the box.
        /// </summary>
        DialogResult messageAnswer = DialogResult.Yes;
        /// <summary>
        /// Keyed by the form's type name; each handler answers a single showing and is then
        /// removed.
        /// </summary>
        readonly Dictionary<string, Action<Form>> dialogs = new Dictionary<string, Action<Form>>();
        /// <summary>
        /// Set by Open and kept so that Dispose can dispose it.
        /// </summary>
        GetuMain window;

        public ShiwakeTests()
        {
            // The settings of win3 are copied flat into the folder, then the two programs and the
            // Pantb library are copied beside them.
            Directory.CreateDirectory(dir);
            foreach (string file in Directory.GetFiles(Path.Combine(exeDir, "win3")))
                File.Copy(file, Path.Combine(dir, Path.GetFileName(file)));
            foreach (string file in new[] { "hnmai832.exe", "getusb.exe", "Pantb.dll" })
                File.Copy(Path.Combine(exeDir, file), Path.Combine(dir, file));
            // From here on, relative names such as person.dbf, seisan.dbf, plist.txt and gout.txt
            // resolve in the test folder, and Table below relies on this.
            Directory.SetCurrentDirectory(dir);
            // Removes ini files that an earlier test may have left beside the assembly, such as a
            // drs.ini holding JoukenModeDoctor=1.
            DeleteIniFiles();
            File.WriteAllText(Path.Combine(exeDir, "position.ini"), "[GetuGamen]\r\nGetuGamenPrintRecept=0\r\n");
            // Clears the static instance field of both classes by reflection, so that an object
            // cached while an earlier test ran is not reused.
            foreach (string singleton in new[] { "GetuGamen.DrsIni", "GetuGamen.FileTable" })
                typeof(GetuMain).Assembly.GetType(singleton).GetField("instance", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
            // Fresh print conditions, since one test narrows them through miJouken.
            typeof(GetuMain).GetField("_ij", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, new InsatsuJouken());

            // The key string lists the index fields: hokname is keyed by PIDNUM and HO_HDL, and
            // comeh by PIDNUM and CVISIT.
            Table("person.dbf", "PIDNUM I 3,PNAME C 40", "pidnum.ndx", "PIDNUM",
                "PIDNUM 1001,PNAME \"山田太郎\"", "PIDNUM 1002,PNAME \"鈴木花子\"");
            Table("hokname.dbf", "PIDNUM I 3,HO_HDL I 1,HO_NO C 8,HO_SHURUI I 2,HO_KAISHI B 3,HO_SHUURYO B 3", "hokname.ndx", "PIDNUM HO_HDL",
                "PIDNUM 1001,HO_HDL 1,HO_NO \"06130013\",HO_SHURUI 2,HO_KAISHI 0x000000,HO_SHUURYO 0x000000",
                "PIDNUM 1002,HO_HDL 1,HO_NO \"138016\",HO_SHURUI 220,HO_KAISHI 0x000000,HO_SHUURYO 0x000000");
            // 1001's two visits total 288 + 73 = 361 points; 1002's single visit has 500.
            Table("comeh.dbf", "PIDNUM I 3,CVISIT I 3,TENSU I 4,DOCTOR I 2,BYOUTOU I 2,SHINRYOKA I 2", "cnum.ndx", "PIDNUM CVISIT",
                Visit(1001, 2026, 10, 5, 288, 1), Visit(1001, 2026, 10, 12, 73, 1), Visit(1002, 2026, 10, 7, 500, 2));

            // Every 100 ms, Answer looks over the open forms.
            answerer.Interval = 100;
            answerer.Tick += Answer;
            answerer.Start();
        }

        public void Dispose()
        {
            // The timer is stopped first, so that Answer does not touch forms while they are being
            // disposed.
            answerer.Stop();
            if (window != null)
                window.Dispose();
            // Copied to a list because disposing a form removes it from OpenForms.
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                f.Dispose();
            // The current directory is moved out before the folder is deleted, since Windows
            // cannot remove a directory that is some process's current directory.
            Directory.SetCurrentDirectory(oldDir);
            Directory.Delete(dir, true);
            // Removed again because the ini files written during the test sit outside the deleted
            // folder.
            DeleteIniFiles();
        }

        void DeleteIniFiles()
        {
            // File.Delete raises no error for a file that does not exist, so this also runs before
            // any ini has been written.
            File.Delete(Path.Combine(exeDir, "drs.ini"));
            File.Delete(Path.Combine(exeDir, "position.ini"));
        }

        /// <summary>Adds rows to a table, made with its index when it is not there yet.</summary>
        static void Table(string dbf, string layout, string ndx, string keys, params string[] rows)
        {
            PantbObject db = new PantbObject();
            // The layout and index are used only when the table is first made; adding rows to an
            // existing table, as one test does with nulls, skips them.
            if (!File.Exists(dbf))
            {
                db.CreateTable(dbf, layout);
                db.OpenDB(dbf, "");
                db.CreateIndex(ndx, keys);
            }
            else
                db.OpenDB(dbf, "");
            foreach (string row in rows)
            {
                db.Add();
                db.SetFields(row);
                db.StoreToDB(0);
            }
            db.CloseDB();
        }

        static string Visit(int pidnum, int year, int month, int day, int points, int doctor)
        {
            // The month counted from 1985/01 is multiplied by 256, and the day times 8 is added.
            // For example, 2026/10/05 gives (41 * 12 + 9) * 256 + 5 * 8 = 128296. Day 31 gives
            // 248, so the day always stays in the low 8 bits.
            int cvisit = ((year - 1985) * 12 + month - 1) * 256 + day * 8;
            return string.Format("PIDNUM {0},CVISIT {1},TENSU {2},DOCTOR {3}", pidnum, cvisit, points, doctor);
        }

        void Answer(object sender, EventArgs e)
        {
            // A copy of OpenForms is taken, as clicking a button can close a form during the loop.
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
            {
                // Forms that are made but not yet shown, or are hidden, are left for a later tick.
                if (!f.Visible)
                    continue;
                string type = f.GetType().Name;
                if (type == "MessageBoxForm")
                {
                    // The text is read from the message box form's private field before the box is
                    // closed, so Messages keeps the boxes in the order they appeared.
                    Messages.Add((string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f));
                    // The button whose text contains messageAnswer's name is pressed; when no text
                    // matches, the first button is pressed.
                    List<Button> buttons = f.Controls.OfType<Button>().ToList();
                    (buttons.FirstOrDefault(b => b.Text.Contains(messageAnswer.ToString())) ?? buttons.First()).PerformClick();
                }
                else if (dialogs.ContainsKey(type))
                {
                    Action<Form> answer = dialogs[type];
                    // Removed before the handler runs, because the form stays visible while its
                    // handler presses buttons. A nested tick during that press would otherwise
                    // answer the same form again.
                    dialogs.Remove(type);
                    answer(f);
                }
            }
        }

        static T Find<T>(Control parent, string name) where T : Control
        {
            // Searches all nested controls and takes the first match by name; it throws when there
            // is none.
            return (T)parent.Controls.Find(name, true)[0];
        }

        static void Click(Control parent, string button)
        {
            Find<Button>(parent, button).PerformClick();
            // Lets the messages that the click posted run before the test reads the screen.
            Application.DoEvents();
        }

        /// <summary>
        /// Menu items are private fields of GetuMain, reached by reflection and clicked as a user
        /// would click them.
        /// </summary>
        void Menu(string item)
        {
            ((ToolStripMenuItem)typeof(GetuMain).GetField(item, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(window)).PerformClick();
            Application.DoEvents();
        }

        /// <summary>The window with the paper list of the tab asked for (0 レセ電, 2 紙) on claim month 2026/11.</summary>
        UCYoushiList Open(int tab)
        {
            // No command-line arguments.
            window = new GetuMain(new string[0]);
            window.Show();
            // The tab is chosen before the list is looked up; 0 gives ucFDMO, and any other number
            // gives ucKami.
            Find<TabControl>(window, "tabMain").SelectedIndex = tab;
            UCYoushiList list = Find<UCYoushiList>(window, tab == 0 ? "ucFDMO" : "ucKami");
            Find<TextBox>(list, "tbYear").Text = "2026";
            Find<TextBox>(list, "tbMonth").Text = "11";
            // Lets the list react to the typed year and month.
            Application.DoEvents();
            return list;
        }

        /// <summary>The paper list's rows: name, レセプト件数, 計算済み件数, 要再計算件数, 未計算件数.</summary>
        static List<string[]> Rows(UCYoushiList list)
        {
            // Cell 0 holds the check box that Select sets, so the texts start at cell 1; an empty
            // cell becomes "".
            return Find<DataGridView>(list, "dgvInput").Rows.Cast<DataGridViewRow>()
                .Select(r => new[] { 1, 2, 3, 4, 5 }.Select(c => Convert.ToString(r.Cells[c].Value)).ToArray()).ToList();
        }

        static void Select(UCYoushiList list, params string[] papers)
        {
            // Every row is set: listed papers are ticked and the rest cleared, so Select(list)
            // with no names clears them all.
            foreach (DataGridViewRow row in Find<DataGridView>(list, "dgvInput").Rows)
                row.Cells[0].Value = papers.Contains(Convert.ToString(row.Cells[1].Value));
        }

        static List<string> Seisan()
        {
            PantbObject db = new PantbObject();
            List<string> rows = new List<string>();
            // A table that can't be opened, such as one that was never made, gives an empty list.
            if (db.OpenDB("seisan.dbf", "") != 0)
                return rows;
            // Rows come in batches: Select(1) gives the first count and Select(2) each next one,
            // until the count is 0. Each batch is read from its top.
            for (int n = db.Select(1); n > 0; n = db.Select(2))
            {
                db.MoveTop();
                for (int i = 0; i < n; i++, db.MoveNext())
                    rows.Add(db.GetFields());
            }
            db.CloseDB();
            return rows;
        }

        static string Field(string fields, string name)
        {
            // Looks up one named field in a row string as GetFields returns it.
            return PantbObject.GetFieldValue(name, fields);
        }

        static string Output()
        {
            // Read with Encoding.Default, the encoding used for the other text files checked here.
            return File.ReadAllText("gout.txt", Encoding.Default);
        }

        [Fact]
        public void OkSortsTheMonthOntoItsPapersWithTheirCounts()
        {
            UCYoushiList kami = Open(2);
            // Sorting alone files each patient on a paper as uncalculated.
            Click(kami, "btnShiwake");

            Assert.Equal(new[] {
                new[] { "３単独本人", "1", "0", "0", "1" },
                new[] { "７国保", "1", "0", "0", "1" } }, Rows(kami));
            // One line per patient with its paper: 3 for 1001 and 7 for 1002.
            Assert.Equal(new[] { "1001,3,0,通常,1,0,0", "1002,7,0,通常,1,0,0" }, File.ReadAllLines("plist.txt", Encoding.Default));
            Assert.Contains("[maisuu]", File.ReadAllText("getu.tmp", Encoding.Default));
        }

        [Fact]
        public void CalculationRunsGetusbOnTheChosenPapersAndReadsTheCountsBack()
        {
            UCYoushiList kami = Open(2);
            Click(kami, "btnShiwake");
            // Only paper 3 is ticked, so 1002 on paper 7 stays uncalculated and out of the output.
            Select(kami, "３単独本人");
            Click(kami, "btnStartCalc");

            Assert.Equal(new[] {
                new[] { "３単独本人", "1", "1", "0", "0" },
                new[] { "７国保", "1", "0", "0", "1" } }, Rows(kami));
            // Line endings are normalised so the check holds for both CRLF and LF files; the
            // paperid section names paper 3 alone.
            Assert.EndsWith("[paperid]\n3\n", File.ReadAllText("getu.tmp", Encoding.Default).Replace("\r\n", "\n"));
            string seisan = Seisan().Single();
            Assert.Equal("1001", Field(seisan, "SE_PIDNUM"));
            // 288 + 73, from the two October visits of 1001.
            Assert.Equal("361", Field(seisan, "SE_HOTEN"));
            Assert.Contains("患者番号 1001  氏名 山田太郎", Output());
            Assert.DoesNotContain("1002", Output());
            Assert.Empty(Messages);
        }

        [Fact]
        public void JoukenShiteiNarrowsTheCalculationToThePatientsOfTheDoctor()
        {
            UCYoushiList fdmo = Open(0);
            Click(fdmo, "btnShiwake");
            // Registered before the button is pressed, because the click waits until this handler
            // has pressed OK.
            dialogs["FormJoukenShitei"] = f => {
                Find<CheckBox>(f, "cbDoctor").Checked = true;
                Find<TextBox>(f, "tbDoctor").Text = "2";
                Find<Button>(f, "btnOK").PerformClick();
            };
            // Doctor 2 is 1002's doctor, while 1001's visits are with doctor 1.
            Click(fdmo, "btnJyoukenShitei");
            Click(fdmo, "btnStartCalc");

            // Both kinds were selected; the doctor's patient 1002 alone was calculated, as an electronic claim.
            Assert.Equal(new[] {
                new[] { "国保・後期高齢", "1", "1", "0", "0" },
                new[] { "社保", "1", "0", "0", "1" } }, Rows(fdmo));
            Assert.Equal("1002", Field(Seisan().Single(), "SE_PIDNUM"));
            // The chosen condition is written to drs.ini beside the assembly.
            Assert.Contains("JoukenModeDoctor=1", File.ReadAllText(Path.Combine(exeDir, "drs.ini")));
        }

        [Fact]
        public void WithoutSaihakkouOnlyClaimsChangedSinceTheirCalculationAreCalculatedAgain()
        {
            UCYoushiList kami = Open(2);
            Click(kami, "btnShiwake");
            Click(kami, "btnStartCalc");
            // The first run calculates both claims, giving one seisan row each.
            Assert.Equal(2, Seisan().Count);

            // 1002's receipt is marked changed (SE_SYUBETU 0x200 cleared), as the input programs do.
            PantbObject db = new PantbObject();
            db.OpenDB("seisan.dbf", "seisan.ndx");
            // The key is PIDNUM as 3 bytes; 1002 becomes 0x0003ea.
            db.SetKeyValueAndKeyLength(string.Format("0x{0:x6}", 1002), 3);
            db.Select(1);
            db.SetFields("SE_SYUBETU 0x0800");
            db.StoreToDB(1);
            db.CloseDB();
            // The re-sort reads seisan.dbf again, and paper 7 now counts 1002 under 要再計算件数.
            Menu("miSaiShiwake");
            Assert.Equal("1", Rows(kami)[1][3]);

            // With reissue off, 1001's unchanged claim is skipped.
            Find<CheckBox>(kami, "cbSaihakkou").Checked = false;
            Select(kami, "３単独本人", "７国保");
            Click(kami, "btnStartCalc");

            Assert.DoesNotContain("1001", Output());
            Assert.Contains("患者番号 1002  氏名 鈴木花子", Output());
            Assert.Equal(new[] {
                new[] { "３単独本人", "1", "1", "0", "0" },
                new[] { "７国保", "1", "1", "0", "0" } }, Rows(kami));
        }

        [Fact]
        public void KariReceptOnlyPrintsAndLeavesTheClaimsUncalculated()
        {
            UCYoushiList kami = Open(2);
            Click(kami, "btnShiwake");
            // 仮レセプト mode: the run prints only.
            Find<CheckBox>(kami, "cbKarirece").Checked = true;
            Click(kami, "btnStartCalc");

            Assert.Contains("==== 仮レセプト ====", Output());
            Assert.Empty(Seisan());
            // Paper 3's 計算済み件数 stays 0.
            Assert.Equal("0", Rows(kami)[0][2]);
            Assert.EndsWith("仮レセプトモード", window.Text);
        }

        [Fact]
        public void PrintConditionsOfJoukenSetteiLimitThePoints()
        {
            UCYoushiList kami = Open(2);
            Click(kami, "btnShiwake");
            // 1001's 361 points are below 400 and 1002's 500 are not, so only 1002 is calculated.
            dialogs["FormInsatsuJouken"] = f => {
                Find<RadioButton>(f, "rbTensuuIjyou").Checked = true;
                Find<TextBox>(f, "tbTensuu").Text = "400";
                Find<Button>(f, "btnOK").PerformClick();
            };
            Menu("miJouken");
            Click(kami, "btnStartCalc");

            Assert.Equal("1002", Field(Seisan().Single(), "SE_PIDNUM"));
            // These are the 計算済み件数 of paper 3 and paper 7.
            Assert.Equal(new[] { "0", "1" }, Rows(kami).Select(r => r[2]).ToArray());
        }

        [Fact]
        public void AVisitNoInsuranceCoversEndsInTheErrorList()
        {
            // 1001's insurance ends on 2026/10/10: the visit of 10/12 has none.
            PantbObject db = new PantbObject();
            db.OpenDB("hokname.dbf", "");
            // After MoveTop, the first row is 1001's, which was added first.
            db.Select(1);
            db.MoveTop();
            db.SetFields("HO_SHUURYO 0x7E0A0A");
            db.StoreToDB(1);
            db.CloseDB();
            // Answering No leaves the error details unopened, so the test goes on to read
            // getugamen.err.
            messageAnswer = DialogResult.No;

            UCYoushiList kami = Open(2);
            Click(kami, "btnShiwake");
            Click(kami, "btnStartCalc");

            Assert.Equal(new[] { "点数計算処理中にエラーが発生しました。エラー詳細を表示しますか？" }, Messages);
            string[] err = File.ReadAllLines("getugamen.err", Encoding.Default);
            Assert.Contains("getusb.exeが異常終了しました。終了コード：1", err);
            Assert.Contains("患者番号1001 2026年10月12日: 受診日に有効な保険がありません。", err);
            // The visit that the insurance covers is calculated.
            Assert.Contains("診療実日数 1日  点数 288点", Output());
        }

        [Fact]
        public void KanjaKobetuCalculatesATypedTsukiokureClaimAndListsItAfterwards()
        {
            // A September visit is added to the existing table, so the layout and index are passed
            // as null.
            Table("comeh.dbf", null, null, null, Visit(1001, 2026, 9, 20, 120, 1));
            UCYoushiList kami = Open(2);
            Click(kami, "btnShiwake");
            // No paper is ticked, so only the patient typed below is calculated.
            Select(kami);
            DataGridView kobetu = Find<DataGridView>(kami.ucKanjaKobetu, "dgvKanja");
            DataGridViewRow row = kobetu.Rows[kobetu.Rows.Add()];
            row.Cells["colMethod"].Value = "月遅れ";
            row.Cells["colShinryo"].Value = "2026/09";
            row.Cells["colPidnum"].Value = "1001";
            // Lets the grid fill in the name from the patient number.
            Application.DoEvents();
            Assert.Equal("山田太郎", ((string)row.Cells["colPname"].Value).Trim());
            Click(kami, "btnStartCalc");

            string seisan = Seisan().Single();
            // By Visit's month count, 2026/09 is 41 * 12 + 8 = 500. Times 256 that gives 128000,
            // and 255 in the low byte makes 128255.
            Assert.Equal(((2026 - 1985) * 12 + 8) * 256 + 255, int.Parse(Field(seisan, "SE_TO")));
            // A month count of 41 * 12 + 9 is 2026/10, which gives 128511.
            Assert.Equal(((2026 - 1985) * 12 + 9) * 256 + 255, int.Parse(Field(seisan, "SE_SEI9BI")));
            // GetKanjaList(false) lists the claim again after the run, with its paper and
            // calculated flag.
            ReceptElement listed = kami.ucKanjaKobetu.GetKanjaList(false).Single();
            Assert.Equal(ReceptOutMethod.TSUKI_OKURE, listed.Method);
            Assert.Equal(new DRSTsuki(2026, 9), listed.ShinryoTsuki);
            Assert.Equal(3, listed.PaperId);
            Assert.True(listed.KeisanzumiSeisan);
        }

        [Fact]
        public void ATsukiokuriClaimWithNoBillingMonthIsListedAsSeikyuMitei()
        {
            UCYoushiList kami = Open(2);
            Click(kami, "btnShiwake");
            Select(kami);
            DataGridView kobetu = Find<DataGridView>(kami.ucKanjaKobetu, "dgvKanja");
            DataGridViewRow row = kobetu.Rows[kobetu.Rows.Add()];
            // 月送り, with no 診療月 typed.
            row.Cells["colMethod"].Value = "月送り";
            row.Cells["colPidnum"].Value = "1002";
            Application.DoEvents();
            Click(kami, "btnStartCalc");

            Assert.Equal("0", Field(Seisan().Single(), "SE_SEI9BI"));
            // Paper 7 counts it as calculated, carried to a later month.
            Assert.Equal("1(1)", Rows(kami)[1][2]);
            ReceptElement listed = kami.ucKanjaKobetu.GetKanjaList(false).Single();
            Assert.Equal(ReceptOutMethod.TSUKI_OKURI, listed.Method);
            Assert.True(listed.SeikyuTsuki.IsMitei());

            // Opens the list of claims whose billing month is not set.
            Menu("miMitei");
            FormSeikyuMitei mitei = Application.OpenForms.OfType<FormSeikyuMitei>().Single();
            DataGridViewRow shown = Find<DataGridView>(mitei, "dgvList").Rows.Cast<DataGridViewRow>().Single();
            Assert.Equal(new[] { "1002", "鈴木花子", "７国保", "2026/10", "計算済み" }, shown.Cells.Cast<DataGridViewCell>().Take(5).Select(c => c.Value.ToString().Trim()).ToArray());
        }

        [Fact]
        public void APatientListFileAddsItsKnownPatientsPaperByPaper()
        {
            UCYoushiList fdmo = Open(0);
            Click(fdmo, "btnShiwake");
            // The confirmation that the batch opens is a plain Form; its OK button is pressed.
            dialogs["Form"] = f => Find<Button>(f, "btnOK").PerformClick();
            // Both line breaks and commas separate numbers here; 9999 is not in person.dbf.
            fdmo.ucKanjaKobetu.PopupKanjaBatch("1002\r\n9999, 1001\r\n");

            Assert.Equal(new[] { "患者番号9999は見つかりません。" }, Messages);
            // The order follows the file, with 1002 first; 1001's paper 3 and SHAHO come from its
            // insurance.
            Assert.Equal(new[] { "1002 7 KOKUHO_KOUKI", "1001 3 SHAHO" },
                fdmo.ucKanjaKobetu.GetKanjaList(true).Select(re => re.Pidnum + " " + re.PaperId + " " + re.Kind).ToArray());
        }

        [Fact]
        public void ARenkiClaimShowsItsNoticeUntilItsBoxIsTicked()
        {
            UCYoushiList kami = Open(2);
            Click(kami, "btnShiwake");
            Click(kami, "btnStartCalc");
            // 1001's receipt names paper 106 as printed with it (SE_DATA byte 56).
            PantbObject db = new PantbObject();
            db.OpenDB("seisan.dbf", "seisan.ndx");
            db.SetKeyValueAndKeyLength(string.Format("0x{0:x6}", 1001), 3);
            db.Select(1);
            // 112 hex digits make 56 zero bytes, which places 0x6A at byte 56.
            db.SetFields("SE_DATA 0x" + new string('0', 112) + "6A");
            db.StoreToDB(1);
            db.CloseDB();
            // Counts how often the notice is shown across both runs.
            int shown = 0;
            dialogs["FormRenkiMsg"] = f => {
                shown++;
                Find<CheckBox>(f, "cbNoShow").Checked = true;
                Find<Button>(f, "btnOK").PerformClick();
            };
            Find<CheckBox>(kami, "cbSaihakkou").Checked = false;
            // Two runs: the first shows the notice and ticks its box, and the second must not show
            // it.
            for (int run = 0; run < 2; run++)
            {
                Select(kami, "３単独本人", "７国保");
                Click(kami, "btnStartCalc");
            }

            Assert.Equal(1, shown);
            // The ticked box is saved to position.ini beside the assembly.
            Assert.Contains("NoShowRenkiMsg=1", File.ReadAllText(Path.Combine(exeDir, "position.ini")));
        }
    }
}
