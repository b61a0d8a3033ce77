/*
 * Tests that GetuGamen's main window shows its tabs, default months and title, handles its two
 * start notices, fills the returned-claim grid and shrinks a SQLite database when it closes. Each
 * test gets a new temporary folder holding the files of the win3 folder beside the assembly, and
 * that folder is made the current one. The ini files beside the assembly are deleted before and
 * after each test, and two private static singletons are set to null so every window reads its
 * settings afresh. Windows are pumped with Application.DoEvents so that their load handlers have
 * run before anything is asserted.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using GetuGamen.Forms;
using Mono.Data.Sqlite;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace GetuGamen.Tests
{
    /// <summary>
    /// GetuGamen's main window, started as Program.Main starts it, in a DRS folder of its own: the
    /// working folder holds the data files, and drs.ini / position.ini lie beside GetuGamen.exe,
    /// where DrsIni reads them.
    /// </summary>
    public class GetuMainTests : IDisposable
    {
        /// <summary>
        /// Read when the instance is built, before the constructor changes the directory, so
        /// Dispose can go back to it.
        /// </summary>
        readonly string oldDir = Directory.GetCurrentDirectory();
        /// <summary>
        /// The "N" format gives 32 hex digits with no hyphens, so every test instance gets a folder
        /// of its own.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "getugamen-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// The ini files are written and deleted here, beside the assembly that holds GetuMain, not
        /// in the working folder.
        /// </summary>
        readonly string exeDir = Path.GetDirectoryName(typeof(GetuMain).Assembly.Location);

        public GetuMainTests()
        {
            Directory.CreateDirectory(dir);
            // GetFiles is not recursive: only the files directly in win3 are copied, not its
            // subfolders.
            foreach (string file in Directory.GetFiles(Path.Combine(exeDir, "win3")))
                File.Copy(file, Path.Combine(dir, Path.GetFileName(file)));
            // Tables are created and opened by relative name, so the working folder must be set
            // before any table or window is made.
            Directory.SetCurrentDirectory(dir);
            // File.Delete does nothing when the file is missing, so this also covers a clean
            // start.
            DeleteIniFiles();
            // Without this reset, a singleton built by an earlier test would keep that test's
            // settings and folder.
            ResetSingleton("GetuGamen.DrsIni", "instance");
            ResetSingleton("GetuGamen.FileTable", "instance");
        }

        public void Dispose()
        {
            // Leaves the temporary folder before deleting it and its contents.
            Directory.SetCurrentDirectory(oldDir);
            Directory.Delete(dir, true);
            DeleteIniFiles();
        }

        void DeleteIniFiles()
        {
            File.Delete(Path.Combine(exeDir, "drs.ini"));
            File.Delete(Path.Combine(exeDir, "position.ini"));
        }

        static void ResetSingleton(string typeName, string field)
        {
            // GetType returns null for an unknown type name, so a renamed type or field ends in a
            // NullReferenceException here.
            typeof(GetuMain).Assembly.GetType(typeName)
                .GetField(field, BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
        }

        static Control Find(Control parent, string name)
        {
            // Searches every descendant control and returns the first match; when nothing matches,
            // indexing the empty array throws.
            return parent.Controls.Find(name, true)[0];
        }

        /// <summary>
        /// The working month: this month, or the previous one on days 1 to 10.
        /// </summary>
        static DateTime WorkingMonth()
        {
            // DateTime.Now is read once so that the day and the month come from the same moment.
            DateTime now = DateTime.Now;
            DateTime month = new DateTime(now.Year, now.Month, 1);
            // For example, on 7 March this gives 1 February and on 11 March it gives 1 March; on 5
            // January it gives 1 December of the year before.
            return now.Day <= 10 ? month.AddMonths(-1) : month;
        }

        string PositionIni()
        {
            string path = Path.Combine(exeDir, "position.ini");
            // An empty string makes the Contains checks fail with a message instead of throwing
            // when the file was never written.
            return File.Exists(path) ? File.ReadAllText(path) : "";
        }

        [Fact]
        public void MainWindowOpensOnTheWorkingMonthWithBothPaperTabs()
        {
            DateTime work = WorkingMonth();
            DateTime claim = work.AddMonths(1);

            // An empty argument array starts the window with no command-line options.
            using (GetuMain form = new GetuMain(new string[0])) {
                form.Show();
                Application.DoEvents();

                List<string> tabs = new List<string>();
                foreach (TabPage page in ((TabControl)Find(form, "tabMain")).TabPages)
                    tabs.Add(page.Text);
                // Assert.Equal compares the sequences in order, so the order of the tabs is also
                // checked.
                Assert.Equal(new[] { "レセ電", "返戻ファイル読み込み", "紙レセプト", "診療報酬請求書", "患者請求書" }, tabs);

                // Each paper tab's list asks for the claim month, the month after the working one.
                Control fdmo = Find(form, "ucFDMO");
                Control kami = Find(form, "ucKami");
                foreach (Control list in new[] { fdmo, kami }) {
                    Assert.Equal(claim.Year.ToString(), Find(list, "tbYear").Text);
                    Assert.Equal(claim.Month.ToString(), Find(list, "tbMonth").Text);
                }
                Assert.Equal("レセプト計算", Find(fdmo, "btnStartCalc").Text);
                Assert.Equal("レセプト印刷", Find(kami, "btnStartCalc").Text);

                UCKanjyaSeikyusho seikyusho = (UCKanjyaSeikyusho)Find(form, "ucKanjyaSeikyusho");
                Assert.Equal(work, seikyusho.Start);
                // The end is the last day of the working month; for example, a working month of 1
                // February 2026 gives 28 February 2026.
                Assert.Equal(work.AddMonths(1).AddDays(-1), seikyusho.End);

                Assert.Equal("月末計算 | 印刷あり|", form.Text);
            }

            // No intermediate file of past months exists, so the two notices count as seen
            // without being shown.
            Assert.Contains("NoShowSeikyuMsg=1", PositionIni());
            // position.ini is read after the using block, once the window has been disposed.
            Assert.Contains("NoShowSeikyuMsg2=1", PositionIni());
        }

        [Fact]
        public void StartNoticesShowUntilTheirBoxIsTicked()
        {
            DateTime claim = WorkingMonth().AddMonths(1);
            // This one-field khms.dbf is the only setup step this test adds to the first one, and
            // with it both notices come up.
            new PantbObject().CreateTable("khms.dbf", "KANJA N 10");

            // The notices are modal: a timer on the same thread answers them, ticking the box of
            // the first one only.
            List<string> notices = new List<string>();
            // A Windows Forms timer ticks on the UI thread, so it still fires while a notice's
            // modal loop is running.
            Timer timer = new Timer();
            timer.Interval = 100;
            timer.Tick += delegate {
                foreach (Form open in Application.OpenForms) {
                    FormSeikyuChangeMsg notice = open as FormSeikyuChangeMsg;
                    if (notice == null || !notice.Visible)
                        continue;
                    // Only one visible notice is handled per tick; the loop breaks after the click
                    // because closing the notice changes OpenForms while it is being enumerated.
                    notices.Add(Find(notice, "labelMessage").Text);
                    ((CheckBox)Find(notice, "cbNoShow")).Checked = notices.Count == 1;
                    ((Button)Find(notice, "btnOK")).PerformClick();
                    break;
                }
            };
            timer.Start();
            // The window is never shown: both notices appear while the constructor runs, and the
            // timer is stopped as soon as it returns.
            using (GetuMain form = new GetuMain(new string[0])) {
                timer.Stop();
            }

            Assert.Equal(2, notices.Count);
            Assert.Contains(string.Format("{0}年{1}月10日までに提出するレセプトの「請求年月」は{0}年{1}月、です。", claim.Year, claim.Month), notices[0]);
            Assert.Contains("請求年月を入力するように変更", notices[1]);
            // Only the first notice had its box ticked, so only its key is written, and the key of
            // the second is absent.
            Assert.Contains("NoShowSeikyuMsg=1", PositionIni());
            Assert.DoesNotContain("NoShowSeikyuMsg2", PositionIni());
        }

        [Fact]
        public void HenreiTabListsTheReturnedClaimsThroughRecdn2kh()
        {
            // hrhd.dbf as RECDN2KH's returned-claim import makes it (Henrei.HRHD_FLD and its index),
            // with one claim of Reiwa 8/11 returned in 8/12, not claimed again yet.
            PantbObject hrhd = new PantbObject();
            hrhd.CreateTable("hrhd.dbf", "PIDNUM I 3,SIMONTH I 2,HRMONTH I 3,HOKENSHA C 8,Flag I 1,HPNAME C 30,RC C 100,RC_HNDL B 2,SNUM C 32,HR C 255");
            hrhd.OpenDB("hrhd.dbf", "");
            // The index is made before the row is added, so the stored row is entered in it.
            hrhd.CreateIndex("hrhd.ndx", "SIMONTH PIDNUM RC_HNDL FLAG HRMONTH");
            hrhd.Add();
            hrhd.SetFields("PIDNUM 1234,SIMONTH 50811,HRMONTH 50812,HOKENSHA \"06130012\",FLAG 0,HPNAME \"山田太郎\",RC \"\",RC_HNDL 0x0001,SNUM \"\",HR \"資格なし\"");
            hrhd.StoreToDB(0);
            hrhd.CloseDB();

            using (GetuMain form = new GetuMain(new string[0])) {
                form.Show();
                ((TabControl)Find(form, "tabMain")).SelectedIndex = 1;
                Application.DoEvents();

                DataTable henrei = (DataTable)((DataGridView)Find(form, "dgvHenrei")).DataSource;
                List<string> columns = new List<string>();
                foreach (DataColumn column in henrei.Columns)
                    columns.Add(column.ColumnName);
                Assert.Equal(new[] { "再請求", "患者氏名", "患者番号", "返戻月", "診療月", "保険者番号", "返戻理由" }, columns);
                Assert.Equal(1, henrei.Rows.Count);
                // SIMONTH 50811 is shown as 2026年11月, HRMONTH 50812 as 2026年12月, and FLAG 0 as
                // 未請求.
                Assert.Equal(new object[] { "未請求", "山田太郎", "1234", "2026年12月", "2026年11月", "06130012", "資格なし" }, henrei.Rows[0].ItemArray);
            }
        }
    
        [Fact]
        public void ClosingTheWindowCompactsRecdn2khMdb()
        {
            // RECDN2KH keeps its database at \drs\win3\recdn2kh.mdb (a SQLite file for the Jet
            // stand-in). One with 2 MB of deleted rows shrinks when the window closes.
            string mdb = "/drs/win3/recdn2kh.mdb";
            // The path is rooted, so it lies outside the temporary working folder and has to be
            // cleaned up by hand.
            Directory.CreateDirectory("/drs/win3");
            // one under any spelling (RECDN2KH.MDB) is the same database to the program: all are moved aside
            string[] saved = Directory.GetFiles("/drs/win3")
                .Where(f => Path.GetFileName(f).Equals("recdn2kh.mdb", StringComparison.OrdinalIgnoreCase)).ToArray();
            foreach (string f in saved)
                File.Move(f, f + ".getugamen-test");
            try {
                using (SqliteConnection cn = new SqliteConnection("Data Source=" + mdb)) {
                    cn.Open();
                    using (SqliteCommand cmd = cn.CreateCommand()) {
                        // Inserts 500 rows of 4096 random bytes each (about 2 MB) and then deletes
                        // them all; SQLite keeps the freed pages inside the file until it is
                        // vacuumed, so the file stays large.
                        cmd.CommandText = "CREATE TABLE filler (x BLOB); "
                            + "WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 500) "
                            + "INSERT INTO filler SELECT randomblob(4096) FROM n; DELETE FROM filler;";
                        cmd.ExecuteNonQuery();
                    }
                }
                long before = new FileInfo(mdb).Length;
                Assert.True(before > 2000000);

                using (GetuMain form = new GetuMain(new string[0])) {
                    form.Show();
                    Application.DoEvents();
                    // Close runs the window's closing handlers before the using block disposes it.
                    form.Close();
                }

                // The file has to end up smaller than one tenth of its size before.
                Assert.True(new FileInfo(mdb).Length < before / 10);
            } finally {
                // The test database is deleted before the saved files are moved back, because one
                // of them may have the same name.
                File.Delete(mdb);
                foreach (string f in saved)
                    File.Move(f + ".getugamen-test", f);
            }
        }
    }
}
