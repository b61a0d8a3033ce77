// Stand-in for RecednChecker.CheckUKE of the maker's claim-file checker library (RecednChecker.dll),
// as its callers use it: GetuGamen's new CheckUKE().Check(path) (002_GetuGamen/src/Forms/
// FormErrorCheck.cs:200-201) and 003's CreateObject("RecednChecker.CheckUKE").Check(path, nine master
// paths from RecednChecker.xml) (003_RECDN2KH/src/ch_FDout.vb:181-182). Check reads the claim file
// (RECEIPTC.UKE: Shift_JIS CSV, one record a line) and finds what is wrong in its records: an unknown record
// identifier, a field count other than the one that 003's writer checks for its type (CsvWriter.vb
// Check_FieldNum; RE has 38 fields from 請求年月 43005 on, 36 before), no IR record first or no GO record
// last, a GO 総件数 other than the number of HO, RO and KO records (one per insurance share of each claim, as 003's
// writer counts it, WriteDetailRecord.SougouOld.vb, and its multi-volume conversion, ConvFDtoMultiVolume.vb GetReceKensu). The callers read nothing back but the return value,
// so Check shows what it found in a window of its own; it returns 0 when the user closes it with OK, 1 when
// the user stops the check there (中止). The master paths are taken as the callers pass them; the codes in
// the records are not looked up in masters.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace RecednChecker
{
    [ProgId("RecednChecker.CheckUKE")]
    public class CheckUKE
    {
        /// <summary>The record identifiers of the claim file (医科).</summary>
        static readonly string[] RecordIds =
            { "IR", "RE", "HO", "KO", "KH", "GR", "SY", "SI", "IY", "TO", "CO", "NI", "SJ", "TI", "TR", "TS", "JD", "MF", "SN", "GO" };

        /// <summary>Field counts per record type, as CsvWriter.vb Check_FieldNum checks them (RE apart).</summary>
        static readonly Dictionary<string, int> FieldCounts = new Dictionary<string, int>
        {
            { "HO", 15 }, { "SI", 44 }, { "CO", 5 }, { "IR", 10 }, { "KO", 12 }, { "KH", 2 }, { "SY", 8 },
            { "IY", 44 }, { "TO", 48 }, { "NI", 32 }, { "SJ", 3 }, { "TI", 10 }, { "TR", 18 }, { "TS", 5 },
        };

        public int Check(string ukePath)
        {
            return Show(ukePath, Inspect(ReadRecords(ukePath)));
        }

        public int Check(string ukePath, string s, string m, string b, string y, string t, string z, string c, string h, string i)
        {
            return Check(ukePath);
        }

        /// <summary>The records of the file, without the end-of-file mark (1A) that a claim file may end with.</summary>
        internal static string[] ReadRecords(string ukePath)
        {
            string text = File.ReadAllText(LocalPath.Of(ukePath), Encoding.GetEncoding(932)).TrimEnd('\x1a');
            if (text.EndsWith("\n")) text = text.Substring(0, text.Length - 1);
            return text == "" ? new string[0] : text.Replace("\r\n", "\n").Split('\n');
        }

        /// <summary>What is wrong in the records: (line number, record identifier, message).</summary>
        internal static List<string[]> Inspect(string[] records)
        {
            List<string[]> faults = new List<string[]>();
            string[][] fields = records.Select(r => r.Split(',')).ToArray();
            if (fields.Length == 0 || fields[0][0] != "IR")
                faults.Add(new[] { "1", "IR", "先頭にIRレコード（医療機関情報）がありません。" });
            int claimMonth = fields.Where(f => f[0] == "IR" && f.Length > 7).Select(f => int.TryParse(f[7], out int ym) ? ym : 0).FirstOrDefault();
            for (int n = 0; n < fields.Length; n++)
            {
                string id = fields[n][0];
                string line = (n + 1).ToString();
                int expected;
                if (!RecordIds.Contains(id))
                    faults.Add(new[] { line, id, "レコード識別情報「" + id + "」は規定にありません。" });
                else if ((id == "RE" && fields[n].Length != (expected = claimMonth >= 43005 ? 38 : 36))
                         || (FieldCounts.TryGetValue(id, out expected) && fields[n].Length != expected))
                    faults.Add(new[] { line, id, "項目数が" + fields[n].Length + "です（規定は" + expected + "）。" });
            }
            int goAt = Array.FindLastIndex(fields, f => f[0] == "GO");
            if (fields.Length == 0 || fields[fields.Length - 1][0] != "GO")
                faults.Add(new[] { fields.Length.ToString(), "GO", "末尾にGOレコード（診療報酬請求書）がありません。" });
            if (goAt >= 0)
            {
                int shares = fields.Count(f => f[0] == "HO" || f[0] == "RO" || f[0] == "KO");
                string total = fields[goAt].Length > 1 ? fields[goAt][1] : "";
                if (!int.TryParse(total, out int count) || count != shares)
                    faults.Add(new[] { (goAt + 1).ToString(), "GO", "総件数「" + total + "」がHO・RO・KOレコードの数（" + shares + "）と合いません。" });
            }
            return faults.OrderBy(f => int.Parse(f[0])).ToList();
        }

        /// <summary>Shows the faults; 1 when the user stops there, else 0.</summary>
        static int Show(string ukePath, List<string[]> faults)
        {
            using (Form form = new Form())
            {
                form.Text = "レセ電算データチェック結果";
                form.StartPosition = FormStartPosition.CenterScreen;
                form.Size = new Size(640, 420);
                Label label = new Label
                {
                    Dock = DockStyle.Top,
                    Height = 40,
                    Text = ukePath + Environment.NewLine +
                           (faults.Count == 0 ? "エラーはありません。" : "エラーが" + faults.Count + "件あります。"),
                };
                ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true };
                list.Columns.Add("行", 60);
                list.Columns.Add("レコード", 70);
                list.Columns.Add("内容", 480);
                foreach (string[] fault in faults)
                    list.Items.Add(new ListViewItem(fault));
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Width = 90 };
                Button stop = new Button { Text = "中止", DialogResult = DialogResult.Abort, Width = 90 };
                FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 40, FlowDirection = FlowDirection.RightToLeft };
                buttons.Controls.Add(stop);
                buttons.Controls.Add(ok);
                form.Controls.Add(list);
                form.Controls.Add(label);
                form.Controls.Add(buttons);
                form.AcceptButton = ok;
                return form.ShowDialog() == DialogResult.Abort ? 1 : 0;
            }
        }
    }

    /// <summary>A Windows path as the callers give it ("A:\RECEIPTC.UKE") turned into the local one, names in any case.</summary>
    static class LocalPath
    {
        internal static string Of(string path)
        {
            string local = path.Replace('\\', '/');
            string name = Path.GetFileName(local);
            if (name == "" || File.Exists(local) || Directory.Exists(local))
                return local;
            string folder = Of(Path.GetDirectoryName(local) ?? "");
            string search = folder == "" ? "." : folder;
            if (Directory.Exists(search))
                name = Directory.GetFileSystemEntries(search).Select(Path.GetFileName)
                    .FirstOrDefault(n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase)) ?? name;
            return Path.Combine(folder, name);
        }
    }
}
