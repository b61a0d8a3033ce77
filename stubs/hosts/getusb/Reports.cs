// The getusb.exe stand-in's runs that make no receipts (see Getusb.cs), from the tables in the DRS folder:
//   総括 runs (getu.tmp mode 16, or /Z2<sumopt>): 002_GetuGamen/src/Forms/UCSoukatsu.cs and GetuMain's 出力開始 of the
//     customized 請求書 tab (mode 16, no sumopt: 当月分). sumopt.txt (GetuTmp.MakeSumOpt): [0,] mode, [taisho, 0,] -1;
//     mode 0/1 当月分, 2 月遅れ, 3 月送り, 4 返戻. The 診療報酬請求書 counts the calculated receipts in seisan.dbf billed
//     with getu.tmp's billing month (SE_SEI9BI) by that method (SE_DATA2 byte 35) per payer (社会保険診療報酬支払基金, or
//     国民健康保険団体連合会 for a 国保・退職・後期高齢 main insurance, hokname.dbf) and paper: 件数 and 点数. The
//     保険者別診療内訳書 counts them per insurer number; /Z31 outputs it alone, /Z8 leaves it out.
//     taisho 40 or 31 (the 様式 screens, FormPrintYoushiki.cs): the report 様式40 (向精神薬多剤投与, /Z30 the rules
//     before 2016/04, /Z32 those from then) or 様式31 (精神科デイ・ケア等) of the treatment months from getu.tmp's month
//     to its kikan_end: the tables hold no prescriptions or day-care records, so it lists the patients with calculated
//     receipts in those months, with their months and points.
//   患者請求書 runs (getu.tmp mode 12-14 入院, 18-20 外来; UCKanjyaSeikyusho.cs): the invoices of the patients of
//     [personno], or else of the number range kanja_num..kanja_last, for their visits (comeh.dbf) from getu.tmp's
//     month and kikan_start day to kikan_end and kikan_last_d: days, points, 医療費 (10 yen a point) and the amount
//     billed, 3割 of it rounded to 10 yen (the stand-in knows no ages or 負担割合). comeh holds outpatient visits only,
//     so an 入院 run finds no one. Mode 12/18 (/Z14) records each invoice in deal.dbf (index dnum.ndx on PIDNUM;
//     an invoice of the same patient, kind and period is replaced), 13/19 (/Z14) only outputs, 14/20 removes the
//     records of those patients that overlap the period.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace GetuHosts
{
    static class Reports
    {
        const string DealLayout = "PIDNUM I 3,DL_KIND I 1,DL_FROM I 3,DL_TO I 3,DL_TOTAL I 4,DL_FUTAN I 4,DL_TIME I 4";
        static readonly string[] MethodNames = { "当月分", "月遅れ", "返戻", "月送り" };
        static readonly int[] MethodOfMode = { 0, 0, 1, 3, 2 };

        public static bool IsReportRun(GetuTmpFile t, string[] args)
        {
            return t.Mode >= 12 && t.Mode <= 20 || SumOptFile(args) != null;
        }

        public static List<string> Make(GetuTmpFile t, string[] args)
        {
            Func<string, bool> has = s => args.Any(a => a.Equals(s, StringComparison.OrdinalIgnoreCase));
            if (t.Mode != 16 && SumOptFile(args) == null)
                return Seikyusho(t, t.Mode <= 14, t.Mode == 12 || t.Mode == 18, t.Mode == 14 || t.Mode == 20);
            int mode = 0, taisho = 0;
            string file = SumOptFile(args);
            if (file != null && File.Exists(file))
            {
                var v = File.ReadAllLines(file, Encoding.Default).Select(l => { int n; return int.TryParse(l.Trim(), out n) ? n : 0; }).TakeWhile(n => n != -1).ToList();
                if (v.Count == 4)
                    v.RemoveAt(0);
                mode = v.Count > 0 ? v[0] : 0;
                taisho = v.Count > 1 ? v[1] : 0;
            }
            if (taisho == 40 || taisho == 31)
                return Youshiki(t, taisho, has("/Z32"));
            return Soukatsu(t, MethodOfMode[mode >= 0 && mode < 5 ? mode : 0], !has("/Z31"), !has("/Z8"));
        }

        static string SumOptFile(string[] args)
        {
            string a = args.FirstOrDefault(x => x.StartsWith("/Z2", StringComparison.OrdinalIgnoreCase) && x.Length > 3);
            return a == null ? null : a.Substring(3);
        }

        class Receipt
        {
            public int Pidnum, PaperId, Hdl, Points, SeTo;
        }

        /// <summary>The calculated receipts of seisan.dbf (live, SE_SYUBETU a month's calculation).</summary>
        static List<Receipt> Receipts(Func<Dictionary<string, string>, bool> where)
        {
            return Tables.Read("seisan.dbf")
                .Where(r => (Convert.ToInt32(r["SE_SYUBETU"], 16) & 0x900) == 0x800 && where(r))
                .Select(r => new Receipt
                {
                    Pidnum = Tables.Int(r, "SE_PIDNUM"), PaperId = Convert.ToInt32(r["SE_KIND"], 16) & 0xff,
                    Hdl = Tables.Int(r, "SE_ORGSEI9") >> 16, Points = Tables.Int(r, "SE_HOTEN"), SeTo = Tables.Int(r, "SE_TO")
                }).ToList();
        }

        static int Method(Dictionary<string, string> seisan)
        {
            string data2 = seisan["SE_DATA2"];
            return data2.Length >= 74 ? Convert.ToInt32(data2.Substring(72, 2), 16) : 0;
        }

        static List<string> Soukatsu(GetuTmpFile t, int method, bool seikyusho, bool uchiwake)
        {
            int year = t.SeikyuYear != 0 ? t.SeikyuYear : t.Year, month = t.SeikyuYear != 0 ? t.SeikyuMonth : t.Month;
            int sei9bi = Month.EndComeh(year, month);
            List<Receipt> receipts = Receipts(r => Tables.Int(r, "SE_SEI9BI") == sei9bi && Method(r) == method);
            var insurances = Tables.Read("hokname.dbf").ToLookup(r => Tables.Int(r, "PIDNUM") + "-" + Tables.Int(r, "HO_HDL"));
            Func<Receipt, Dictionary<string, string>> insurance = c => insurances[c.Pidnum + "-" + c.Hdl].FirstOrDefault();
            Func<IEnumerable<Receipt>, string> total = l => string.Format("{0}件  {1}点", l.Count(), l.Sum(c => c.Points));
            string title = string.Format("{0}年{1}月診療分（{2}）", year, month, MethodNames[method]);

            var lines = new List<string>();
            if (seikyusho)
            {
                lines.Add("==== 診療報酬請求書（総括） ====");
                lines.Add(title);
                foreach (var payer in receipts.GroupBy(c => insurance(c) != null && new Insurance { Shurui = Tables.Int(insurance(c), "HO_SHURUI") }.IsKokuho).OrderBy(g => g.Key))
                {
                    lines.Add(payer.Key ? "国民健康保険団体連合会" : "社会保険診療報酬支払基金");
                    foreach (var paper in payer.GroupBy(c => c.PaperId).OrderBy(g => g.Key))
                        lines.Add(string.Format("  用紙 {0} {1}  {2}", paper.Key, Getusb.PaperName(paper.Key), total(paper)));
                    lines.Add("  小計  " + total(payer));
                }
                lines.Add("合計  " + total(receipts));
                lines.Add("");
            }
            if (uchiwake)
            {
                lines.Add("==== 保険者別診療内訳書 ====");
                lines.Add(title);
                foreach (var insurer in receipts.GroupBy(c => insurance(c) == null ? "" : insurance(c)["HO_NO"]).OrderBy(g => g.Key))
                    lines.Add(string.Format("保険者番号 {0}  {1}", insurer.Key, total(insurer)));
                lines.Add("");
            }
            return lines;
        }

        static List<string> Youshiki(GetuTmpFile t, int taisho, bool h28)
        {
            int from = Month.EndComeh(t.Year, t.Month), to = Month.EndComeh(t.EndYear, t.EndMonth);
            List<Receipt> receipts = Receipts(r => Tables.Int(r, "SE_TO") >= from && Tables.Int(r, "SE_TO") <= to);
            var names = Tables.Read("person.dbf").ToDictionary(r => Tables.Int(r, "PIDNUM"), r => r.ContainsKey("PNAME") ? r["PNAME"] : "");
            var lines = new List<string> {
                taisho == 40 ? "==== 様式40 向精神薬多剤投与に係る報告書（" + (h28 ? "平成28年4月から" : "平成28年3月まで") + "） ===="
                             : "==== 様式31 精神科デイ・ケア等の実施状況 ====",
                string.Format("対象期間 {0}年{1}月～{2}年{3}月診療分", t.Year, t.Month, t.EndYear, t.EndMonth) };
            foreach (var patient in receipts.GroupBy(c => c.Pidnum).OrderBy(g => g.Key))
            {
                string name;
                names.TryGetValue(patient.Key, out name);
                string months = string.Join(", ", patient.GroupBy(c => c.SeTo).OrderBy(g => g.Key)
                    .Select(m => string.Format("{0}年{1}月 {2}点", 1985 + (m.Key >> 8) / 12, (m.Key >> 8) % 12 + 1, m.Sum(c => c.Points))));
                lines.Add(string.Format("患者番号 {0}  {1}  {2}", patient.Key, name, months));
            }
            lines.Add(string.Format("対象患者 {0}名", receipts.Select(c => c.Pidnum).Distinct().Count()));
            lines.Add("");
            return lines;
        }

        static List<string> Seikyusho(GetuTmpFile t, bool nyuin, bool write, bool undo)
        {
            DateTime start = new DateTime(t.Year, t.Month, Math.Min(Math.Max(t.DayFrom, 1), DateTime.DaysInMonth(t.Year, t.Month)));
            DateTime end = new DateTime(t.EndYear, t.EndMonth, Math.Min(t.DayTo > 0 ? t.DayTo : 31, DateTime.DaysInMonth(t.EndYear, t.EndMonth)));
            int first = Month.Cvisit(start.Year, start.Month, start.Day), last = Month.Cvisit(end.Year, end.Month, end.Day);
            List<int> persons = t.Numbers("personno");
            Func<int, bool> wanted = pid => persons != null ? persons.Contains(pid) : pid >= t.PidnumStart && (t.PidnumEnd < 0 || pid <= t.PidnumEnd);
            int kind = nyuin ? 1 : 2;
            string kindName = nyuin ? "入院" : "外来";

            var db = new PantbObject();
            if (db.OpenDB("deal.dbf", "") != 0)
            {
                db.CreateTable("deal.dbf", DealLayout);
                db.OpenDB("deal.dbf", "");
                db.CreateIndex("dnum.ndx", "PIDNUM");
            }
            // The invoices recorded before for these patients that overlap the period: removed when undone or issued again.
            int removed = 0;
            for (int n = db.Select(1); n > 0; n = db.Select(2))
            {
                db.MoveTop();
                for (int i = 0; i < n; i++, db.MoveNext())
                {
                    string f = db.GetFields();
                    if (f.StartsWith("*") || !wanted(Field(f, "PIDNUM")) || Field(f, "DL_KIND") != kind)
                        continue;
                    bool overlaps = Field(f, "DL_FROM") <= last && Field(f, "DL_TO") >= first;
                    bool same = Field(f, "DL_FROM") == first && Field(f, "DL_TO") == last;
                    if (undo && overlaps || write && same)
                    {
                        db.RemoveFromDB();
                        removed++;
                    }
                }
            }

            var lines = new List<string>();
            if (undo)
                lines.Add(string.Format("患者請求書（{0}）の記録を取り消しました: {1}件", kindName, removed));
            else
            {
                // comeh.dbf holds the outpatient visits: an 入院 run has none.
                var visits = nyuin ? new List<Dictionary<string, string>>() : Tables.Read("comeh.dbf")
                    .Where(r => wanted(Tables.Int(r, "PIDNUM")) && Tables.Int(r, "CVISIT") >= first && Tables.Int(r, "CVISIT") <= last + 7).ToList();
                var names = Tables.Read("person.dbf").ToDictionary(r => Tables.Int(r, "PIDNUM"), r => r.ContainsKey("PNAME") ? r["PNAME"] : "");
                foreach (var patient in visits.GroupBy(r => Tables.Int(r, "PIDNUM")).OrderBy(g => g.Key))
                {
                    int points = patient.Sum(r => Tables.Int(r, "TENSU"));
                    int total = points * 10, futan = (total * 3 / 10 + 5) / 10 * 10;
                    string name;
                    names.TryGetValue(patient.Key, out name);
                    lines.Add(string.Format("==== 患者請求書（{0}） ====", kindName));
                    lines.Add(string.Format("患者番号 {0}  {1} 様", patient.Key, name));
                    lines.Add(string.Format("期間 {0:yyyy/MM/dd}～{1:yyyy/MM/dd}", start, end));
                    lines.Add("診療日 " + string.Join(", ", patient.Select(r => Tables.Int(r, "CVISIT")).Distinct().OrderBy(c => c)
                        .Select(c => string.Format("{0}/{1}", (c >> 8) % 12 + 1, (c & 0xff) >> 3))));
                    lines.Add(string.Format("点数 {0}点  医療費 {1:#,0}円", points, total));
                    lines.Add(string.Format("ご請求額 {0:#,0}円", futan));
                    lines.Add("");
                    if (write)
                    {
                        db.Add();
                        db.SetFields(string.Format("PIDNUM {0},DL_KIND {1},DL_FROM {2},DL_TO {3},DL_TOTAL {4},DL_FUTAN {5},DL_TIME {6}",
                            patient.Key, kind, first, last, total, futan, (int)(DateTime.UtcNow - new DateTime(1970, 1, 1)).TotalSeconds));
                        db.StoreToDB(0);
                    }
                }
                if (lines.Count == 0)
                    lines.Add(string.Format("患者請求書（{0}）: {1:yyyy/MM/dd}～{2:yyyy/MM/dd}に対象の患者はいません。", kindName, start, end));
            }
            db.CloseDB();
            return lines;
        }

        static int Field(string fields, string name)
        {
            int n;
            return int.TryParse(PantbObject.GetFieldValue(name, fields), out n) ? n : -1;
        }
    }
}
