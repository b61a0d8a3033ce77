/*
 * Writes and reads the plain-text parameter files getu.tmp and sumopt.txt in the current
 * directory, using the system default encoding. MakeGetuTmp overwrites getu.tmp with a fixed
 * sequence of positional lines. MakePaperIdList, MakePersonList, MakeHohdlList and MakeCHosp each
 * append a bracketed section, so they must be called after it or MakeGetuTmp will erase their
 * output. ReadGetuTmpMaisuu parses the [maisuu] section of the same file into YoushiItem lists.
 * ReceptOutMethod is a closed set of output modes carrying integer codes and display names.
 * DBFExtracter copies filtered DBF records into a new folder, using person numbers taken from
 * seisan.dbf as keys for the later tables.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;

using GetuGamen.Forms;
using System.Collections.ObjectModel;

namespace GetuGamen
{


    public class GetuTmp
    {
        /// <summary>
        /// Both names are relative paths, so every reader and writer here resolves them against the
        /// process's current directory.
        /// </summary>
        public static readonly string GETU_TMP_FILENAME = "getu.tmp";
        public static readonly string SUMOPT_FILENAME = "sumopt.txt";

        /// <summary>
        /// Optional range for the six-argument MakeGetuTmp. When it is null, fixed defaults are
        /// written instead: person start 0, start day 1, person end -1, end day 31.
        /// </summary>
        public class GetuTmpParams
        {
            public int KaishiNichi;
            public int ShuryoNichi;
            public int PidnumStart;
            public int PidnumEnd;
            /// <summary>
            /// When null, the end year and month written are those of the treatment month.
            /// </summary>
            public DRSTsuki ShuryoTsuki;
        }

        /// <summary>
        /// The integer value of the chosen member becomes the first line of getu.tmp.
        /// </summary>
        public enum HnmainMode
        {
            HajimeKara = 1,
            HanniShitei = 6,
            ChokusetuShitei = 7,

            SeikyuWriteNyuin = 12,
            SeikyuNoWriteNyuin = 13,
            SeikyuUndoNyuin = 14,

            Soukatsu = 16,

            SeikyuWriteGairai = 18,
            SeikyuNoWriteGairai = 19,
            SeikyuUndoGairai = 20
        }

        public GetuTmp()
        {
        }

        /// <summary>
        /// Maps the output mode to the integer code that gets written. SABUN becomes TOUGETSU (0)
        /// when the two months are Equal, and TSUKI_OKURE (1) when they differ. HENREI_SABUN
        /// becomes HENREI (2). The == comparisons work because every mode is one of the shared
        /// static instances.
        /// </summary>
        public void MakeGetuTmp(DRSTsuki shinryoTsuki, DRSTsuki seikyuTsuki, ReceptOutMethod seikyuMode, GetuTmp.HnmainMode mode, List<int> personList)
        {
            if(seikyuMode == ReceptOutMethod.SABUN)
            {
                seikyuMode = ReceptOutMethod.TOUGETSU;
                if(!shinryoTsuki.Equals(seikyuTsuki))
                {
                    seikyuMode = ReceptOutMethod.TSUKI_OKURE;
                }
            }

            if(seikyuMode == ReceptOutMethod.HENREI_SABUN)
            {
                seikyuMode = ReceptOutMethod.HENREI;
            }

            // TSUKI_OKURI normally writes 3. When the billing month's year-from-1900 and month are
            // both 0, 4 is written instead.
            int mode_pr = seikyuMode.IntValue();
            if(seikyuMode == ReceptOutMethod.TSUKI_OKURI &&
                seikyuTsuki.YearFrom1900 == 0 && seikyuTsuki.Month == 0)
            {
                mode_pr = 4;
            }


            MakeGetuTmp(shinryoTsuki, seikyuTsuki, mode_pr, mode, personList, null);
        }
        /// <summary>
        /// Unlike the ReceptOutMethod overload, this one writes the given code as is, with no
        /// mapping.
        /// </summary>
        public void MakeGetuTmp(DRSTsuki shinryoTsuki, DRSTsuki seikyuTsuki, int seikyuMode, GetuTmp.HnmainMode mode, List<int> personList)
        {
            MakeGetuTmp(shinryoTsuki, seikyuTsuki, seikyuMode, mode, personList, null);
        }


        /// <summary>
        /// Rewrites getu.tmp from scratch, since append is false. Every value sits on its own line,
        /// and the consumer finds fields only by their position. Each constant line therefore has
        /// to stay, because removing or reordering one shifts every later field.
        /// </summary>
        public void MakeGetuTmp(DRSTsuki shinryoTsuki, DRSTsuki seikyuTsuki, int seikyuMode, GetuTmp.HnmainMode mode, List<int> personList, GetuTmpParams gparams)
        {
            using (StreamWriter sw = new StreamWriter(GETU_TMP_FILENAME, false, Encoding.Default))
            {
                sw.WriteLine(((int)mode).ToString());                         //1: shori_kijyun
                sw.WriteLine(shinryoTsuki.YearFrom1900.ToString());                //2: ryou_year
                sw.WriteLine(shinryoTsuki.Month.ToString());                       //3: ryou_month
                sw.WriteLine("1");                      //4: ryou_nyuu
                sw.WriteLine("0");                      //5: service_year
                sw.WriteLine("0");                      //6: service_month
                if(gparams != null)
                    sw.WriteLine(gparams.PidnumStart.ToString());           //7: kanja_num
                else
                    sw.WriteLine("0");
                if(gparams != null)
                    sw.WriteLine(gparams.KaishiNichi.ToString());           //8: kikan_start
                else
                    sw.WriteLine("1");                      //8: kikan_start

                //9: kikan_end_ym,             //10: kikan_end_d
                if (gparams != null)
                {
                    // The end year and month come from ShuryoTsuki when it is set, otherwise from
                    // the treatment month. Either way, two lines are written.
                    if (gparams.ShuryoTsuki != null)
                    {
                        sw.WriteLine(gparams.ShuryoTsuki.YearFrom1900.ToString());
                        sw.WriteLine(gparams.ShuryoTsuki.Month.ToString());
                    }
                    else
                    {
                        sw.WriteLine(shinryoTsuki.YearFrom1900.ToString());
                        sw.WriteLine(shinryoTsuki.Month.ToString());
                    }
                }
                else
                {
                    sw.WriteLine(shinryoTsuki.YearFrom1900.ToString());
                    sw.WriteLine(shinryoTsuki.Month.ToString());       
                }
                sw.WriteLine("9"); //day
                sw.WriteLine("1");                      //11: range_kbn
                sw.WriteLine("4");                      //12: tokusyu_try

                if(gparams != null)
                    sw.WriteLine(gparams.PidnumEnd.ToString());             //13: kanja_last
                else
                    sw.WriteLine("-1");

                if(gparams != null)
                    sw.WriteLine(gparams.ShuryoNichi.ToString());           //14: kikan_last_d
                else
                    sw.WriteLine("31");

                sw.WriteLine("3");                      //15: syoki_input
                sw.WriteLine("0");                      //16: kanja_jyuni
                sw.WriteLine("0");                      //17: kouki_hoken                    0: tumi
                sw.WriteLine("0");                      //18: ippan_hoken 

                //19: seikyu_ym,               //20: seikyu_d
                if (seikyuTsuki != null && seikyuTsuki.YearFrom1900 != 0 && seikyuTsuki.Month != 0)
                {
                    sw.WriteLine(seikyuTsuki.YearFrom1900.ToString());
                    sw.WriteLine(seikyuTsuki.Month.ToString());
                    sw.WriteLine("31");
                }
                else
                {
                    sw.WriteLine("0");
                    sw.WriteLine("0");
                    sw.WriteLine("0");
                }

                // For example, TSUKI_OKURE passed through the first overload writes 1 here.
                sw.WriteLine(seikyuMode.ToString());                    //21: kanja_seikyu

                // A null list omits the section entirely. An empty list writes the [personno]
                // header with no numbers under it.
                if (personList != null)
                {
                    sw.WriteLine("[personno]");
                    foreach (int pidnum in personList)
                    {
                        sw.WriteLine(pidnum.ToString());
                    }
                }
            }
        }

        public void MakeSumOpt(int mode, int taisho)
        {
            // Overwrites sumopt.txt. When SOUGOU_BYOUIN equals 1, an extra leading 0 is written,
            // so the file has five lines instead of four and every later value moves down one.
            using (StreamWriter sw = new StreamWriter(SUMOPT_FILENAME, false, Encoding.Default))
            {
                if (DrsIni.Settings.SOUGOU_BYOUIN == 1)
                    sw.WriteLine(0);
                sw.WriteLine(mode.ToString());
                sw.WriteLine(taisho.ToString());
                sw.WriteLine("0");
                sw.WriteLine("-1");
            }
        }

        /*
         *  modeの値
         *  0:当月分同時起動
         *  1:当月分単体起動
         *  2:月遅れ単体起動
         *  3:月送り単体起動
         *  4:返戻単体起動
         * 
         */
        public void MakeSumOpt(int mode)
        {
            // This overload writes only the mode and -1, in a separate two-line layout.
            using (StreamWriter sw = new StreamWriter(SUMOPT_FILENAME, false, Encoding.Default))
            {
                sw.WriteLine(mode.ToString());
                sw.WriteLine("-1");
            }
        }

        /// <summary>
        /// getu.tmpから、紙名順に、枚数を読み取ります
        /// </summary>
        /// <returns>紙名順リスト</returns>
        public List<YoushiItem> ReadGetuTmpMaisuu(DRSTsuki shinryoTsuki)
        {
            // Throws if getu.tmp does not exist. Lines before the first line containing [maisuu]
            // (matched case-insensitively anywhere in the line) are ignored, and empty lines are
            // skipped throughout. Each data row becomes one YoushiItem, added in file order.
            List<YoushiItem> ret = new List<YoushiItem>();

            using (StreamReader sr = new StreamReader(GETU_TMP_FILENAME, Encoding.Default))
            {
                string s;
                bool maisuu_ok = false;

                int hanni_pr = 0;

                while ((s = sr.ReadLine()) != null)
                {
                    if (s.Length == 0)
                        continue;

                    if (!maisuu_ok)
                    {
                        if (s.IndexOf("[maisuu]", StringComparison.CurrentCultureIgnoreCase) != -1)
                        {
                            maisuu_ok = true;
                        }
                    }
                    else
                    {
                        // An SP$ line sets the value passed to every later row's elements until
                        // the next SP$ line. Text that does not parse sets it to 0, because
                        // TryParse zeroes its output on failure.
                        if (s.StartsWith("SP$"))
                        {
                            string h_pr = s.Substring(3);
                            Int32.TryParse(h_pr, out hanni_pr);
                            continue;
                        }

                        string[] sa = s.Split(new char[] { ',' });
                        if (sa.GetLength(0) == 0)
                            continue;

                        // The head field is split on spaces with empty entries removed. Its first
                        // token is the paper id and its second the kubun. Rows with fewer than two
                        // tokens are dropped.
                        string[] head = sa[0].Split(new Char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                        if (head.GetLength(0) < 2)
                            continue;

                        int paper_id;
                        Int32.TryParse(head[0], out paper_id);

                        int rece_kubun_pr;
                        Int32.TryParse(head[1], out rece_kubun_pr);

                        // Rows are dropped when either value is zero or fails to parse.
                        if (paper_id == 0 || rece_kubun_pr == 0)
                            continue;

                        string papername = paper_id.ToString();
                        // If the lookup for this month returns null, the numeric id text is used
                        // as the paper name.
                        PaperNameTable pnt = PaperNameTable.GetPaperNameTable(paper_id, shinryoTsuki);
                        if (pnt != null)
                            papername = pnt.PaperName;

                        YoushiItem youshi = new YoushiItem(papername);

                        // Slot i takes the count from comma field i+1. Fields past the eighth are
                        // ignored, and missing fields leave 0.
                        int[] kubuncounts = new int[8];

                        for (int i = 0; (i < 8 && i < sa.GetLength(0) - 1); i++)
                        {
                            // This split keeps empty entries, so a field must begin with its first
                            // token. "a 3" gives 3, but " a 3" splits into "", "a", "3", and the
                            // count parses "a" as 0.
                            if (sa[i+1].Split(new char[] { ' ' }).GetLength(0) < 2)
                            {
                                continue;
                            }
                            Int32.TryParse(sa[i + 1].Split(new char[] { ' ' })[1], out kubuncounts[i]);
                        }

                        for (int i = 0; i < 8; i++)
                        {
                            for (int j = 0; j < kubuncounts[i]; j++)
                            {
                                // Adds one element per counted sheet, using the slot index as the
                                // kubun argument. For example, a count of 3 in slot 2 adds three
                                // elements built with 2.
                                ReceptElement re = new ReceptElement(0, null, paper_id, hanni_pr, i, shinryoTsuki, new DRSTsuki(shinryoTsuki.Year, shinryoTsuki.Month), ReceptOutMethod.TOUGETSU);
                                youshi.AddRecept(re);
                            }
                        }
                        ret.Add(youshi);
                    }

                }
            }
            return ret;
        }


        /// <summary>
        /// getu.tmpに、印刷する用紙名をリストアップします
        /// </summary>
        public void MakePaperIdList(int[] aPaperId, int[] aRecekubun)
        {
            // Removes duplicates and sorts ascending, then appends a [paperid] section. For
            // example, {7, 3, 7} writes 3 and then 7.
            List<int> paperIdList = new List<int>();

            foreach (int pid in aPaperId)
            {
                if (!paperIdList.Contains(pid))
                    paperIdList.Add(pid);
            }

            paperIdList.Sort();

            using (StreamWriter sw = new StreamWriter(GETU_TMP_FILENAME, true, System.Text.Encoding.Default))
            {
                sw.WriteLine("[paperid]");
                foreach (int p in paperIdList)
                {
                    sw.WriteLine(p.ToString());
                }
            }
        }

        public void MakePersonList(ReceptElement[] recepts)
        {
            // Appends one Pidnum per element, in array order and without removing duplicates.
            // MakeGetuTmp may already have written a [personno] section, in which case this adds a
            // second one.
            using (StreamWriter sw = new StreamWriter(GETU_TMP_FILENAME, true, System.Text.Encoding.Default))
            {
                sw.WriteLine("[personno]");
                for (int i = 0; i < recepts.GetLength(0); i++)
                {
                    sw.WriteLine(recepts[i].Pidnum);
                }
            }
        }

        public void MakeHohdlList(ReceptElement[] recepts)
        {
            // The header is always appended, but only elements with MultiRece set add a line. For
            // example, Pidnum 120 with ShuhoHdl 3 writes "120-3".
            using (StreamWriter sw = new StreamWriter(GETU_TMP_FILENAME, true, System.Text.Encoding.Default))
            {
                sw.WriteLine("[hohdlshitei]");
                for (int i = 0; i < recepts.GetLength(0); i++)
                {
                    if (recepts[i].MultiRece)
                    {
                        sw.WriteLine(string.Format("{0}-{1}",
                            recepts[i].Pidnum, recepts[i].ShuhoHdl));
                    }
                }
            }
        }

        public void MakeCHosp(ReceptElement[] recepts)
        {
            // The flag makes sure the [chospshitei] header is written once, right before the first
            // element that has MultiRece set and a non-zero Hosp. If no element qualifies, nothing
            // is written, although the file is still opened for append.
            bool chospshitei = false;
            using (StreamWriter sw = new StreamWriter(GETU_TMP_FILENAME, true, System.Text.Encoding.Default))
            {
                for (int i = 0; i < recepts.GetLength(0); i++)
                {
                    if (recepts[i].MultiRece && recepts[i].Hosp != 0)
                    {
                        if (!chospshitei)
                        {
                            sw.WriteLine("[chospshitei]");
                        }
                        sw.WriteLine(recepts[i].Hosp);
                        chospshitei = true;
                    }
                }
            }
        }

    }


    /// <summary>
    /// The constructor is private, so the six static fields are the only instances, and code may
    /// compare them with ==.
    /// </summary>
    public class ReceptOutMethod
    {
        readonly public static ReceptOutMethod TOUGETSU = new ReceptOutMethod(Method.Tougetu);
        readonly public static ReceptOutMethod TSUKI_OKURE = new ReceptOutMethod(Method.Tsukiokure);
        readonly public static ReceptOutMethod TSUKI_OKURI = new ReceptOutMethod(Method.Tsukiokuri);
        readonly public static ReceptOutMethod HENREI = new ReceptOutMethod(Method.Henrei);
        readonly public static ReceptOutMethod SABUN = new ReceptOutMethod(Method.SabunSeikyu);
        readonly public static ReceptOutMethod HENREI_SABUN = new ReceptOutMethod(Method.HenreiSabun);

        /// <summary>
        /// Listed in declaration order, which does not match the integer codes: this sequence gives
        /// 0, 1, 3, 2, 4, 5.
        /// </summary>
        public static readonly ReadOnlyCollection<ReceptOutMethod> METHODS = Array.AsReadOnly(new ReceptOutMethod[]{
            TOUGETSU, TSUKI_OKURE, TSUKI_OKURI, HENREI, SABUN, HENREI_SABUN});

        enum Method
        {
            Tougetu = 0,
            Tsukiokure = 1,
            Tsukiokuri = 3,
            Henrei = 2,
            SabunSeikyu = 4,
            HenreiSabun = 5
        }

        Method method;
        string methodStr;


        ReceptOutMethod(Method method)
        {
            this.method = method;
            // Caches the display name, which depends on method already being set on the line
            // above.
            this.methodStr = ToString();
        }

        /// <summary>
        /// The inverse of ToString. Each known display name returns its shared instance, and any
        /// other text, including null, returns null.
        /// </summary>
        public static ReceptOutMethod MakeFromString(string methodStr)
        {
            if (methodStr == "当月分")
                return TOUGETSU;
            else if (methodStr == "月遅れ")
                return TSUKI_OKURE;
            else if (methodStr == "月送り")
                return TSUKI_OKURI;
            else if (methodStr == "差分請求")
                return SABUN;
            else if (methodStr == "返戻")
                return HENREI;
            else if (methodStr == "返戻差分請求")
                return HENREI_SABUN;
            else
                return null;
        }

        /// <summary>
        /// Returns the enum's explicit value, not its position in the list. For example,
        /// TSUKI_OKURI gives 3 and HENREI gives 2.
        /// </summary>
        public int IntValue()
        {
            return (int)method;
        }

        public override string ToString()
        {
            switch (method)
            {
                case Method.Tougetu:
                    return "当月分";
                case Method.Tsukiokure:
                    return "月遅れ";
                case Method.Tsukiokuri:
                    return "月送り";
                case Method.SabunSeikyu:
                    return "差分請求";
                case Method.Henrei:
                    return "返戻";
                case Method.HenreiSabun:
                    return "返戻差分請求";
            }
            return "";
        }
    }

    public class DBFExtracter
    {
        /// <summary>
        /// The reader and writer are created on the first ExtractMain call and reused by every
        /// later call. tsuki is set by Extract and read by ExtractMain's month filter.
        /// </summary>
        private PantbObject pantbRead;
        private PantbObject pantbWrite;
        private DRSTsuki tsuki;

        private System.Windows.Forms.Form parentWindow;

        public DBFExtracter(System.Windows.Forms.Form frm)
        {
            parentWindow = frm;
        }

        /// <summary>
        /// Counts up from 1 until a folder name is free. If the name ending 001 exists, it tries
        /// 002, and so on. It then creates that folder and extracts into it.
        /// </summary>
        public void Extract(DRSTsuki tsuki)
        {
            DateTime dt = DateTime.Now;
            int ct = 1;
            string outputFolder = MakeFolderName(dt, ct);
            while (Directory.Exists(outputFolder))
            {
                ct++;
                outputFolder = MakeFolderName(dt, ct);
            }

            Directory.CreateDirectory(outputFolder);

            Extract(tsuki, outputFolder);
        }

        /// <summary>
        /// Appends "\RECERESULT" to the current directory, followed by a four-digit year, two-digit
        /// month and day, and a three-digit counter. For example, ct 12 ends the name with 012.
        /// </summary>
        public string MakeFolderName(DateTime dt, int ct)
        {
            return Directory.GetCurrentDirectory() + string.Format("\\RECERESULT{0:D4}{1:D2}{2:D2}{3:D3}",
                dt.Year, dt.Month, dt.Day, ct);
        }

        public void Extract(DRSTsuki tsuki, string outFolder)
        {
            // Calls ExtractMain in a fixed order. The seisan.dbf call fills se_pidnum, which the
            // rdt calls and the final three calls need as keys, so that call must come first.
            Forms.FormWaitProgress.Show(parentWindow);

            this.tsuki = tsuki;
            int comehValue = tsuki.EndComeh;
            // Formats the value as six lowercase hex digits. For example, 255 gives "0x0000ff". It
            // is then used as a 3-byte key.
            string comehStr = string.Format("0x{0:x6}", comehValue);

            int[] se_pidnum = new int[0];

            ExtractMain("seisan.dbf", "se_to.ndx", new string[]{ comehStr }, 3, outFolder, ref se_pidnum);
            ExtractMain("mshaho.dbf", "", new string[]{ ""}, 0, outFolder, ref se_pidnum);
            ExtractMain("mkokuho.dbf", "", new string[]{ ""}, 0, outFolder, ref se_pidnum);
            ExtractMain("mkouki.dbf", "", new string[] { "" }, 0, outFolder, ref se_pidnum);

            // Pass 0 uses the plain rdtko/rdtsh/rdtrc names, and passes 1 to 255 add a three-digit
            // suffix such as rdtko001.dbf. Any table that fails to open is skipped by
            // ExtractMain's early return.
            for (int i = 0; i < 256; i++)
            {
                if (i == 0)
                {
                    ExtractMain("rdtko.dbf", "rdtko.ndx", new string[]{""}, 0, outFolder, ref se_pidnum);
                    ExtractMain("rdtsh.dbf", "rdtsh.ndx", new string[]{""}, 0, outFolder, ref se_pidnum);
                    ExtractMain("rdtrc.dbf", "rdtrc.ndx", new string[]{""}, 0, outFolder, ref se_pidnum);
                }
                else
                {
                    string dbfName = string.Format("rdtko{0:D3}.dbf", i);
                    string ndxName = string.Format("rdtko{0:D3}.ndx", i);
                    ExtractMain(dbfName, ndxName, new string[] { "" }, 0, outFolder, ref se_pidnum);
                    dbfName = string.Format("rdtsh{0:D3}.dbf", i);
                    ndxName = string.Format("rdtsh{0:D3}.ndx", i);
                    ExtractMain(dbfName, ndxName, new string[] { "" }, 0, outFolder, ref se_pidnum);
                    dbfName = string.Format("rdtrc{0:D3}.dbf", i);
                    ndxName = string.Format("rdtrc{0:D3}.ndx", i);
                    ExtractMain(dbfName, ndxName, new string[] { "" }, 0, outFolder, ref se_pidnum);
                }
            }

            // Builds the same six-digit lowercase hex form used for the comeh key, one entry per
            // seisan person number. These are searched with key length 3.
            List<string> se_pidnumKeys = new List<string>();
            foreach (int v in se_pidnum)
            {
                string pidnumKey = string.Format("0x{0:x6}", v);
                se_pidnumKeys.Add(pidnumKey);
            }

            ExtractMain("comeh.dbf", "cnum.ndx", se_pidnumKeys.ToArray(), 3, outFolder, ref se_pidnum);
            ExtractMain("deal.dbf", "dnum.ndx", se_pidnumKeys.ToArray(), 3, outFolder, ref se_pidnum);
            ExtractMain("hokname.dbf", "hokname.ndx", se_pidnumKeys.ToArray(), 3, outFolder, ref se_pidnum);

            Forms.FormWaitProgress.Stop();
        }

        /// <summary>
        /// Copies the source table's records into a table of the same field layout, with the same
        /// file name, inside outFolder. For each key it searches, filters and writes matching
        /// records. If keylen is 0, no key value is set before the search.
        /// </summary>
        public void ExtractMain(string dbfName, string ndxName, string[] keys, short keylen, string outFolder, ref int[] se_pidnum)
        {
            if (pantbRead == null)
                pantbRead = new PantbObject();
            if (pantbWrite == null)
                pantbWrite = new PantbObject();

            short ret = pantbRead.OpenDB(dbfName, ndxName);
            // A non-zero result returns before any output table is created, and se_pidnum is left
            // unchanged.
            if (ret != 0)
                return;

            if (ndxName != null)
                pantbRead.AttachIndex(ndxName);

            bool rdt_key1 = false;
            // For rdt tables, the passed keys are replaced by one key per seisan person number. If
            // se_pidnum is empty, no key is searched, but an empty output table is still created.
            if (dbfName.StartsWith("rdt"))
            {
                List<string> tmpkeys = new List<string>();

                rdt_key1 = (pantbRead.GetFieldInfo().IndexOf("KEY1") != -1);

                foreach (int v in se_pidnum)
                {
                    if (rdt_key1)
                    {
                        // For tables that have a KEY1 field, each number is written as decimal
                        // text, left-padded with spaces to 8 characters, and each character's code
                        // becomes two uppercase hex digits. For example, 1234 becomes
                        // "0x2020202031323334", searched with length 8.
                        string key3 = "0x";
                        string tmpn = v.ToString();
                        tmpn = tmpn.PadLeft(8, ' ');
                        for (int i = 0; i < tmpn.Length; i++)
                        {
                            int c = (int)tmpn[i];
                            key3 += string.Format("{0:X2}", c);
                        }
                        keylen = 8;
                        tmpkeys.Add(key3);
                    }
                    else
                    {
                        // Otherwise, each number becomes eight uppercase hex digits searched with
                        // length 4. For example, 1234 becomes "0x000004D2".
                        string pidnumKey = string.Format("0x{0:X8}", v);
                        keylen = 4;
                        tmpkeys.Add(pidnumKey);
                    }
                }
                keys = tmpkeys.ToArray();
            }
            List<int> se_pidnum_tmp = new List<int>();

            string fieldStr = pantbRead.GetFieldInfo();
            string path = outFolder + "\\" + dbfName;

            ret = pantbWrite.CreateTable(path, fieldStr);
            ret = pantbWrite.OpenDB(path, "");

            int l = 0;
            foreach (string key in keys)
            {
                if (keylen != 0)
                {
                    ret = pantbRead.SetKeyValueAndKeyLength(key, keylen);
                }

                // Select(1) yields a record count that is then walked from MoveTop. Select(2)
                // yields the next count, and the loop ends when a count of 0 comes back.
                int t = pantbRead.Select(1);
                while (t != 0)
                {
                    pantbRead.MoveTop();
                    for (int i = 0; i < t; i++, pantbRead.MoveNext())
                    {
                        string tmp1 = pantbRead.GetFields();

                        if (dbfName == "seisan.dbf")
                        {
                            string s_type = PantbObject.GetFieldValue("SE_SYUBETU", tmp1);
                            // SE_SYUBETU is parsed as hex. A row is kept only when bit 0x800 is
                            // set and bit 0x100 is clear. For example, "800" is kept, but "900"
                            // gives 0x900 & 0x900 = 0x900, not 0x800, so it is skipped.
                            int kubun = Convert.ToInt32(s_type, 16);
                            if ((kubun & 0x900) != 0x800)
                                continue;
                        }
                        else if (dbfName.StartsWith("rdt"))
                        {
                            string rdttuki = "";
                            if (rdt_key1)
                            {
                                // Outer double quotes are removed before int.Parse, which throws
                                // on non-numeric text. A row is kept only when the result equals
                                // tsuki.RDTTuki.
                                rdttuki = PantbObject.GetFieldValue("KEY3", tmp1).Trim(new char[]{'"'});
                            }
                            else
                            {
                                rdttuki = PantbObject.GetFieldValue("TUKI", tmp1).Trim(new char[]{'"'});
                            }
                            int rt = int.Parse(rdttuki);
                            if (rt != tsuki.RDTTuki)
                                continue;
                        }
                                                

                        // Updates the progress message once every 100 copied records. DoEvents
                        // runs after each record so the window keeps repainting during a long
                        // copy.
                        if (l % 100 == 0)
                        {
                            Forms.FormWaitProgress.SetMessage(dbfName + "のエクスポート中... " + l.ToString() + "レコード目");
                        }
                        l++;
                        System.Windows.Forms.Application.DoEvents();

                        string tmp = pantbRead.GetFieldsToWrite(tmp1);
                        ret = pantbWrite.Add();
                        ret = pantbWrite.SetFields(tmp);
                        ret = pantbWrite.StoreToDB(0);

                        if (dbfName == "seisan.dbf")
                        {
                            // Collects each distinct SE_PIDNUM (parsed as a decimal int) from the
                            // seisan rows actually written, in first-seen order.
                            string pidnum = PantbObject.GetFieldValue("SE_PIDNUM", tmp1);
                            int v = int.Parse(pidnum);
                            if (!se_pidnum_tmp.Contains(v))
                            {
                                se_pidnum_tmp.Add(v);
                            }
                        }
                    }

                    t = pantbRead.Select(2);
                }
            }

            Forms.FormWaitProgress.SetMessage(dbfName + "のエクスポート中... " + l.ToString() + "レコード目");
            ret = pantbRead.CloseDB();
            ret = pantbWrite.CloseDB();
            // Only the seisan.dbf call replaces the caller's array. Every other table leaves it as
            // is, so later calls keep seeing the seisan list.
            if (dbfName == "seisan.dbf")
            {
                se_pidnum = se_pidnum_tmp.ToArray();
            }
        }
    }

    /// <summary>
    /// Init takes the treatment month and KanjaList exposes the resulting elements.
    /// </summary>
    interface IKanjaShitei
    {
        List<ReceptElement> KanjaList { get; }
        void Init(DRSTsuki shinryoTsuki);

    }

    public enum InsatsuJoukenMarucho
    {
        All = 0,
        MaruchoOnly = 1,
        NotMaruchoOnly = 2
    }

    public enum InsatsuJoukenTensuu
    {
        All = 0,
        TensuuIjyou = 1,
        TensuuMiman = 2
    }

    /// <summary>
    /// A billing group that exposes its elements, kubun list, paper items and kind, and answers
    /// whether a person number belongs to it, whether it is DPC, and whether an element would be
    /// overwritten.
    /// </summary>
    interface SeikyuItem
    {
        bool CheckPidnum(int pidnum);
        bool IsDPC();

        ReceptElement[] Recepts
        {
            get;
        }

        int[] RecekubunList
        {
            get;
        }

        YoushiItem[] YoushiItems
        {
            get;
        }

        YoushiKind Kind
        {
            get;
        }

        bool CheckOverWrite(ReceptElement re);
    }

    public enum YoushiKind
    {
        KOKUHO_KOUKI = 0,
        SHAHO = 1,
        SHAHO_CHOKUSETSU_SEIKYU = 2,
        KAIGO = 3,
        TOKUTEI_KENSHIN = 4,
        SHUSSAN_IKUJI = 5,
        KOKUHO_KOUKI_DPC = 6,
        SHAHO_DPC = 7,
        ROUSAI_RECEDN = 8,
        ROUSAI_AFTER  = 9,
        KOKUHO_YAMANASHI = 10,
        SHAHO_YAMANASHI = 11,
        OTHER = 12
    }
}
