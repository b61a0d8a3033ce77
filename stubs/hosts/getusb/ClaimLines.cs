// Part of the stand-in for getusb.exe, the maker's calculation engine (Getusb.cs): the claim lines (電算 records)
// that a calculation writes beside the header rows, in the table layout that 003_RECDN2KH imports into its claim
// files (ImportFromDB, WriteDetailRecord; the layouts are in 003_RECDN2KH/tests/ClaimTables.vb):
//   レセ電 run (/Z3): khms.dbf (khms.ndx KANJA PAPERID HOHDL SIMONTH), beside khhd.dbf's header row, the records of
//     each claim in NUMBER order: IR (JOB NON, the file's header record), RE (JOB NUM: 003 puts the record number
//     between DATA0 and DATA1), HO and, with a designated insurance, KO (JOB WRT). A claim calculated again has its
//     rows replaced.
//   DPC data run (/Z19 入院, /Z33 外来): ddms.dbf (ddms.ndx), beside ddhd.dbf's header row (KIKAN 2), one EF line
//     (RECORD EF, JOB WRT) per visit day, which 003's OutputDPCData writes to the EF file.
// What the tables hold is filled in: the facility from home.dat (home_str9 the prefecture, home_str5's digits the
// facility code), the patient's number and name (person.dbf), the insurer numbers (hokname.dbf), the visit days and
// their points (comeh.dbf). The rest (the facility's name, sex, birth date, 記号・番号, diseases, procedures) is not
// in them and stays empty. レセプト種別 (医科, 入院外, no ages): 後期高齢 13x8, 退職 14x2 / 14x6, else 11x2 (本人) /
// 11x6 (家族), x = 1 + the number of 公費.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace GetuHosts
{
    static class ClaimLines
    {
        const string MsLayout = "KANJA I 4,PAPERID I 4,HOHDL I 4,SIMONTH I 4,ROHDL I 4,KO1HDL I 4,KO2HDL I 4,SEMONTH I 4," +
            "KIKAN I 4,NUMBER I 4,RECORD C 2,JOB C 3,DATA0 C 200,DATA1 C 200,DATA2 C 200,DATA3 C 200,EXTRA C 40";

        static List<Dictionary<string, string>> insurances, visits;

        /// <summary>khms or ddms (.dbf with its .ndx), made when missing.</summary>
        public static PantbObject Open(string name)
        {
            return Getusb.Open(name + ".dbf", MsLayout, new[] { name + ".ndx KANJA PAPERID HOHDL SIMONTH" });
        }

        /// <summary>Replaces the claim's rows with its records: the claim file's (nyugaiKubun null) or the EF lines ("0" 外来, "1" 入院).</summary>
        public static void Store(PantbObject ms, GetuTmpFile t, Claim c, int kikan, string nyugaiKubun)
        {
            int year, month;
            Getusb.BillingMonth(t, out year, out month);
            Month.Next(ref year, ref month);
            int semonth = Month.Khhd(year, month), simonth = Month.Khhd(t.Year, t.Month);
            ms.AttachIndex(Path.GetFileNameWithoutExtension(ms.GetTablename()) + ".ndx");
            ms.SetKeyValueAndKeyLength(string.Format("0x{0:x8}{1:x8}{2:x8}{3:x8}", c.Pidnum, c.PaperId, c.Hdl, simonth), 16);
            for (int n = ms.Select(1); n > 0; n = ms.Select(2))
            {
                ms.MoveTop();
                for (int i = 0; i < n; i++, ms.MoveNext()) ms.RemoveFromDB();
            }
            List<string[]> records = nyugaiKubun == null ? Records(c, kikan, semonth, simonth) : EfLines(t, c, nyugaiKubun);
            for (int i = 0; i < records.Count; i++)
            {
                ms.Add();
                ms.SetFields(string.Format("KANJA {0},PAPERID {1},HOHDL {2},KO1HDL {3},SEMONTH {4},SIMONTH {5},KIKAN {6},NUMBER {7}," +
                    "RECORD \"{8}\",JOB \"{9}\",DATA0 \"{10}\",DATA1 \"{11}\"", c.Pidnum, c.PaperId, c.Hdl, c.Sitei, semonth, simonth, kikan,
                    i + 1, records[i][0], records[i][1], records[i][2], records[i][3]));
                ms.StoreToDB(0);
            }
        }

        /// <summary>IR, RE, HO [, KO] as (RECORD, JOB, DATA0, DATA1).</summary>
        static List<string[]> Records(Claim c, int kikan, int semonth, int simonth)
        {
            Dictionary<string, string> main = Insurance(c.Pidnum, c.Hdl), kouhi = c.Sitei != 0 ? Insurance(c.Pidnum, c.Sitei) : null;
            string[] re = new string[38];
            re[0] = "RE";
            re[2] = Shubetsu(main, kouhi != null);
            re[3] = simonth.ToString();
            re[4] = "'" + c.Name + "'";
            re[13] = c.Pidnum.ToString();
            var records = new List<string[]>
            {
                new[] { "IR", "NON", string.Join(",", "IR", kikan, Home("home_str9"), 1, new string(Home("home_str5").Where(char.IsDigit).ToArray()), "", "", semonth, "00", ""), "" },
                new[] { "RE", "NUM", "RE,", "," + string.Join(",", re.Skip(2)) },
                new[] { "HO", "WRT", Fields(15, "HO", c.HoNo, "", "", c.Days.Count, c.Points), "" },
            };
            if (kouhi != null)
                records.Add(new[] { "KO", "WRT", Fields(12, "KO", kouhi["HO_NO"], "", "", c.Days.Count, c.Points), "" });
            return records;
        }

        /// <summary>One EF line per visit day (施設コード, データ識別番号, 退院・入院年月日, 順序番号, the day's points, 保険者番号, 種別, 実施年月日, 入外区分).</summary>
        static List<string[]> EfLines(GetuTmpFile t, Claim c, string nyugaiKubun)
        {
            string facility = Home("home_str9").PadLeft(2, '0') + new string(Home("home_str5").Where(char.IsDigit).ToArray());
            string shubetsu = Shubetsu(Insurance(c.Pidnum, c.Hdl), c.Sitei != 0);
            string first = new DateTime(t.Year, t.Month, c.Days.Min).ToString("yyyyMMdd");
            int from = Month.StartComeh(t.Year, t.Month), to = Month.EndComeh(t.Year, t.Month), order = 0;
            if (visits == null) visits = Tables.Read("comeh.dbf");
            return c.Days.Select(day =>
            {
                int points = visits.Where(v => Tables.Int(v, "PIDNUM") == c.Pidnum && Tables.Int(v, "CVISIT") >= from && Tables.Int(v, "CVISIT") <= to
                                               && (Tables.Int(v, "CVISIT") & 0xff) >> 3 == day).Sum(v => Tables.Int(v, "TENSU"));
                string line = Fields(31, facility, c.Pidnum.ToString("D10"), "00000000", nyugaiKubun == "1" ? first : "00000000", "", ++order, 0,
                    "", "", "", "", "", "", points, 0, points, "", points, 0, 0, 1, c.HoNo, shubetsu, new DateTime(t.Year, t.Month, day).ToString("yyyyMMdd"),
                    "", "", "", "", "", nyugaiKubun, "");
                return new[] { "EF", "WRT", line, "" };
            }).ToList();
        }

        static string Shubetsu(Dictionary<string, string> main, bool withKouhi)
        {
            int shurui = main == null ? 0 : Tables.Int(main, "HO_SHURUI");
            bool kouki = shurui / 2 == 39;
            return "1" + (kouki ? "3" : shurui / 2 == 67 ? "4" : "1") + (withKouhi ? "2" : "1") + (kouki ? "8" : shurui % 2 == 1 ? "6" : "2");
        }

        /// <summary>A record of count fields, the given ones first, the rest empty.</summary>
        static string Fields(int count, params object[] values)
        {
            return string.Join(",", values.Concat(Enumerable.Repeat((object)"", count - values.Length)));
        }

        static Dictionary<string, string> Insurance(int pidnum, int hdl)
        {
            if (insurances == null) insurances = Tables.Read("hokname.dbf");
            return insurances.FirstOrDefault(r => Tables.Int(r, "PIDNUM") == pidnum && Tables.Int(r, "HO_HDL") == hdl);
        }

        /// <summary>A value of home.dat ("key=value" lines, Shift_JIS) in the current folder; "" when absent.</summary>
        static string Home(string key)
        {
            string file = Directory.GetFiles(".").FirstOrDefault(f => Path.GetFileName(f).Equals("home.dat", StringComparison.OrdinalIgnoreCase));
            if (file == null) return "";
            string line = File.ReadAllLines(file, Encoding.GetEncoding(932)).FirstOrDefault(l => l.StartsWith(key + "="));
            return line == null ? "" : line.Substring(key.Length + 1).Trim();
        }
    }
}
