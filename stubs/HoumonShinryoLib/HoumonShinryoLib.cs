// Stand-in for HoumonShinryoLib, the maker's library that prints or exports to Excel the 訪問診療に係る記録書 (様式14)
// and edits the facility addresses printed on it, as GetuGamen calls it (002_GetuGamen/src/Forms/GetuMain.cs
// mi14Settings_Click, Forms/UCYoushiList.cs btnHoumonOut_Click), in the DRS folder (the current folder):
//   ShowRegistAddress()  a window that edits the facilities: patient number, facility name and address, one row each,
//       kept in houmon14.txt (code page 932, tab-separated)
//   OutputHoumonShinryoKirokusho(pidnum, yyyymm)  the patient's record of the treatment month: name (person.dbf), the
//       facility of houmon14.txt, the visit days (comeh.dbf CVISIT; the tables keep no visit kind, so every visit is a
//       訪問診療). Printing appends it to houmon14.prn after a line naming PrinterName; with UseExcel it is written to
//       houmon14_<pidnum>_<yyyymm>.csv instead. The number of records made: 1, or 0 when the patient has no visit.
//   OutputHoumonShinryoKirokushoWithDate(pidnum, yyyymm, startDay, endDay)  the same for the visits of those days.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace HoumonShinryoLib
{
    public interface IMain
    {
        void ShowRegistAddress();
    }

    public class Main : IMain
    {
        public const string AddressFile = "houmon14.txt";
        static readonly Encoding Sjis = Encoding.GetEncoding(932);

        public bool UseExcel { get; set; }

        public string PrinterName { get; set; }

        public void ShowRegistAddress()
        {
            using (var form = new Form())
            {
                var grid = new DataGridView { Name = "dgvAddress", Location = new Point(12, 12), Size = new Size(560, 300), RowHeadersVisible = false };
                grid.Columns.Add("colPidnum", "患者番号");
                grid.Columns.Add("colShisetsu", "施設名");
                grid.Columns.Add("colAddress", "住所");
                grid.Columns[0].Width = 80;
                grid.Columns[1].Width = 180;
                grid.Columns[2].Width = 280;
                foreach (string[] row in ReadAddresses())
                    grid.Rows.Add(row[0], row[1], row[2]);
                var ok = new Button { Name = "btnOK", Text = "OK", Location = new Point(396, 324), Size = new Size(84, 28), DialogResult = DialogResult.OK };
                var cancel = new Button { Name = "btnCancel", Text = "キャンセル", Location = new Point(488, 324), Size = new Size(84, 28), DialogResult = DialogResult.Cancel };
                form.Text = "様式14の施設住所";
                form.Font = new Font("MS UI Gothic", 9F);
                form.ClientSize = new Size(584, 364);
                form.Controls.AddRange(new Control[] { grid, ok, cancel });
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                if (form.ShowDialog() != DialogResult.OK)
                    return;
                grid.EndEdit();
                var lines = new List<string>();
                foreach (DataGridViewRow row in grid.Rows)
                {
                    if (row.IsNewRow)
                        continue;
                    string[] cells = row.Cells.Cast<DataGridViewCell>().Select(c => Convert.ToString(c.Value).Replace('\t', ' ').Trim()).ToArray();
                    if (cells.Any(c => c.Length > 0))
                        lines.Add(string.Join("\t", cells));
                }
                File.WriteAllLines(AddressFile, lines.ToArray(), Sjis);
            }
        }

        public int OutputHoumonShinryoKirokusho(int pidnum, int yyyymm)
        {
            return OutputHoumonShinryoKirokushoWithDate(pidnum, yyyymm, 1, 31);
        }

        public int OutputHoumonShinryoKirokushoWithDate(int pidnum, int yyyymm, int startDay, int endDay)
        {
            int year = yyyymm / 100, month = yyyymm % 100;
            int monthCode = ((year - 1985) * 12 + month - 1) * 256;
            var days = Rows("comeh.dbf")
                .Where(f => Int(f, "PIDNUM") == pidnum && Int(f, "CVISIT") >> 8 == monthCode >> 8)
                .Select(f => (Int(f, "CVISIT") & 0xff) >> 3)
                .Where(d => d >= startDay && d <= endDay)
                .Distinct().OrderBy(d => d).ToList();
            if (days.Count == 0)
                return 0;
            string name = Rows("person.dbf").Where(f => Int(f, "PIDNUM") == pidnum).Select(f => Text(f, "PNAME")).FirstOrDefault() ?? "";
            string[] facility = ReadAddresses().FirstOrDefault(a => a[0] == pidnum.ToString()) ?? new[] { "", "", "" };
            string visits = string.Join(", ", days.Select(d => d + "日"));
            if (UseExcel)
            {
                File.WriteAllLines(string.Format("houmon14_{0}_{1}.csv", pidnum, yyyymm), new[] {
                    "年月,患者番号,氏名,施設名,住所,訪問診療日",
                    string.Join(",", string.Format("{0}年{1}月", year, month), pidnum, name, facility[1], facility[2], "\"" + visits + "\"") }, Sjis);
            }
            else
            {
                File.AppendAllText("houmon14.prn", string.Join(Environment.NewLine, new[] {
                    "プリンタ: " + PrinterName,
                    "==== 訪問診療に係る記録書（様式14） ====",
                    string.Format("{0}年{1}月  患者番号 {2}  氏名 {3}", year, month, pidnum, name),
                    string.Format("施設名 {0}  住所 {1}", facility[1], facility[2]),
                    "訪問診療日 " + visits, "" }) + Environment.NewLine, Sjis);
            }
            return 1;
        }

        /// <summary>The rows of houmon14.txt: patient number, facility name, address.</summary>
        static IEnumerable<string[]> ReadAddresses()
        {
            if (!File.Exists(AddressFile))
                return new string[0][];
            return File.ReadAllLines(AddressFile, Sjis).Select(l => (l + "\t\t").Split('\t').Take(3).ToArray()).Where(a => a[0].Length > 0).ToList();
        }

        static List<string> Rows(string dbf)
        {
            var rows = new List<string>();
            var db = new PantbObject();
            if (db.OpenDB(dbf, "") != 0)
                return rows;
            for (int n = db.Select(1); n > 0; n = db.Select(2))
            {
                db.MoveTop();
                for (int i = 0; i < n; i++, db.MoveNext())
                {
                    string f = db.GetFields();
                    if (!f.StartsWith("*"))
                        rows.Add(f);
                }
            }
            db.CloseDB();
            return rows;
        }

        static string Text(string fields, string name)
        {
            return (PantbObject.GetFieldValue(name, fields) ?? "").Trim().Trim('"').Trim();
        }

        static int Int(string fields, string name)
        {
            int n;
            return int.TryParse(Text(fields, name), out n) ? n : -1;
        }
    }
}
