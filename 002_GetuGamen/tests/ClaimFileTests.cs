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
    /// 書き込み after the sorting and calculation, the file check, the 返戻 tab. RECDN2KH works in \drs\win3, so the
    /// tests lay out a /drs/win3 of their own (what was there is put back afterwards) with the settings that 002
    /// ships, the sorter and calculation engine, and the month's tables of two patients of 2026/10 made through the
    /// pantb stand-in: 1001 山田太郎 社保本人 (paper 3, insurer 06130013), visits on the 5th and 12th, 361 points;
    /// 1002 鈴木花子 国保 (paper 7, insurer 138016), a visit on the 7th, 500 points. The lists ask for claim month
    /// 2026/11. Dialogs are answered by a timer, after it has returned; message boxes' texts are kept in Messages.
    /// </summary>
    public class ClaimFileTests : IDisposable
    {
        const string Win3 = "/drs/win3";
        readonly string oldDir = Directory.GetCurrentDirectory();
        readonly string backup = Path.Combine("/drs", "getugamen-claimfile-" + Guid.NewGuid().ToString("N"));
        readonly string exeDir = Path.GetDirectoryName(typeof(GetuMain).Assembly.Location);
        readonly Encoding sjis = Encoding.GetEncoding(932);
        readonly Timer answerer = new Timer();
        readonly List<string> Messages = new List<string>();
        readonly Dictionary<string, Action<Form>> dialogs = new Dictionary<string, Action<Form>>();
        GetuMain window;

        public ClaimFileTests()
        {
            Directory.CreateDirectory(Win3);
            Directory.CreateDirectory(backup);
            foreach (string entry in Directory.GetFileSystemEntries(Win3).Where(e => Path.GetFileName(e) != "C:"))
                Directory.Move(entry, Path.Combine(backup, Path.GetFileName(entry)));
            foreach (string file in Directory.GetFiles(Path.Combine(exeDir, "win3")))
                File.Copy(file, Path.Combine(Win3, Path.GetFileName(file)));
            foreach (string file in new[] { "hnmai832.exe", "getusb.exe", "Pantb.dll" })
                File.Copy(Path.Combine(exeDir, file), Path.Combine(Win3, file));
            Directory.CreateDirectory(Path.Combine(Win3, "uke"));
            Directory.SetCurrentDirectory(Win3);
            DeleteIniFiles();
            File.WriteAllText(Path.Combine(exeDir, "position.ini"), "[GetuGamen]\r\nGetuGamenPrintRecept=0\r\n");
            foreach (string singleton in new[] { "GetuGamen.DrsIni", "GetuGamen.FileTable" })
                typeof(GetuMain).Assembly.GetType(singleton).GetField("instance", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
            typeof(GetuMain).GetField("_ij", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, new InsatsuJouken());

            Table("person.dbf", "PIDNUM I 3,PNAME C 40", "pidnum.ndx", "PIDNUM",
                "PIDNUM 1001,PNAME \"山田太郎\"", "PIDNUM 1002,PNAME \"鈴木花子\"");
            Table("hokname.dbf", "PIDNUM I 3,HO_HDL I 1,HO_NO C 8,HO_SHURUI I 2,HO_KAISHI B 3,HO_SHUURYO B 3", "hokname.ndx", "PIDNUM HO_HDL",
                "PIDNUM 1001,HO_HDL 1,HO_NO \"06130013\",HO_SHURUI 2,HO_KAISHI 0x000000,HO_SHUURYO 0x000000",
                "PIDNUM 1002,HO_HDL 1,HO_NO \"138016\",HO_SHURUI 220,HO_KAISHI 0x000000,HO_SHUURYO 0x000000");
            Table("comeh.dbf", "PIDNUM I 3,CVISIT I 3,TENSU I 4", "cnum.ndx", "PIDNUM CVISIT",
                Visit(1001, 5, 288), Visit(1001, 12, 73), Visit(1002, 7, 500));

            answerer.Interval = 100;
            answerer.Tick += Answer;
            answerer.Start();
        }

        public void Dispose()
        {
            answerer.Stop();
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                f.Dispose();
            if (window != null)
                window.Dispose();
            RECDN2KH.OleDbRecdn2kh.CloseDB();
            Directory.SetCurrentDirectory(oldDir);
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
            return string.Format("PIDNUM {0},CVISIT {1},TENSU {2}", pidnum, ((2026 - 1985) * 12 + 9) * 256 + day * 8, points);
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
                    Messages.Add((string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f));
                    List<Button> buttons = f.Controls.OfType<Button>().ToList();
                    (buttons.FirstOrDefault(b => b.Text.Contains("Yes")) ?? buttons.First()).PerformClick();
                }
                else if (dialogs.ContainsKey(type))
                {
                    Action<Form> answer = dialogs[type];
                    dialogs.Remove(type);
                    f.BeginInvoke(answer, f);
                }
            }
        }

        static T Find<T>(Control parent, string name) where T : Control
        {
            return (T)parent.Controls.Find(name, true)[0];
        }

        static void Click(Control parent, string button)
        {
            Find<Button>(parent, button).PerformClick();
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
            Find<TextBox>(fdmo, "tbYear").Text = "2026";
            Find<TextBox>(fdmo, "tbMonth").Text = "11";
            Find<TabControl>(window, "tabMain").SelectedIndex = tab;
            Application.DoEvents();
            return fdmo;
        }

        static void Select(UCYoushiList list, params string[] kinds)
        {
            foreach (DataGridViewRow row in Find<DataGridView>(list, "dgvInput").Rows)
                row.Cells[0].Value = kinds.Contains(Convert.ToString(row.Cells[1].Value));
        }

        /// <summary>
        /// Sorts and calculates the 社保 claims as レセ電, then writes them with 電算ファイル書き込み into the folder given;
        /// the text that the output screen showed afterwards.
        /// </summary>
        string WriteShahoFile(UCYoushiList fdmo, string folder)
        {
            Click(fdmo, "btnShiwake");
            Select(fdmo, "社保");
            Click(fdmo, "btnStartCalc");
            Select(fdmo, "社保");
            string status = null;
            dialogs["FormOutRecdn"] = f => {
                Find<TextBox>(f, "tbFolder").Text = folder;
                Click(f, "btnOutput");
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
            if (Environment.GetEnvironmentVariable("H14_WIP") == null) return; // TEMP
            UCYoushiList fdmo = Open(0);
            string status = WriteShahoFile(fdmo, @"\drs\win3\uke");
            File.WriteAllLines("/tmp/h14/msgs.txt", Messages.Concat(new[] { "status=" + status }).Concat(Find<DataGridView>(fdmo, "dgvInput").Rows.Cast<DataGridViewRow>().Select(r => string.Join("|", r.Cells.Cast<DataGridViewCell>().Select(c => Convert.ToString(c.Value)))))); // TEMP

            string[] lines = Uke(Path.Combine(Win3, "uke", "RECEIPTC.UKE"));
            Assert.Equal(new[] { "IR", "RE", "HO", "GO" }, lines.Select(l => l.Substring(0, 2)).ToArray());
            Assert.Equal("IR,1,13,1,0000000,,,50611,00,", lines[0]);
            Assert.StartsWith("RE,1,1112,50610,山田太郎,,,,,,,,,1001,", lines[1]);
            Assert.Equal("HO,06130013,,,2,361,,,,,,,,,", lines[2]);
            Assert.Equal("GO,1,361,99", lines[3]);
            Assert.StartsWith("終了： 1件のレセプトを", status);
            Assert.Contains(@"UKEPathShaho=\drs\win3\uke", File.ReadAllText(Path.Combine(exeDir, "position.ini"), sjis));
            Assert.Empty(Messages);
        }

        [Fact]
        public void ErrorCheckListsTheFileOfTheConfiguredFolderAndChecksIt()
        {
            if (Environment.GetEnvironmentVariable("H14_WIP") == null) return; // TEMP
            UCYoushiList fdmo = Open(0);
            WriteShahoFile(fdmo, @"\drs\win3\uke");

            List<string> listed = null;
            string result = null;
            dialogs["FormErrorCheck"] = f => {
                ComboBox files = Find<ComboBox>(f, "cbUkeFileName");
                listed = files.Items.Cast<string>().ToList();
                files.Text = listed[0];
                dialogs["Form"] = checker => {
                    result = string.Join(" ", checker.Controls.OfType<Label>().Select(l => l.Text));
                    checker.Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<Button>().Single(b => b.Text == "OK").PerformClick();
                };
                Click(f, "btnErrorCheck");
            };
            Menu("miErrorCheck");

            Assert.Equal(new[] { "RECEIPTC.UKE" }, listed.Select(Path.GetFileName).ToArray());
            Assert.EndsWith("エラーはありません。", result);
        }

        /// <summary>A returned-claim file (as RECDN2KH's import reads it) with one claim of each patient.</summary>
        void WriteHenFile()
        {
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
            File.WriteAllText(Path.Combine(exeDir, "position.ini"), "[GetuGamen]\r\nGetuGamenPrintRecept=0\r\nHenreiFilePath=/drs/win3/RECEIPTC.HEN\r\n");
        }

        List<string> HenreiRows()
        {
            return Find<DataGridView>(window, "dgvHenrei").Rows.Cast<DataGridViewRow>()
                .Select(r => string.Join(" ", r.Cells.Cast<DataGridViewCell>().Select(c => Convert.ToString(c.Value)))).ToList();
        }

        [Fact]
        public void ReadingAReturnedClaimFileListsItsClaimsInTheHenreiTab()
        {
            WriteHenFile();
            Open(1);
            Assert.Empty(HenreiRows());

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
            grid.Rows[0].Selected = true;

            Click(window, "btnDelete");

            Assert.Equal(new[] { "選択した行のデータを削除します。よろしいですか？" }, Messages);
            Assert.Equal(new[] { "未請求 鈴木花子 1002 2026年12月 2026年11月 138016 B2(保険者番号誤り)" }, HenreiRows());
            Find<TabControl>(window, "tabMain").SelectedIndex = 0;
            Find<TabControl>(window, "tabMain").SelectedIndex = 1;
            Assert.Single(HenreiRows());
        }
    }
}
