// Shared by the stand-ins for the maker's sorter hnmai832.exe and its calculation and print engine getusb.exe
// (Hnmai832.cs, Getusb.cs), which GetuGamen starts in the DRS folder: getu.tmp as GetuGamen writes it
// (002_GetuGamen/src/GetuTmp.cs MakeGetuTmp and the Make...List methods), the month's claims worked out from the
// tables through the pantb stand-in, and getu.lst, the sorter's result that the engine calculates.
//
// The tables read (names in any case, in the current folder):
//   person.dbf   PIDNUM, PNAME                         the patients
//   comeh.dbf    PIDNUM, CVISIT, TENSU                 one row per visit: the visit code (months from 1985/01 * 256
//                                                      + day * 8, as Funcs.make_cvisit) and the visit's points
//   hokname.dbf  PIDNUM, HO_HDL, HO_NO, HO_SHURUI,     the patient's insurances: handle, insurer number, kind
//                HO_KAISHI, HO_SHUURYO                 (law number * 2, + 1 for a 家族), valid from / to (0xYYMMDD,
//                                                      year from 1900; 0x000000 = open)
// A claim is one patient's visits of the month under one main insurance (国保, 社保, 後期高齢, the law numbers of
// Funcs.GetHokenKaishibi): on each visit day the first valid main insurance of the patient (in handle order) is
// the one used, and the first valid other insurance (公費) is its designated insurance. A visit with no valid main
// insurance belongs to no claim. The paper (用紙) follows from the main insurance: 社保 本人 3, 社保 家族 4,
// 国保 7, 退職 (67) 8, 後期高齢 (39) 37. The stand-in has no ages, so every claim is of the category 通常.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace GetuHosts
{
    /// <summary>getu.tmp: the 23 value lines, then sections such as [personno], [paperid], [maisuu].</summary>
    class GetuTmpFile
    {
        public readonly string Path;
        readonly List<string> values = new List<string>();
        readonly List<KeyValuePair<string, List<string>>> sections = new List<KeyValuePair<string, List<string>>>();

        public GetuTmpFile(string path)
        {
            Path = path;
            List<string> current = null;
            foreach (string raw in File.ReadAllLines(path, Encoding.Default))
            {
                string line = raw.Trim();
                if (line.StartsWith("["))
                {
                    current = new List<string>();
                    sections.Add(new KeyValuePair<string, List<string>>(line.ToLowerInvariant(), current));
                }
                else if (current != null)
                {
                    if (line.Length > 0) current.Add(line);
                }
                else values.Add(line);
            }
        }

        int Value(int lineNo)
        {
            int v;
            return lineNo <= values.Count && int.TryParse(values[lineNo - 1], out v) ? v : 0;
        }

        public int Mode { get { return Value(1); } }
        public int Year { get { return Value(2) + 1900; } }
        public int Month { get { return Value(3); } }
        public int PidnumStart { get { return Value(7); } }
        public int DayFrom { get { return Value(8); } }
        /// <summary>kikan_end: the last treatment month of the run (the treatment month unless GetuTmpParams gave another).</summary>
        public int EndYear { get { return Value(9) + 1900; } }
        public int EndMonth { get { return Value(10); } }
        public int PidnumEnd { get { return Value(14); } }
        public int DayTo { get { return Value(15); } }
        /// <summary>The billing month (0, 0 when none is given).</summary>
        public int SeikyuYear { get { return Value(20) == 0 ? 0 : Value(20) + 1900; } }
        public int SeikyuMonth { get { return Value(21); } }
        /// <summary>kanja_seikyu: 0 当月分, 1 月遅れ, 2 返戻, 3 月送り, 4 月送り with no billing month yet.</summary>
        public int Method { get { return Value(23); } }

        /// <summary>The lines of a section, or null when getu.tmp has none.</summary>
        public List<string> Section(string name)
        {
            foreach (var s in sections)
                if (s.Key == "[" + name + "]") return s.Value;
            return null;
        }

        public List<int> Numbers(string name)
        {
            List<string> lines = Section(name);
            if (lines == null) return null;
            var list = new List<int>();
            foreach (string l in lines)
            {
                int n;
                if (int.TryParse(l, out n)) list.Add(n);
            }
            return list;
        }

        /// <summary>Writes the file again with the section replaced (lines null: removed).</summary>
        public void ReplaceSection(string name, List<string> lines)
        {
            sections.RemoveAll(s => s.Key == "[" + name + "]");
            if (lines != null) sections.Add(new KeyValuePair<string, List<string>>("[" + name + "]", lines));
            var all = new List<string>(values);
            foreach (var s in sections)
            {
                all.Add(s.Key);
                all.AddRange(s.Value);
            }
            File.WriteAllLines(Path, all.ToArray(), Encoding.Default);
        }
    }

    class Insurance
    {
        public int Hdl, Shurui;
        public string HoNo;
        public DateTime From, To;

        public int Houbetu { get { return Shurui / 2; } }
        public bool Kazoku { get { return Shurui % 2 == 1; } }

        static readonly int[] Kokuho = { 110, 67, 39 };
        static readonly int[] Shaho = { 1, 2, 3, 4, 6, 7, 31, 32, 33, 34, 35, 36, 37, 63, 72, 73, 74, 75, 76, 77, 78, 111 };

        public bool IsKokuho { get { return Kokuho.Contains(Houbetu); } }
        public bool IsMain { get { return IsKokuho || Shaho.Contains(Houbetu); } }

        public int PaperId
        {
            get
            {
                if (Houbetu == 39) return 37;
                if (Houbetu == 67) return 8;
                if (IsKokuho) return 7;
                return Kazoku ? 4 : 3;
            }
        }

        public bool ValidOn(DateTime day) { return From <= day && day <= To; }
    }

    class Claim
    {
        public int Pidnum, PaperId, Hdl, Sitei, Points;
        public string Name = "", HoNo = "", Mark = "通常";
        public bool Kokuho;
        public SortedSet<int> Days = new SortedSet<int>();

        public string Key { get { return Pidnum + "," + PaperId + "," + Hdl; } }

        /// <summary>
        /// A line of getu.lst and plist.txt: pidnum,paperid,subpaperid,mark,shuhohdl,siteihoken,hosp (no sub-paper,
        /// no prescribing facility: those are a pharmacy's).
        /// </summary>
        public string ListLine { get { return string.Join(",", Pidnum, PaperId, 0, Mark, Hdl, Sitei, 0); } }
    }

    static class Month
    {
        public static int Cvisit(int year, int month, int day) { return ((year - 1985) * 12 + month - 1) * 256 + day * 8; }
        public static int StartComeh(int year, int month) { return Cvisit(year, month, 1); }
        /// <summary>The month's code as seisan.dbf keeps it (Funcs' EndComeh); 0 for no month.</summary>
        public static int EndComeh(int year, int month) { return year == 0 ? 0 : Cvisit(year, month, 31) + 7; }
        /// <summary>The era month code of khhd (DRSTsuki.KHHDMonth); 4 for no month.</summary>
        public static int Khhd(int year, int month)
        {
            if (year == 0) return 4;
            if (year > 2019 || year == 2019 && month >= 5) return 50000 + (year - 2018) * 100 + month;
            return 40000 + (year - 1988) * 100 + month;
        }
        public static void Next(ref int year, ref int month)
        {
            if (year == 0) return;
            if (++month == 13) { month = 1; year++; }
        }
    }

    static class Tables
    {
        /// <summary>Every live record of a table as field name → value (C values without their quotes).</summary>
        public static List<Dictionary<string, string>> Read(string dbf)
        {
            var rows = new List<Dictionary<string, string>>();
            var db = new PantbObject();
            if (db.OpenDB(dbf, "") != 0) return rows;
            for (int n = db.Select(1); n > 0; n = db.Select(2))
            {
                db.MoveTop();
                for (int i = 0; i < n; i++, db.MoveNext())
                {
                    string fields = db.GetFields();
                    if (fields.StartsWith("*")) continue;
                    var row = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    foreach (string name in db.GetFieldInfo().Split(',').Where(f => f.Length > 0).Select(f => f.Split(' ')[0]))
                        row[name] = (PantbObject.GetFieldValue(name, fields) ?? "").Trim().Trim('"').Trim();
                    rows.Add(row);
                }
            }
            db.CloseDB();
            return rows;
        }

        public static int Int(Dictionary<string, string> row, string name)
        {
            string v;
            int n;
            return row.TryGetValue(name, out v) && int.TryParse(v, out n) ? n : 0;
        }

        /// <summary>A 0xYYMMDD date (year from 1900); dflt when 0x000000 or absent.</summary>
        public static DateTime Date(Dictionary<string, string> row, string name, DateTime dflt)
        {
            string v;
            if (!row.TryGetValue(name, out v) || !v.StartsWith("0x") || v.Length < 8 || v == "0x000000") return dflt;
            return new DateTime(Convert.ToInt32(v.Substring(2, 2), 16) + 1900, Convert.ToInt32(v.Substring(4, 2), 16), Convert.ToInt32(v.Substring(6, 2), 16));
        }
    }

    static class Claims
    {
        public const string ListFile = "getu.lst";

        /// <summary>
        /// The claims of getu.tmp's treatment month, for the patients that its mode names (6: the number range,
        /// 7: [personno], otherwise all) and for the visit days in its day range; errors gets a line for each visit
        /// that no main insurance covers (with the patient's number). Ordered by paper, patient and handle.
        /// </summary>
        public static List<Claim> Build(GetuTmpFile t, List<KeyValuePair<int, string>> errors)
        {
            int year = t.Year, month = t.Month;
            List<int> persons = t.Mode == 7 ? t.Numbers("personno") ?? new List<int>() : null;
            Func<int, bool> wanted = pid =>
                persons != null ? persons.Contains(pid)
                : t.Mode != 6 || pid >= t.PidnumStart && (t.PidnumEnd < 0 || pid <= t.PidnumEnd);

            var names = new Dictionary<int, string>();
            foreach (var r in Tables.Read("person.dbf")) names[Tables.Int(r, "PIDNUM")] = r.ContainsKey("PNAME") ? r["PNAME"] : "";

            var insurances = new Dictionary<int, List<Insurance>>();
            foreach (var r in Tables.Read("hokname.dbf"))
            {
                int pid = Tables.Int(r, "PIDNUM");
                if (!insurances.ContainsKey(pid)) insurances[pid] = new List<Insurance>();
                insurances[pid].Add(new Insurance
                {
                    Hdl = Tables.Int(r, "HO_HDL"), Shurui = Tables.Int(r, "HO_SHURUI"), HoNo = r.ContainsKey("HO_NO") ? r["HO_NO"] : "",
                    From = Tables.Date(r, "HO_KAISHI", DateTime.MinValue), To = Tables.Date(r, "HO_SHUURYO", DateTime.MaxValue)
                });
            }
            foreach (var list in insurances.Values) list.Sort((a, b) => a.Hdl - b.Hdl);

            var claims = new Dictionary<string, Claim>();
            int first = Month.StartComeh(year, month), last = Month.EndComeh(year, month);
            var visits = Tables.Read("comeh.dbf")
                .Select(r => new { Pid = Tables.Int(r, "PIDNUM"), Cvisit = Tables.Int(r, "CVISIT"), Ten = Tables.Int(r, "TENSU") })
                .Where(v => v.Cvisit >= first && v.Cvisit <= last && wanted(v.Pid))
                .OrderBy(v => v.Pid).ThenBy(v => v.Cvisit);
            int dayFrom = t.DayFrom > 0 ? t.DayFrom : 1, dayTo = t.DayTo > 0 ? t.DayTo : 31;
            foreach (var v in visits)
            {
                int d = (v.Cvisit & 0xff) >> 3;
                if (d < dayFrom || d > dayTo || d > DateTime.DaysInMonth(year, month)) continue;
                DateTime day = new DateTime(year, month, d);
                List<Insurance> own;
                insurances.TryGetValue(v.Pid, out own);
                own = own ?? new List<Insurance>();
                Insurance main = own.FirstOrDefault(i => i.IsMain && i.ValidOn(day));
                if (main == null)
                {
                    errors.Add(new KeyValuePair<int, string>(v.Pid, string.Format("患者番号{0} {1}年{2}月{3}日: 受診日に有効な保険がありません。", v.Pid, year, month, d)));
                    continue;
                }
                Insurance kouhi = own.FirstOrDefault(i => !i.IsMain && i.ValidOn(day));
                string key = v.Pid + "," + main.PaperId + "," + main.Hdl;
                Claim c;
                if (!claims.TryGetValue(key, out c))
                {
                    string name;
                    names.TryGetValue(v.Pid, out name);
                    claims[key] = c = new Claim { Pidnum = v.Pid, PaperId = main.PaperId, Hdl = main.Hdl, HoNo = main.HoNo, Kokuho = main.IsKokuho, Name = name ?? "" };
                }
                if (c.Sitei == 0 && kouhi != null) c.Sitei = kouhi.Hdl;
                c.Days.Add(d);
                c.Points += v.Ten;
            }
            return claims.Values.OrderBy(c => c.PaperId).ThenBy(c => c.Pidnum).ThenBy(c => c.Hdl).ToList();
        }

        public static void WriteList(string path, IEnumerable<Claim> claims)
        {
            File.WriteAllLines(path, claims.Select(c => c.ListLine).ToArray(), Encoding.Default);
        }

        /// <summary>The keys (pidnum,paperid,handle) of a list file; null when there is none.</summary>
        public static HashSet<string> ReadListKeys(string path)
        {
            if (!File.Exists(path)) return null;
            var keys = new HashSet<string>();
            foreach (string line in File.ReadAllLines(path, Encoding.Default))
            {
                string[] f = line.Split(',');
                if (f.Length >= 7) keys.Add(f[0].Trim() + "," + f[1].Trim() + "," + f[4].Trim());
            }
            return keys;
        }

        /// <summary>hoken.txt: one line per claim, pidnum,name,paperid,insurer number,points.</summary>
        public static void WriteHokenTxt(IEnumerable<Claim> claims)
        {
            File.WriteAllLines("hoken.txt", claims.Select(c => string.Join(",", c.Pidnum, c.Name, c.PaperId, c.HoNo, c.Points)).ToArray(), Encoding.Default);
        }
    }
}
