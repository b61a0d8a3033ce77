// Stand-in for getusb.exe, the maker's claim calculation and print engine that GetuGamen starts in the DRS folder
// (002_GetuGamen/src/funcs.cs StartGetu): getusb.exe getu.tmp /Zz /Zq [switches].
// It calculates the claims of the last sorting (getu.lst, written by hnmai832.exe) as they stand in the tables now
// (Claims.cs), narrowed by getu.tmp's [paperid] (those papers only) and [hohdlshitei] ("pidnum-handle": that
// patient's claims under that insurance only) and by the switches:
//   /K      再発行しない: a claim whose receipt is in seisan.dbf and clean (SE_SYUBETU 0x200 set) is skipped
//   /Z10:n  claims of n points or more; /Z11:n  claims under n points
//   /Z12    マル長 claims only; /Z13  no マル長 claims (the tables have no マル長 mark: /Z12 selects none)
//   /Z9     仮レセプト and /Fu 複写: output only, the tables are left as they are
//   /Z3     電算 (レセ電) run: each claim also gets its header row in khhd.dbf and its records in khms.dbf (ClaimLines.cs)
//   /Z19 /Z33  DPC data run (入院 / 外来): each claim also gets its header row in ddhd.dbf and its EF lines in ddms.dbf.
//           In the DPC tables an even PAPERID is 入院 and an odd one 外来 (003's MakeRecordSetFromDPCDataDBF keeps only
//           those of the file's kind), so a claim is calculated on the paper of its pair (SBF_PA_GetSamePaperID: 本人 odd,
//           家族 the next even id) that has the run's parity: its header, EF lines and receipt (found by SE_KIND) carry it
//   /Z4     差分 run: the khhd rows get a BATCH_NO
//   /Z15    件数照合: no calculation; the output lists each paper's sorted and calculated counts
//   /L      hoken.txt (Claims.WriteHokenTxt)
//   /Ze6 [/Z6printer]  print: the receipts are added to the print spool getusb.prn (no printer is reached);
//   /P<file> (GetuGamen passes /P/gout.txt)  file output: the receipts are written to the file.
// Other switches change nothing here (/Z17, for one: the stand-in makes no temporary receipt to skip). 総括 runs
// (getu.tmp mode 16, /Z2<sumopt>: 診療報酬請求書, 保険者別診療内訳書, 様式40, 様式31) and 患者請求書 runs (modes 12-20)
// calculate nothing: Reports.cs makes their output, which goes out as the receipts do.
// Each calculated claim gets (or has overwritten) its receipt row in seisan.dbf in the layout that
// Funcs.CheckKeisanzumiInSeisanDbf* read: SE_KIND the paper, SE_SYUBETU 0x0A00 (a clean month
// claim), SE_ORGSEI9 handle << 16 | designated insurance << 8, SE_SEI9BI / SE_FROM / SE_TO the billing month and
// the treatment month as month codes (0: billing month not decided), SE_HOTEN / SE_TOTAL the points, SE_TIME the
// time (Unix seconds), SE_DATA bytes 17-18 points * 2, SE_DATA2 byte 35 the billing method (getu.tmp's
// kanja_seikyu) and byte 61 the paper after calculation. The visits that no insurance covers of the patients
// calculated, and a missing getu.tmp or sorting, are written to getu832.err; the exit code is then 1 (2 without
// getu.tmp).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace GetuHosts
{
    static class Getusb
    {
        const string SeisanLayout = "SE_PIDNUM I 3,SE_KIND B 1,SE_SYUBETU B 2,SE_ORGSEI9 I 4,SE_SEI9BI I 3,SE_FROM I 3,SE_TO I 3," +
            "SE_HOTEN I 4,SE_TOTAL I 4,SE_TIME I 4,SE_HOSP I 2,SE_DATA B 64,SE_DATA2 B 64";
        internal const string KhhdLayout = "KANJA I 4,PAPERID I 4,HOHDL I 4,ROHDL I 4,KO1HDL I 4,KO2HDL I 4,KO3HDL I 4,SEMONTH I 4," +
            "SIMONTH I 4,KIKAN I 4,BYOINID I 4,HOTEN I 4,ROTEN I 4,KO1TEN I 4,KO3TEN I 4,YOMI C 40,TEISHUTU C 40,BATCH_NO C 10";

        static readonly string[] MethodNames = { "当月分", "月遅れ", "返戻", "月送り", "月送り(請求月未定)" };

        static int Main(string[] args)
        {
            var errors = new List<KeyValuePair<int, string>>();
            string tmp = args.FirstOrDefault(a => !a.StartsWith("/"));
            if (tmp == null || !File.Exists(tmp))
            {
                Fail(new List<string> { "getu.tmp がありません。" });
                return 2;
            }
            Func<string, bool> has = s => args.Any(a => a.Equals(s, StringComparison.OrdinalIgnoreCase));
            Func<string, int?> number = s =>
            {
                string a = args.FirstOrDefault(x => x.StartsWith(s, StringComparison.OrdinalIgnoreCase));
                int n;
                return a != null && int.TryParse(a.Substring(s.Length), out n) ? n : (int?)null;
            };

            var t = new GetuTmpFile(tmp);
            if (Reports.IsReportRun(t, args))
            {
                Output(Reports.Make(t, args), args);
                return 0;
            }
            HashSet<string> sorted = Claims.ReadListKeys(Claims.ListFile);
            if (sorted == null)
            {
                Fail(new List<string> { "用紙仕分けの結果がありません。用紙仕分けをしてから計算してください。" });
                return 1;
            }
            List<Claim> claims = Claims.Build(t, errors).Where(c => sorted.Contains(c.Key)).ToList();

            var output = new List<string>();
            if (has("/Z15"))
            {
                output.AddRange(Shougou(t, claims));
                errors.Clear();
            }
            else
            {
                List<int> papers = t.Numbers("paperid");
                List<string> hohdl = t.Section("hohdlshitei");
                int? atLeast = number("/Z10:"), under = number("/Z11:");
                bool kari = has("/Z9"), fukusha = has("/Fu"), write = !kari && !fukusha;
                claims = claims.Where(c => papers == null || papers.Contains(c.PaperId))
                    .Where(c => hohdl == null || !hohdl.Any(h => h.StartsWith(c.Pidnum + "-")) || hohdl.Contains(c.Pidnum + "-" + c.Hdl))
                    .Where(c => (atLeast == null || c.Points >= atLeast) && (under == null || c.Points < under))
                    .Where(c => !has("/Z12"))
                    .ToList();

                var seisan = Open("seisan.dbf", SeisanLayout, new[] { "seisan.ndx SE_PIDNUM SE_TO", "se_to.ndx SE_TO SE_PIDNUM", "sei9bi.ndx SE_SEI9BI SE_PIDNUM" });
                var khhd = has("/Z3") && write ? Open("khhd.dbf", KhhdLayout, new[] { "khhd.ndx KANJA PAPERID HOHDL SIMONTH", "khhd2.ndx SEMONTH KANJA PAPERID HOHDL SIMONTH" }) : null;
                var khms = khhd != null ? ClaimLines.Open("khms") : null;
                var ddhd = write && (has("/Z19") || has("/Z33")) ? Open("ddhd.dbf", KhhdLayout, new[] { "ddhd.ndx KANJA PAPERID HOHDL SIMONTH", "ddhd2.ndx SEMONTH KANJA PAPERID HOHDL SIMONTH" }) : null;
                var ddms = ddhd != null ? ClaimLines.Open("ddms") : null;
                var done = new List<Claim>();
                foreach (Claim c in claims)
                {
                    if (ddhd != null && c.PaperId % 2 == (has("/Z33") ? 0 : 1)) c.PaperId += c.PaperId % 2 == 1 ? 1 : -1;
                    bool found = Seek(seisan, "seisan.ndx", new[] { "SE_PIDNUM", "SE_TO" }, new[] { c.Pidnum, Month.EndComeh(t.Year, t.Month) },
                        f => (Convert.ToInt32(PantbObject.GetFieldValue("SE_KIND", f), 16) & 0xff) == c.PaperId
                             && int.Parse(PantbObject.GetFieldValue("SE_ORGSEI9", f)) >> 16 == c.Hdl);
                    if (found && has("/K") && (Convert.ToInt32(PantbObject.GetFieldValue("SE_SYUBETU", seisan.GetFields()), 16) & 0xB00) == 0xA00)
                        continue;
                    done.Add(c);
                    output.AddRange(Receipt(t, c, kari ? "仮レセプト" : fukusha ? "複写レセプト" : "レセプト"));
                    if (!write) continue;
                    Store(seisan, found, SeisanRow(t, c));
                    if (khhd != null)
                    {
                        int[] khhdKey = { c.Pidnum, c.PaperId, c.Hdl, Month.Khhd(t.Year, t.Month) };
                        Store(khhd, Seek(khhd, "khhd.ndx", new[] { "KANJA", "PAPERID", "HOHDL", "SIMONTH" }, khhdKey, f => true), KhhdRow(t, c, has("/Z4")));
                        ClaimLines.Store(khms, t, c, c.Kokuho ? 2 : 1, null);
                    }
                    if (ddhd != null)
                    {
                        int[] ddhdKey = { c.Pidnum, c.PaperId, c.Hdl, Month.Khhd(t.Year, t.Month) };
                        Store(ddhd, Seek(ddhd, "ddhd.ndx", new[] { "KANJA", "PAPERID", "HOHDL", "SIMONTH" }, ddhdKey, f => true), KhhdRow(t, c, false) + ",KIKAN 2");
                        ClaimLines.Store(ddms, t, c, 2, has("/Z33") ? "0" : "1");
                    }
                }
                seisan.CloseDB();
                if (khhd != null) khhd.CloseDB();
                if (khms != null) khms.CloseDB();
                if (ddhd != null) { ddhd.CloseDB(); ddms.CloseDB(); }
                if (has("/L")) Claims.WriteHokenTxt(done);
                errors.RemoveAll(e => !done.Any(c => c.Pidnum == e.Key));
            }

            Output(output, args);

            if (errors.Count > 0)
            {
                Fail(errors.Select(e => e.Value).ToList());
                return 1;
            }
            return 0;
        }

        /// <summary>Prints the output (/Ze6: to the spool file getusb.prn) or writes it to the /P file.</summary>
        static void Output(List<string> output, string[] args)
        {
            if (args.Any(a => a.Equals("/Ze6", StringComparison.OrdinalIgnoreCase)))
            {
                int z6 = Array.FindIndex(args, a => a.StartsWith("/Z6", StringComparison.OrdinalIgnoreCase));
                string printer = z6 < 0 ? "" : string.Join(" ", new[] { args[z6].Substring(3) }.Concat(args.Skip(z6 + 1).TakeWhile(a => !a.StartsWith("/"))));
                output.Insert(0, "プリンタ: " + printer + "  " + DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"));
                File.AppendAllText("getusb.prn", string.Join(Environment.NewLine, output) + Environment.NewLine, Encoding.Default);
            }
            else
            {
                string file = args.Where(a => a.StartsWith("/P", StringComparison.OrdinalIgnoreCase)).Select(a => a.Substring(2).TrimStart('/')).LastOrDefault(a => a.Length > 0);
                if (file != null) File.WriteAllLines(file, output.ToArray(), Encoding.Default);
            }
        }

        static void Fail(List<string> errors)
        {
            File.WriteAllLines("getu832.err", errors.ToArray(), Encoding.Default);
            foreach (string e in errors) Console.Error.WriteLine("getusb: " + e);
        }

        /// <summary>The table opened on its first index; a missing table is made with its indexes, a missing index is made.</summary>
        internal static PantbObject Open(string dbf, string layout, string[] indexes)
        {
            var db = new PantbObject();
            if (db.OpenDB(dbf, "") != 0)
            {
                db.CreateTable(dbf, layout);
                db.OpenDB(dbf, "");
            }
            foreach (string index in indexes)
            {
                string[] f = index.Split(new[] { ' ' }, 2);
                if (db.AttachIndex(f[0]) != 0) db.CreateIndex(f[0], f[1]);
            }
            db.OpenDB(dbf, indexes[0].Split(' ')[0]);
            return db;
        }

        /// <summary>Finds the first live row with these key values (each as wide as its field) that match accepts; leaves it current.</summary>
        static bool Seek(PantbObject db, string ndx, string[] fields, int[] values, Func<string, bool> match)
        {
            string info = db.GetFieldInfo();
            var key = new StringBuilder("0x");
            int len = 0;
            for (int i = 0; i < fields.Length; i++)
            {
                string def = info.Split(',').First(d => d.StartsWith(fields[i] + " "));
                int size = int.Parse(def.Split(' ')[2]);
                key.Append(((long)values[i] & ((1L << (8 * size)) - 1)).ToString("x" + size * 2));
                len += size;
            }
            db.AttachIndex(ndx);
            db.SetKeyValueAndKeyLength(key.ToString(), len);
            for (int n = db.Select(1); n > 0; n = db.Select(2))
            {
                db.MoveTop();
                for (int i = 0; i < n; i++, db.MoveNext())
                    if (match(db.GetFields())) return true;
            }
            return false;
        }

        static void Store(PantbObject db, bool overwrite, string values)
        {
            if (!overwrite) db.Add();
            db.SetFields(values);
            db.StoreToDB(overwrite ? 1 : 0);
        }

        internal static void BillingMonth(GetuTmpFile t, out int year, out int month)
        {
            year = t.SeikyuYear;
            month = t.SeikyuMonth;
            if (year == 0 && t.Method != 4)
            {
                year = t.Year;
                month = t.Month;
            }
        }

        static string Bytes(int size, params int[] at)
        {
            var b = new byte[size];
            for (int i = 0; i + 1 < at.Length; i += 2) b[at[i]] = (byte)at[i + 1];
            return "0x" + BitConverter.ToString(b).Replace("-", "");
        }

        static string SeisanRow(GetuTmpFile t, Claim c)
        {
            int year, month;
            BillingMonth(t, out year, out month);
            int time = (int)(DateTime.UtcNow - new DateTime(1970, 1, 1)).TotalSeconds;
            return string.Format("SE_PIDNUM {0},SE_KIND 0x{1:X2},SE_SYUBETU 0x0A00,SE_ORGSEI9 {2},SE_SEI9BI {3},SE_FROM {4},SE_TO {5}," +
                                 "SE_HOTEN {6},SE_TOTAL {6},SE_TIME {7},SE_HOSP 0,SE_DATA {8},SE_DATA2 {9}",
                c.Pidnum, c.PaperId, c.Hdl << 16 | c.Sitei << 8, Month.EndComeh(year, month),
                Month.StartComeh(t.Year, t.Month), Month.EndComeh(t.Year, t.Month), c.Points, time,
                Bytes(64, 17, (c.Points * 2) >> 8, 18, (c.Points * 2) & 0xff), Bytes(64, 35, t.Method, 61, c.PaperId));
        }

        static string KhhdRow(GetuTmpFile t, Claim c, bool sabun)
        {
            int year, month;
            BillingMonth(t, out year, out month);
            Month.Next(ref year, ref month);
            return string.Format("KANJA {0},PAPERID {1},HOHDL {2},KO1HDL {3},SEMONTH {4},SIMONTH {5},KIKAN {6},HOTEN {7},BATCH_NO \"{8}\"",
                c.Pidnum, c.PaperId, c.Hdl, c.Sitei, Month.Khhd(year, month), Month.Khhd(t.Year, t.Month), c.Kokuho ? 2 : 1, c.Points,
                sabun ? DateTime.Now.ToString("yyMMddHHmm") : "");
        }

        static Dictionary<int, string> paperNames;

        /// <summary>The names of papername.txt (GetuGamen's PaperNameTable file), when it is there.</summary>
        internal static string PaperName(int paperId)
        {
            if (paperNames == null)
            {
                paperNames = new Dictionary<int, string>();
                if (File.Exists("papername.txt"))
                    foreach (string line in File.ReadAllLines("papername.txt", Encoding.UTF8))
                    {
                        string[] f = line.Split(new[] { ',' }, 2);
                        int id;
                        if (f.Length == 2 && int.TryParse(f[0], out id)) paperNames[id] = f[1].Trim();
                    }
            }
            string name;
            return paperNames.TryGetValue(paperId, out name) ? name : "";
        }

        static IEnumerable<string> Receipt(GetuTmpFile t, Claim c, string title)
        {
            int method = t.Method >= 0 && t.Method < MethodNames.Length ? t.Method : 0;
            yield return string.Format("==== {0} ====", title);
            yield return string.Format("診療年月 {0}年{1}月  {2}", t.Year, t.Month, MethodNames[method]);
            yield return string.Format("用紙 {0} {1}", c.PaperId, PaperName(c.PaperId));
            yield return string.Format("患者番号 {0}  氏名 {1}", c.Pidnum, c.Name);
            yield return string.Format("保険者番号 {0}", c.HoNo);
            yield return string.Format("診療実日数 {0}日  点数 {1}点", c.Days.Count, c.Points);
            yield return "";
        }

        /// <summary>件数照合: per paper of the sorting, its claims and those with a receipt row in seisan.dbf.</summary>
        static IEnumerable<string> Shougou(GetuTmpFile t, List<Claim> claims)
        {
            var seisan = Open("seisan.dbf", SeisanLayout, new[] { "seisan.ndx SE_PIDNUM SE_TO", "se_to.ndx SE_TO SE_PIDNUM", "sei9bi.ndx SE_SEI9BI SE_PIDNUM" });
            var lines = new List<string> { string.Format("==== 件数照合 {0}年{1}月診療分 ====", t.Year, t.Month) };
            foreach (var paper in claims.GroupBy(c => c.PaperId))
            {
                int calculated = paper.Count(c => Seek(seisan, "seisan.ndx", new[] { "SE_PIDNUM", "SE_TO" }, new[] { c.Pidnum, Month.EndComeh(t.Year, t.Month) },
                    f => (Convert.ToInt32(PantbObject.GetFieldValue("SE_KIND", f), 16) & 0xff) == c.PaperId));
                lines.Add(string.Format("用紙 {0} {1}: 仕分け {2}件  計算済み {3}件{4}", paper.Key, PaperName(paper.Key), paper.Count(), calculated,
                    calculated == paper.Count() ? "" : "  不一致"));
            }
            seisan.CloseDB();
            return lines;
        }
    }
}
