/*
 * Tests GetuGamen's menu items, dialogs and the 請求書 and 患者請求書 tabs by driving the real window.
 * Each test builds its tables in a new working folder and sets the paper lists to a claim month.
 * It then runs the screen through reflection on private menu fields, button clicks and tab
 * selection, and reads back the tables, the output text files and the recorded message box texts.
 * The answerer timer runs for the whole test: it clicks every visible message box and runs the
 * one-time answer registered for a dialog's type name. Dispose stops it and disposes every form
 * that is still open before it removes the folder and the ini files.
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
    /// The menu items and tabs of GetuGamen's window beside sorting and calculation: 計算結果削除, 中間ファイルのレコード
    /// 削除, 計算結果削除もれ確認, 様式40, 様式31, ヘルプ, 様式14 and its facility addresses, the 請求書 tabs, the 患者請求書
    /// tab, the script menu and the kaigo question. Each runs in a DRS folder of the test's own with the host stand-ins
    /// (hnmai832.exe, getusb.exe, m16uti32.exe) and the month's tables of two patients of 2026/10: 1001 社保本人 (paper
    /// 3, insurer 06130013), visits on the 5th and 12th, 361 points; 1002 国保 (paper 7, insurer 138016), a visit on
    /// the 7th, 500 points. The lists ask for claim month 2026/11; output goes to gout.txt. Dialogs are answered by a
    /// timer (after it has returned, so that they can open message boxes); message boxes' texts are kept in Messages.
    /// </summary>
    public class ScreensTests : IDisposable
    {
        readonly string oldDir = Directory.GetCurrentDirectory();
        readonly string dir = Path.Combine(Path.GetTempPath(), "getugamen-screens-" + Guid.NewGuid().ToString("N"));
        readonly string exeDir = Path.GetDirectoryName(typeof(GetuMain).Assembly.Location);
        /// <summary>
        /// Started in the constructor, so it is already ticking inside every modal loop that a test
        /// opens.
        /// </summary>
        readonly Timer answerer = new Timer();
        readonly List<string> Messages = new List<string>();
        /// <summary>
        /// Keyed by the dialog's type name; an answer is removed when it is used, so it runs only
        /// once.
        /// </summary>
        readonly Dictionary<string, Action<Form>> dialogs = new Dictionary<string, Action<Form>>();
        /// <summary>
        /// Set by Open, or directly by a test that only builds the window; Dispose disposes it when
        /// it is not null.
        /// </summary>
        GetuMain window;

        public ScreensTests()
        {
            Directory.CreateDirectory(dir);
            foreach (string file in Directory.GetFiles(Path.Combine(exeDir, "win3")))
                File.Copy(file, Path.Combine(dir, Path.GetFileName(file)));
            foreach (string file in new[] { "hnmai832.exe", "getusb.exe", "m16uti32.exe", "Pantb.dll" })
                File.Copy(Path.Combine(exeDir, file), Path.Combine(dir, file));
            Directory.SetCurrentDirectory(dir);
            DeleteIniFiles();
            // Written before any window is created, so every window in this class starts with this
            // setting.
            File.WriteAllText(Path.Combine(exeDir, "position.ini"), "[GetuGamen]\r\nGetuGamenPrintRecept=0\r\n");
            foreach (string singleton in new[] { "GetuGamen.DrsIni", "GetuGamen.FileTable" })
                typeof(GetuMain).Assembly.GetType(singleton).GetField("instance", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
            // A new InsatsuJouken in the private static field, so print settings changed in one
            // test do not carry into the next.
            typeof(GetuMain).GetField("_ij", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, new InsatsuJouken());

            Table("person.dbf", "PIDNUM I 3,PNAME C 40", "pidnum.ndx", "PIDNUM",
                "PIDNUM 1001,PNAME \"山田太郎\"", "PIDNUM 1002,PNAME \"鈴木花子\"");
            Table("hokname.dbf", "PIDNUM I 3,HO_HDL I 1,HO_NO C 8,HO_SHURUI I 2,HO_KAISHI B 3,HO_SHUURYO B 3", "hokname.ndx", "PIDNUM HO_HDL",
                "PIDNUM 1001,HO_HDL 1,HO_NO \"06130013\",HO_SHURUI 2,HO_KAISHI 0x000000,HO_SHUURYO 0x000000",
                "PIDNUM 1002,HO_HDL 1,HO_NO \"138016\",HO_SHURUI 220,HO_KAISHI 0x000000,HO_SHUURYO 0x000000");
            // 1001's two visits add up to 288 + 73 = 361 points, and 1002 has 500.
            Table("comeh.dbf", "PIDNUM I 3,CVISIT I 3,TENSU I 4", "cnum.ndx", "PIDNUM CVISIT",
                Visit(1001, 5, 288), Visit(1001, 12, 73), Visit(1002, 7, 500));

            answerer.Interval = 100;
            answerer.Tick += Answer;
            answerer.Start();
        }

        public void Dispose()
        {
            answerer.Stop();
            // The forms are copied to a list first, because disposing a form removes it from
            // OpenForms.
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                f.Dispose();
            if (window != null)
                window.Dispose();
            Directory.SetCurrentDirectory(oldDir);
            Directory.Delete(dir, true);
            DeleteIniFiles();
        }

        void DeleteIniFiles()
        {
            File.Delete(Path.Combine(exeDir, "drs.ini"));
            File.Delete(Path.Combine(exeDir, "position.ini"));
        }

        void DrsIni(string text)
        {
            // Code page 932 (Shift_JIS) is used so that Japanese values such as menu names are
            // written in the encoding the ini is read in.
            File.WriteAllText(Path.Combine(exeDir, "drs.ini"), text, Encoding.GetEncoding(932));
        }

        /// <summary>
        /// Creates the table, opens it, builds the index over the given keys, then adds, fills and
        /// stores each row before closing, so every row is indexed.
        /// </summary>
        static void Table(string dbf, string layout, string ndx, string keys, params string[] rows)
        {
            PantbObject db = new PantbObject();
            db.CreateTable(dbf, layout);
            db.OpenDB(dbf, "");
            db.CreateIndex(ndx, keys);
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
            // For day 5 the CVISIT value is ((2026 - 1985) * 12 + 9) * 256 + 5 * 8 = 501 * 256 +
            // 40 = 128296; the same 501 is the KEY3 written for rdtko.dbf below.
            return string.Format("PIDNUM {0},CVISIT {1},TENSU {2}", pidnum, ((2026 - 1985) * 12 + 9) * 256 + day * 8, points);
        }

        /// <summary>The live rows of a table.</summary>
        static List<string> Rows(string dbf)
        {
            PantbObject db = new PantbObject();
            List<string> rows = new List<string>();
            // A table that cannot be opened gives an empty list, so a table that was never created
            // reads as having no rows.
            if (db.OpenDB(dbf, "") != 0)
                return rows;
            // Select(1) returns the first batch and Select(2) each following one; each returns how
            // many records the batch holds, and the loop stops at zero.
            for (int n = db.Select(1); n > 0; n = db.Select(2))
            {
                db.MoveTop();
                for (int i = 0; i < n; i++, db.MoveNext())
                    if (!db.GetFields().StartsWith("*"))
                        rows.Add(db.GetFields());
            }
            db.CloseDB();
            return rows;
        }

        static List<string> Values(string dbf, string field)
        {
            // Quotes are trimmed from both ends, so a character value that comes back in quotes
            // compares as plain text.
            return Rows(dbf).Select(r => PantbObject.GetFieldValue(field, r).Trim('"')).ToList();
        }

        void Answer(object sender, EventArgs e)
        {
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
            {
                if (!f.Visible)
                    continue;
                string type = f.GetType().Name;
                if (type == "MessageBoxForm")
                {
                    // The text is read from the private msgbox_text field of the message box form.
                    Messages.Add((string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f));
                    List<Button> buttons = f.Controls.OfType<Button>().ToList();
                    (buttons.FirstOrDefault(b => b.Text.Contains("Yes")) ?? buttons.First()).PerformClick();
                }
                else if (dialogs.ContainsKey(type))
                {
                    Action<Form> answer = dialogs[type];
                    // Removed before the answer is posted, because the dialog is still visible on
                    // the next tick and would be answered twice.
                    dialogs.Remove(type);
                    f.BeginInvoke(answer, f);
                }
            }
        }

        static T Find<T>(Control parent, string name) where T : Control
        {
            // Throws when no control has that name, or when the first match is not of type T.
            return (T)parent.Controls.Find(name, true)[0];
        }

        static void Click(Control parent, string button)
        {
            Find<Button>(parent, button).PerformClick();
            // DoEvents runs what the click posted, including dialogs closed by the answerer.
            Application.DoEvents();
        }

        void Menu(string item)
        {
            ((ToolStripMenuItem)typeof(GetuMain).GetField(item, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(window)).PerformClick();
            Application.DoEvents();
        }

        /// <summary>The window on the tab asked for; the paper lists on claim month 2026/11.</summary>
        void Open(int tab)
        {
            window = new GetuMain(new string[0]);
            // The window is shown before the months are typed in, so the defaults it sets while
            // loading do not overwrite them.
            window.Show();
            foreach (string list in new[] { "ucFDMO", "ucKami" })
            {
                Find<TextBox>(List(list), "tbYear").Text = "2026";
                Find<TextBox>(List(list), "tbMonth").Text = "11";
            }
            Find<TabControl>(window, "tabMain").SelectedIndex = tab;
            Application.DoEvents();
        }

        UCYoushiList List(string name)
        {
            return Find<UCYoushiList>(window, name);
        }

        static void Select(UCYoushiList list, params string[] papers)
        {
            foreach (DataGridViewRow row in Find<DataGridView>(list, "dgvInput").Rows)
                row.Cells[0].Value = papers.Contains(Convert.ToString(row.Cells[1].Value));
        }

        /// <summary>Sorts the paper tab and calculates the papers named (all without names).</summary>
        void Calculate(string listName, params string[] papers)
        {
            UCYoushiList list = List(listName);
            Click(list, "btnShiwake");
            // With no paper names, the ticks that the sort left in place are kept, so every listed
            // paper is calculated.
            if (papers.Length > 0)
                Select(list, papers);
            Click(list, "btnStartCalc");
        }

        static string Output()
        {
            return File.ReadAllText("gout.txt", Encoding.Default);
        }

        [Fact]
        public void KeisanKekkaSakujoRemovesTheSelectedKindsResultsThroughMngRdt()
        {
            // A receipt data row of 1002's month, keyed as DBFExtracter reads them (KEY1, KEY3 the month).
            Table("rdtko.dbf", "KEY1 C 8,KEY3 C 4", "rdtko.ndx", "KEY1", "KEY1 \"    1002\",KEY3 \"" + ((2026 - 1985) * 12 + 9) + "\"");
            Open(0);
            Calculate("ucFDMO");
            Assert.Equal(new[] { "1001", "1002" }, Values("seisan.dbf", "SE_PIDNUM").OrderBy(p => p));
            Assert.Equal(2, Rows("khhd.dbf").Count);

            Select(List("ucFDMO"), "国保・後期高齢");
            // The answerer clicks Yes on the confirmation, so the deletion runs and the completion
            // message follows it.
            Menu("miDelete");

            Assert.Equal(new[] { "選択した用紙、患者の2026年11月請求分の月末計算結果を削除します。よろしいですか？", "月末計算結果削除が完了しました。" }, Messages);
            Assert.Equal(new[] { "1001" }, Values("seisan.dbf", "SE_PIDNUM"));
            Assert.Equal(new[] { "1001" }, Values("khhd.dbf", "KANJA"));
            // Only 1002 was selected, so its seisan and khhd rows and its rdtko row are removed
            // while 1001's results stay.
            Assert.Empty(Rows("rdtko.dbf"));
        }

        [Fact]
        public void DeleteKhmsKeepsTheRecordsFromTheClaimMonthOnAndRemakesTheIndexes()
        {
            string layout = "KANJA I 4,PAPERID I 4,HOHDL I 4,SEMONTH I 4,SIMONTH I 4";
            string[] rows = { "KANJA 1001,PAPERID 3,HOHDL 1,SEMONTH 50809,SIMONTH 50808", "KANJA 1001,PAPERID 3,HOHDL 1,SEMONTH 50811,SIMONTH 50810",
                              "KANJA 1002,PAPERID 7,HOHDL 1,SEMONTH 4,SIMONTH 50810" };
            Open(0);
            Table("khhd.dbf", layout, "khhd.ndx", "KANJA PAPERID HOHDL SIMONTH", rows);
            // (made after the window opens: a khms.dbf at its start brings up the notices about the claim month)
            Table("khms.dbf", layout + ",RECORD C 20", "khms.ndx", "KANJA PAPERID HOHDL SIMONTH", rows.Select(r => r + ",RECORD \"SI\"").ToArray());
            Menu("miDeleteKhms");
            FormDeleteKhms form = Application.OpenForms.OfType<FormDeleteKhms>().Single();
            Find<TextBox>(form, "tbYear").Text = "2026";
            Find<TextBox>(form, "tbMonth").Text = "10";
            // With 2026/10 typed in, the row with SEMONTH 50809 is removed from both tables and
            // the rows with 50811 and 4 stay, while bakkhhd.dbf gets all three original rows.
            Click(form, "btnDelete");

            Assert.Equal("レセプト電算中間ファイルのレコードを削除しました。", Messages.Last());
            Assert.Equal(new[] { "50811", "4" }, Values("khhd.dbf", "SEMONTH"));
            Assert.Equal(new[] { "50811", "4" }, Values("khms.dbf", "SEMONTH"));
            Assert.Equal(3, Rows("bakkhhd.dbf").Count);
            // The M16 header table gets its SEMONTH index too; it finds the claim month's record.
            PantbObject db = new PantbObject();
            Assert.Equal(0, db.OpenDB("khhd.dbf", "khhd2.ndx"));
            // 50811 is 0xc67b, so the key passed is "0x0000c67b", four bytes long.
            db.SetKeyValueAndKeyLength(string.Format("0x{0:x8}", 50811), 4);
            Assert.Equal(1, db.Select(1));
            db.CloseDB();
            // The dialog's grid lists each table with its remaining row count of 2.
            Assert.Equal(new[] { "khhd.dbf", "2", "khms.dbf", "2" },
                Find<DataGridView>(form, "dgvTables").Rows.Cast<DataGridViewRow>().SelectMany(r => new[] { r.Cells[0].Value.ToString(), r.Cells[1].Value.ToString() }));
        }

        [Fact]
        public void CheckDeletedListsPaperOnlyResultsAndDeletesTheTickedOnes()
        {
            Open(2);
            Calculate("ucKami");
            Find<TabControl>(window, "tabMain").SelectedIndex = 0;
            // Both patients get a paper result, but only the 国保・後期高齢 paper, 1002's, is also
            // calculated on the レセ電 tab.
            Calculate("ucFDMO", "国保・後期高齢");
            DataGridView papers = Find<DataGridView>(List("ucFDMO"), "dgvInput");
            // Before deletion, the sixth cell of the second paper row reads "1(1)".
            Assert.Equal("1(1)", papers.Rows[1].Cells[5].Value.ToString());
            List<string[]> listed = null;
            dialogs["FormCheckDeleted"] = f => {
                DataGridView grid = Find<DataGridView>(f, "dgvList");
                // Keeps cells 1 to 4 of each row, trimmed, skipping the tick box in cell 0; then
                // only the first row is ticked and deleted.
                listed = grid.Rows.Cast<DataGridViewRow>().Select(r => r.Cells.Cast<DataGridViewCell>().Skip(1).Take(4).Select(c => c.Value.ToString().Trim()).ToArray()).ToList();
                grid.Rows[0].Cells[0].Value = true;
                Click(f, "btnDelete");
                Click(f, "btnClose");
            };
            Menu("miCheckDeleted");

            // 1001 was calculated as a paper claim only; 1002 has its electronic result too.
            Assert.Equal(new[] { new[] { "1001", "山田太郎", "３単独本人", "06130013" } }, listed);
            Assert.Equal(new[] { "1002" }, Values("seisan.dbf", "SE_PIDNUM"));
            // Deleted: the list is sorted again, and 社保 (1001) has no paper-only result any more.
            Assert.Equal("1", papers.Rows[1].Cells[5].Value.ToString());
        }

        [Fact]
        public void Youshiki40ListsThePatientsCalculatedInTheMonth()
        {
            Open(2);
            Calculate("ucKami");
            // Prints and then closes, so the menu handler returns and the output can be read.
            dialogs["FormPrintKouseishinH28"] = f => { Click(f, "btnPrint"); Click(f, "btnClose"); };
            Menu("miPrint40");

            Assert.Equal(new[] {
                "==== 様式40 向精神薬多剤投与に係る報告書（平成28年4月から） ====",
                "対象期間 2026年10月～2026年10月診療分",
                "患者番号 1001  山田太郎  2026年10月 361点",
                "患者番号 1002  鈴木花子  2026年10月 500点",
                "対象患者 2名", "" }, File.ReadAllLines("gout.txt", Encoding.Default));
            // sumopt.txt also gets a line "40" for this report.
            Assert.Contains("40", File.ReadAllLines("sumopt.txt"));
        }

        [Fact]
        public void Youshiki40BeforeApril2016IsTheYearlyReportOfTheEarlierRules()
        {
            Open(2);
            Find<TextBox>(List("ucKami"), "tbYear").Text = "2016";
            // A claim month of 2016/3 opens FormPrintKouseishin2 instead of
            // FormPrintKouseishinH28, and the period becomes the whole of 2016.
            Find<TextBox>(List("ucKami"), "tbMonth").Text = "3";
            dialogs["FormPrintKouseishin2"] = f => { Click(f, "btnPrint"); Click(f, "btnClose"); };
            Menu("miPrint40");

            Assert.Equal("==== 様式40 向精神薬多剤投与に係る報告書（平成28年3月まで） ====", File.ReadAllLines("gout.txt", Encoding.Default)[0]);
            Assert.Equal("対象期間 2016年1月～2016年12月診療分", File.ReadAllLines("gout.txt", Encoding.Default)[1]);
        }

        [Fact]
        public void Youshiki31ListsThePatientsCalculatedInTheMonth()
        {
            Open(2);
            // Only ３単独本人 is calculated, so 1001 is the only patient in the report.
            Calculate("ucKami", "３単独本人");
            dialogs["FormPrintSeishinDayCare"] = f => { Click(f, "btnPrint"); Click(f, "btnClose"); };
            Menu("miPrint31");

            Assert.Equal(new[] { "==== 様式31 精神科デイ・ケア等の実施状況 ====", "対象期間 2026年10月～2026年10月診療分",
                "患者番号 1001  山田太郎  2026年10月 361点", "対象患者 1名", "" }, File.ReadAllLines("gout.txt", Encoding.Default));
        }

        [Fact]
        public void HelpSavesTheMonthsResultsForSupport()
        {
            Open(2);
            Calculate("ucKami");
            Menu("HelpToolStripMenuItem");
            FormHelp help = Application.OpenForms.OfType<FormHelp>().Single();
            Assert.Contains("2026年10月診療分のレセプトは、2026年11月10日までに提出する", Find<TextBox>(help, "tbHelp").Text);
            Click(help, "btnExtract");

            // Single fails unless exactly one RECERESULT folder was made in the working folder.
            string folder = Directory.GetDirectories(dir, "RECERESULT*").Single();
            Assert.Equal(Path.GetFileName(folder) + "フォルダに計算結果を保存しました。", Messages.Single());
            // The copied tables hold the same rows as the setup: two seisan results, three visits
            // and two insurance rows.
            Assert.Equal(2, Rows(Path.Combine(folder, "seisan.dbf")).Count);
            Assert.Equal(3, Rows(Path.Combine(folder, "comeh.dbf")).Count);
            Assert.Equal(2, Rows(Path.Combine(folder, "hokname.dbf")).Count);
        }

        [Fact]
        public void Youshiki14AddressesAreEditedAndPrintedWithTheVisits()
        {
            Open(0);
            // The address dialog is found by its type name, which is the plain Form.
            dialogs["Form"] = f => {
                Find<DataGridView>(f, "dgvAddress").Rows.Add("1002", "さくらホーム", "東京都千代田区1-1");
                Click(f, "btnOK");
            };
            Menu("mi14Settings");
            // Each address is saved as one tab-separated line in code page 932.
            Assert.Equal(new[] { "1002\tさくらホーム\t東京都千代田区1-1" }, File.ReadAllLines("houmon14.txt", Encoding.GetEncoding(932)));

            // File output (印刷設定) makes the レセ電 tab's 様式14 an Excel file.
            UCYoushiList fdmo = List("ucFDMO");
            Click(fdmo, "btnShiwake");
            Select(fdmo, "国保・後期高齢");
            // With only 国保・後期高齢 ticked, the file is made for 1002 alone and its name carries the
            // patient number and 202610.
            Click(fdmo, "btnHoumonOut");

            Assert.Equal("2026年10月,1002,鈴木花子,さくらホーム,東京都千代田区1-1,\"7日\"",
                File.ReadAllLines("houmon14_1002_202610.csv", Encoding.GetEncoding(932))[1]);
            // No message box was opened by editing the addresses or by making the file.
            Assert.Empty(Messages);
        }

        [Fact]
        public void SoukatsuSumsTheMonthsReceiptsPerPayerAndInsurer()
        {
            Open(2);
            Calculate("ucKami");
            Find<TabControl>(window, "tabMain").SelectedIndex = 3;
            UCSoukatsu soukatsu = Find<UCSoukatsu>(window, "ucSoukatsu");
            Find<TextBox>(soukatsu, "tbYear").Text = "2026";
            Find<TextBox>(soukatsu, "tbMonth").Text = "11";
            Click(soukatsu, "btnStart");

            // The total is 361 + 500 = 861 points over two receipts, and each payer and each
            // insurer gets one receipt.
            Assert.Equal(new[] {
                "==== 診療報酬請求書（総括） ====", "2026年10月診療分（当月分）",
                "社会保険診療報酬支払基金", "  用紙 3 ３単独本人  1件  361点", "  小計  1件  361点",
                "国民健康保険団体連合会", "  用紙 7 ７国保  1件  500点", "  小計  1件  500点",
                "合計  2件  861点", "",
                "==== 保険者別診療内訳書 ====", "2026年10月診療分（当月分）",
                "保険者番号 06130013  1件  361点", "保険者番号 138016  1件  500点", "" }, File.ReadAllLines("gout.txt", Encoding.Default));
            Assert.Equal(new[] { "1", "-1" }, File.ReadAllLines("sumopt.txt"));
        }

        [Fact]
        public void TheCustomizedSeikyushoTabStartsTheSummaryOfTheMonthBeforeTheClaimMonth()
        {
            // SoukatuCustomize=1 in drs.ini adds the tabSoukatuCustomize tab selected below.
            DrsIni("[GetuGamen]\r\nSoukatuCustomize=1\r\n");
            Open(2);
            // Only ７国保 is calculated, so the summary holds 1002's 500 points alone.
            Calculate("ucKami", "７国保");
            TabControl tabs = Find<TabControl>(window, "tabMain");
            tabs.SelectedTab = tabs.TabPages.Cast<TabPage>().Single(p => p.Name == "tabSoukatuCustomize");
            Find<TextBox>(window, "tbYearSoukatu").Text = "2026";
            Find<TextBox>(window, "tbMonthSoukatu").Text = "11";
            Click(window, "btnStartSoukh");

            string[] output = File.ReadAllLines("gout.txt", Encoding.Default);
            Assert.Equal("2026年10月診療分（当月分）", output[1]);
            Assert.Contains("合計  1件  500点", output);
            Assert.Contains("保険者番号 138016  1件  500点", output);
            Assert.Equal("16", File.ReadAllLines("getu.tmp")[0]);
        }

        [Fact]
        public void KanjyaSeikyushoIssuesAndRecordsTheInvoiceOfTheTypedPatient()
        {
            Open(4);
            UCKanjyaSeikyusho seikyusho = Find<UCKanjyaSeikyusho>(window, "ucKanjyaSeikyusho");
            // Start and End are set through the control's properties instead of its date pickers.
            seikyusho.Start = new DateTime(2026, 10, 1);
            seikyusho.End = new DateTime(2026, 10, 31);
            Find<TextBox>(seikyusho, "tbPidnum").Text = "1001";
            Click(seikyusho, "btnAdd");
            Click(seikyusho, "btnStart");

            // 361 points appear as 医療費 3,610円 and the amount asked is 1,080円, which is also stored
            // as DL_FUTAN in deal.dbf.
            Assert.Equal(new[] {
                "==== 患者請求書（外来） ====", "患者番号 1001  山田太郎 様", "期間 2026/10/01～2026/10/31",
                "診療日 10/5, 10/12", "点数 361点  医療費 3,610円", "ご請求額 1,080円", "" }, File.ReadAllLines("gout.txt", Encoding.Default));
            Assert.Equal(new[] { "1001" }, Values("deal.dbf", "PIDNUM"));
            Assert.Equal(new[] { "1080" }, Values("deal.dbf", "DL_FUTAN"));
            Assert.Contains("[personno]", File.ReadAllLines("getu.tmp"));
        }

        [Fact]
        public void KanjyaSeikyushoUndoRemovesTheRecordedInvoicesOfThePeriod()
        {
            Open(4);
            UCKanjyaSeikyusho seikyusho = Find<UCKanjyaSeikyusho>(window, "ucKanjyaSeikyusho");
            seikyusho.Start = new DateTime(2026, 10, 1);
            seikyusho.End = new DateTime(2026, 10, 31);
            // No patient number is typed in, so invoices are issued and recorded for both
            // patients, which gives two deal.dbf rows.
            Click(seikyusho, "btnStart");
            Assert.Equal(2, Rows("deal.dbf").Count);
            Find<RadioButton>(seikyusho, "rbUndo").Checked = true;
            // The same button with rbUndo checked removes the invoices recorded for the period and
            // reports how many.
            Click(seikyusho, "btnStart");

            Assert.Empty(Rows("deal.dbf"));
            Assert.Equal("患者請求書（外来）の記録を取り消しました: 2件", File.ReadAllLines("gout.txt", Encoding.Default)[0]);
        }

        [Fact]
        public void AScriptOfTheScriptMenuRunsAndIsWaitedFor()
        {
            string script = Path.Combine(dir, "script.sh");
            // The script sleeps one second before writing script.out, so the assertion right after
            // the click only passes if the click waited for it.
            File.WriteAllText(script, "#!/bin/sh\nsleep 1\necho done > \"" + Path.Combine(dir, "script.out") + "\"\n");
            // The script has to be executable to be started directly by its path.
            System.Diagnostics.Process.Start("chmod", "+x " + script).WaitForExit();
            DrsIni("[getu]\r\nGetuGamenScriptMenu=ツール\r\nGetuGamenScript0=記録,1," + script + "\r\n");
            Open(0);
            ToolStripMenuItem menu = Find<MenuStrip>(window, "menuStrip1").Items.OfType<ToolStripMenuItem>().Single(i => i.Text == "ツール");
            menu.DropDownItems.OfType<ToolStripMenuItem>().Single(i => i.Text == "記録").PerformClick();

            Assert.Equal("done", File.ReadAllText(Path.Combine(dir, "script.out")).Trim());
        }

        [Fact]
        public void TheKaigoQuestionNamesTheKeyThatItsAnswerWrites()
        {
            DrsIni("[nb1]\r\nUseKaigo=1\r\n");
            // The question comes up inside the constructor, so the window is never shown; the
            // answerer clicks Yes and the key is written to drs.ini.
            window = new GetuMain(new string[0]);

            Assert.StartsWith("drs.iniの[getu]KaigoRecednGetuGamen=1の設定が無いので", Messages.Single());
            Assert.Contains("KaigoRecednGetuGamen=1", File.ReadAllText(Path.Combine(exeDir, "drs.ini"), Encoding.GetEncoding(932)));
        }

        [Fact]
        public void DialogsAreDisposedOnceTheyHaveClosed()
        {
            Open(2);
            // every dialog (the common dialogs' own windows among them) is closed as soon as it shows
            var shown = new List<Form>();
            Timer closer = new Timer { Interval = 100 };
            closer.Tick += (sender, e) => {
                // Every visible form other than the window and the message boxes is closed on the
                // tick after it appears.
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Visible && f != window && f.GetType().Name != "MessageBoxForm").ToList())
                {
                    shown.Add(f);
                    f.Close();
                }
            };
            closer.Start();
            // Nine menu items and one button give the ten dialogs counted below.
            foreach (string item in new[] { "miJouken", "miPrintConfig", "miReadBatchFile", "miErrorCheck", "miMakeFD", "miDPCData", "miPrint31", "miPrint40", "miCheckDeleted" })
                Menu(item);
            Click(List("ucKami"), "btnJyoukenShitei");
            closer.Stop();
            // Collecting and waiting for finalizers lets anything disposed only by a finalizer be
            // disposed before the check.
            GC.Collect();
            GC.WaitForPendingFinalizers();

            // the common dialogs' windows are Mono's own: their dialogs are disposed, and Mono keeps the window, ownerless
            Assert.Equal(10, shown.Count);
            // Each form has to be disposed, or else be a window type nested in CommonDialog that
            // no longer has an owner.
            Assert.All(shown, f => Assert.True(f.IsDisposed || f.GetType().DeclaringType == typeof(CommonDialog) && f.Owner == null, f.GetType().Name + " is not disposed"));
        }
    }
}
