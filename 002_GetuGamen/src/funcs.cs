/*
 * Static helpers for a monthly billing screen that query dBase-style tables through one shared
 * PantbObject, build lists of ReceptElement items from seisan.dbf records, and mark which of them
 * already have calculated records in seisan.dbf and in the khhd, kghdr, kenshin and DPCkhhd table
 * families. The list builders (CheckTsukiokureOkuriInSeisanDbf, CheckTougetsuKamiOnlyList,
 * CheckSeikyuMiteiInSeisanDbf) scan seisan.dbf by index key, filter and deduplicate, then pass the
 * result to CheckKeisanzumiInSeisanDbf and CheckKeisanzumiInDensanDbf, which set status flags on
 * those same objects. Each database method opens pantb, selects with a hex key string, walks the
 * matches block by block and closes it, so these methods must run one after another and must not
 * be nested. Other members launch getusb.exe, hnmai832.exe and m16uti32.exe with built argument
 * strings, collect error text for display, and cache patient and hospital names.
 */
using System;
using System.Diagnostics;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Data.OleDb;
using drsdiag;

namespace GetuGamen
{
    class Funcs
    {
        /// <summary>
        /// Result of CheckDBStatus: the table could not be opened, its field list shows the dBase
        /// III layout, it opened but its second index (basename + "2.ndx") could not, or both
        /// indexes opened. Only EXIST_2NDX sends the lookup to _CheckKeisanzumiInDensanDbf2.
        /// </summary>
        private enum DB_STATUS { NOT_EXIST_TABLE, IS_DBASE3, NOT_EXIST_2NDX, EXIST_2NDX }

        /// <summary>
        /// Single table handle shared by almost every method here. Each method opens a table on it
        /// and closes it before returning, so a method that holds it open must not call another
        /// method that reopens it. GetPantb hands this same instance to outside callers.
        /// </summary>
        private static PantbObject pantb = new PantbObject();
        /// <summary>
        /// Created lazily by GetRecdnNetWrapper and then kept for the life of the process.
        /// </summary>
        private static RecDnNetWrapper recdn = null;
        /// <summary>
        /// Set once the dBase III mismatch message has been shown, so that message appears at most
        /// once per process, however many month tables are checked.
        /// </summary>
        private static bool bViewDbase3Msg = false;
        /// <summary>
        /// No code in this class assigns it after this initializer, so UseSeikyuNextMonth reports
        /// true.
        /// </summary>
        private static bool bUseSeikyuNextMonth = true;
        public static bool UseSeikyuNextMonth { get { return bUseSeikyuNextMonth; } }

        /// <summary>
        /// Timing counter shared by the scan methods, which bracket their work with ProcessStart
        /// and ProcessEnd calls that carry matching labels.
        /// </summary>
        public static ProcessCounter G_ps = new ProcessCounter("GetuGamenDbg.txt");


        /// <summary>
        /// Native lookup used by GetYoushiKind to map a paper id to another id before comparing it
        /// with the kind lists.
        /// </summary>
        [DllImport("SBFutan.dll", EntryPoint = "SBF_PA_GetSamePaperID", SetLastError = true)]
        private static extern int SBF_PA_GetSamePaperID(int paperid);

        /// <summary>
        /// Win32 call used by UnloadModule to release a loaded module handle.
        /// </summary>
        [DllImport("kernel32", SetLastError = true)]
        static extern bool FreeLibrary(IntPtr hModule);

        /// <summary>
        /// Cache of patient names keyed by pidnum. Only successful lookups are stored and nothing
        /// clears the table, so a name found once is reused even if person.dbf changes later, while
        /// a missing patient is looked up again on every call.
        /// </summary>
        private static Hashtable pnameTbl = new Hashtable();

        /// <summary>
        /// Returns the cached name when there is one. Otherwise it opens person.dbf on pidnum.ndx
        /// and selects with a 3-byte key built from the pidnum as six hex digits, so pidnum 1234
        /// gives "0x0004d2". The first match's PNAME has its surrounding double quotes removed and
        /// is cached. When nothing matches, pname is empty and false is returned. pantb is closed
        /// again before returning.
        /// </summary>
        public static bool PidnumToName(int pidnum, out string pname)
        {
            if (pnameTbl.Contains(pidnum))
            {
                pname = (string)pnameTbl[pidnum];
                return true;
            }

            pantb.OpenDB("person.dbf", "pidnum.ndx");
            pantb.AttachIndex("pidnum.ndx");

            // The key length of 3 is three bytes, matching the six hex digits. A pidnum above
            // 0xFFFFFF formats to more digits than the key length covers.
            string pidnum_z = string.Format("0x{0:x6}", pidnum);
            pantb.SetKeyValueAndKeyLength(pidnum_z, 3);
            int cnt = pantb.Select(1);

            if (cnt > 0)
            {
                pantb.MoveTop();
                string fields = pantb.GetFields();
                pname = PantbObject.GetFieldValue("PNAME", fields).Trim(new char[] { '\"' }); ;
                pnameTbl[pidnum] = pname;
            }
            else
            {
                pname = string.Empty;
            }

            pantb.CloseDB();

            return cnt > 0 ? true : false;
        }

        /// <summary>
        /// Existence check only: the name is discarded, but a hit still lands in the cache.
        /// </summary>
        public static bool PidnumToName(int pidnum)
        {
            string pname;
            return PidnumToName(pidnum, out pname);
        }


        /// <summary>
        /// Reports whether comeh.dbf has any record for the patient in the given month. It uses a
        /// range key running from the patient plus the code for day 1 of the month to the patient
        /// plus the code for day 31, plus 7.
        /// </summary>
        public static bool CheckRaiinInMonth(int pidnum, DRSTsuki tuki)
        {
            pantb.OpenDB("comeh.dbf", "cnum.ndx");
            pantb.AttachIndex("cnum.ndx");

            // Day 31 encodes as 31 * 8 = 248 in the low byte, and adding 7 gives 255, the top of
            // that byte. The range therefore covers every day of the month, whatever the low three
            // bits hold and whether or not the month really has 31 days.
            uint firstCvisit = make_cvisit(tuki.YearFrom1900, tuki.Month, 1);
            uint lastCvisit = make_cvisit(tuki.YearFrom1900, tuki.Month, 31) + 7;

            // The key is a from-to range of two 6-byte values, each made of the pidnum and a
            // cvisit as six hex digits. For pidnum 5 in March 2020 (month code 422 = 0x1a6) the
            // range is "0x0000050001a608-0x0000050001a6ff".
            string pidnumFrom_z = string.Format("0x{0:x6}{1:x6}-0x{2:x6}{3:x6}",
                    pidnum, firstCvisit, pidnum, lastCvisit);
            pantb.SetKeyValueAndKeyLength(pidnumFrom_z, 6);
            int cnt = pantb.Select(1);
            pantb.CloseDB();

            return cnt > 0 ? true : false;
        }

        /// <summary>
        /// Same comeh.dbf range check, but the caller supplies both cvisit bounds, so nothing is
        /// added to the end value and the bounds must already be encoded by make_cvisit.
        /// </summary>
        public static bool CheckRaiinInMonth(int pidnum, int startCvisit, int endCvisit)
        {
            pantb.OpenDB("comeh.dbf", "cnum.ndx");
            pantb.AttachIndex("cnum.ndx");

            string pidnumFrom_z = string.Format("0x{0:x6}{1:x6}-0x{2:x6}{3:x6}",
                    pidnum, startCvisit, pidnum, endCvisit);
            pantb.SetKeyValueAndKeyLength(pidnumFrom_z, 6);
            int cnt = pantb.Select(1);
            pantb.CloseDB();

            return cnt > 0 ? true : false;
        }


        /// <summary>
        /// Base year of the cvisit encoding, counted from 1900: a year offset of 0 in a cvisit is
        /// year 85.
        /// </summary>
        private static readonly int STD_YEAR = 85;
        /// <summary>
        /// Low byte of a cvisit, which holds the day shifted left by three bits.
        /// </summary>
        private static readonly int MASK_COMEH_DAY = 0xff;

        /// <summary>
        /// Inverse of make_cvisit. The bits above the low byte hold (year - 85) * 12 + (month - 1),
        /// and the low byte holds day * 8. For 108152: 108152 &gt;&gt; 8 = 422, then 422 / 12 = 35,
        /// plus 85 gives year 120; 422 % 12 = 2 gives month 3; and (108152 &amp; 0xff) &gt;&gt; 3 =
        /// 15 gives day 15. The year is returned counted from 1900, not as four digits.
        /// </summary>
        public static void re_cvisit(uint cvisit, out int year, out int month, out int day)
        {
            year = (int)(((cvisit >> 8) / 12) + STD_YEAR);
            month = (int)(((cvisit >> 8) % 12) + 1);
            day = (int)((cvisit & MASK_COMEH_DAY) >> 3);
        }

        /// <summary>
        /// Packs a date as a month count times 256 plus the day times 8. Years above 1900 are first
        /// reduced to years since 1900, so 2020 and 120 give the same result: 120 - 85 = 35, and
        /// (35 * 12 + 2) * 256 + 15 * 8 = 108152 for March 15. The day's low three bits stay zero.
        /// A year below 85 makes the expression negative, and the cast to uint then yields a large
        /// unsigned value.
        /// </summary>
        public static uint make_cvisit(int year, int month, int day)
        {
            if (year > 1900)
                year -= 1900;
            year -= STD_YEAR;
            return (uint)(((year * 12) + (month - 1)) * 256 + (day * 8));
        }

        /// <summary>
        /// Passes the four-digit year, which the int overload reduces to years since 1900.
        /// </summary>
        public static uint make_cvisit(System.DateTime dt)
        {
            return make_cvisit(dt.Year, dt.Month, dt.Day);
        }


        /// <summary>
        /// Marks which elements already have a calculated record in seisan.dbf. It scans se_to.ndx
        /// for every record whose key starts with shinryoTsuki.EndComeh, instead of looking up each
        /// element separately. A record is applied to each unmarked element with the same pidnum
        /// and paper id whose ShuhoHdl is zero, negative or equal to the record's handle, as long
        /// as the method check below also passes.
        /// </summary>
        public static void CheckKeisanzumiInSeisanDbf_Tougetsu(IEnumerable<ReceptElement> aElement, DRSTsuki shinryoTsuki)
        {
            pantb.OpenDB("seisan.dbf", "se_to.ndx");
            pantb.AttachIndex("se_to.ndx");

            foreach (ReceptElement element in aElement)
            {
                // All seisan-related state is reset first, so the result reflects only this scan.
                // LastCalcDate goes back to 1970-01-01, which later code treats as "not yet set",
                // so only the first accepted record for an element writes its time.
                element.KeisanzumiSeisan = false;
                element.DirtyFlagSeisan = false;
                element.Is0TenSeisan = false;
                element.OtherMethodSeisan = false;
                element.OtherTsuki = new DRSTsuki(0, 0);
                element.PaperIdInSeisan.Clear();
                element.LastCalcDate = new DateTime(1970, 1, 1);
                element.RenkiAri = false;
            }

            // The 3-byte key selects by month only, so every patient's records for that month are
            // visited.
            string shinryoTsuki_z = String.Format("0x{0:x6}", shinryoTsuki.EndComeh);
            pantb.SetKeyValueAndKeyLength(shinryoTsuki_z, 3);
            int cnt = pantb.Select(1);
            // The code treats Select(1) as the size of the first block of matches and Select(2) as
            // the size of the next one. The outer loop walks blocks until a count of zero,
            // traversing each block from MoveTop.
            while (cnt > 0)
            {
                pantb.MoveTop();
                for (int i = 0; i < cnt; i++)
                {
                    string fields = pantb.GetFields();
                    {
                        string kind_z = PantbObject.GetFieldValue("SE_KIND", fields);
                        // SE_KIND is read as hex and its low byte is the paper id; for example,
                        // 0x0103 gives paper id 3.
                        int kind = Convert.ToInt32(kind_z, 16);
                        int paperid = (kind & 0xff);

                        string pidnum_z = PantbObject.GetFieldValue("SE_PIDNUM", fields);
                        int pidnum;
                        // Records whose SE_PIDNUM is not a decimal integer are skipped.
                        if (int.TryParse(pidnum_z, out pidnum))
                        {
                            string syubetu_z = PantbObject.GetFieldValue("SE_SYUBETU", fields);
                            int syubetu = Convert.ToInt32(syubetu_z, 16);

                            // Only records with bit 0x800 set and bit 0x100 clear in SE_SYUBETU
                            // take part. This is the same test as IsGetuData.
                            if ((syubetu & (0x0100 + 0x0800)) == (0x800))
                            {
                                string shuhohdl_z = PantbObject.GetFieldValue("SE_ORGSEI9", fields);
                                // The bits of SE_ORGSEI9 from 16 upward give the handle compared
                                // with ShuhoHdl; for example, 0x00050300 gives 5. int.Parse throws
                                // on non-numeric text and ends the whole scan.
                                int shuhohdl = int.Parse(shuhohdl_z) >> 16;

                                ReceptElement foundElement = null;
                                // The search does not stop at the first match: every element that
                                // passes the tests below is marked by this record. The
                                // KeisanzumiSeisan test keeps an element that is already marked
                                // from being matched by a later record.
                                foreach (ReceptElement element in aElement)
                                {
                                    if (element.Pidnum == pidnum &&
                                        element.PaperId == paperid && element.KeisanzumiSeisan == false)
                                    {
                                        if (element.ShuhoHdl <= 0 ||
                                            element.ShuhoHdl == shuhohdl)
                                        {
                                            foundElement = element;
                                            // Method compatibility works as follows. A SABUN
                                            // element accepts a TOUGETSU or TSUKI_OKURE record. A
                                            // HENREI_SABUN element accepts only a TSUKI_OKURE
                                            // record. Any other element accepts a record of its
                                            // own method, or a TSUKI_OKURI record when the element
                                            // is TOUGETSU. A rejected record moves on to the next
                                            // element.
                                            ReceptOutMethod outMehod = GetSeikyuMethod(fields);
                                            if (foundElement.Method == ReceptOutMethod.SABUN)
                                            {
                                                if (outMehod == ReceptOutMethod.TOUGETSU ||
                                                    outMehod == ReceptOutMethod.TSUKI_OKURE)
                                                { }
                                                else
                                                {
                                                    continue;
                                                }
                                            }
                                            else if (foundElement.Method == ReceptOutMethod.HENREI_SABUN)
                                            {
                                                if (outMehod == ReceptOutMethod.TSUKI_OKURE)
                                                { }
                                                else
                                                {
                                                    continue;
                                                }
                                            }
                                            else if (foundElement.Method != outMehod)
                                            {
                                                // The TOUGETSU-with-TSUKI_OKURI case is accepted but
                                                // recorded. OtherMethod keeps the record's method
                                                // and OtherTsuki keeps its SE_SEI9BI month, which
                                                // _CheckKeisanzumiInDensanDbf2 later uses in place
                                                // of SeikyuTsuki. If SE_SEI9BI does not parse,
                                                // OtherTsuki stays at the reset value DRSTsuki(0,
                                                // 0).
                                                if (foundElement.Method == ReceptOutMethod.TOUGETSU && outMehod == ReceptOutMethod.TSUKI_OKURI)
                                                {
                                                    foundElement.OtherMethodSeisan = true;
                                                    foundElement.OtherMethod = outMehod;

                                                    string seikyuTsuki_z = PantbObject.GetFieldValue("SE_SEI9BI", fields);
                                                    uint seikyuTsuki;
                                                    if (uint.TryParse(seikyuTsuki_z, out seikyuTsuki))
                                                    {
                                                        foundElement.OtherTsuki = new DRSTsuki(seikyuTsuki);
                                                    }
                                                }
                                                else
                                                {
                                                    continue;
                                                }
                                            }

                                            foundElement.KeisanzumiSeisan = true;

                                            // When bit 0x200 of SE_SYUBETU is clear,
                                            // DirtyFlagSeisan is set.
                                            if ((syubetu & 0x0200) == 0)
                                            {
                                                foundElement.DirtyFlagSeisan = true;
                                            }

                                            string hoten = PantbObject.GetFieldValue("SE_HOTEN", fields);
                                            string hotenTotal = PantbObject.GetFieldValue("SE_TOTAL", fields);
                                            int iHoten, iTotal;
                                            // SE_HOTEN and SE_TOTAL must both parse and both be
                                            // exactly zero. An unparsable value leaves
                                            // Is0TenSeisan false.
                                            if (int.TryParse(hoten, out iHoten) && iHoten == 0 &&
                                                int.TryParse(hotenTotal, out iTotal) && iTotal == 0)
                                            {
                                                foundElement.Is0TenSeisan = true;
                                            }

                                            string calcTime = PantbObject.GetFieldValue("SE_TIME", fields);
                                            int iCalcTime;
                                            if (int.TryParse(calcTime, out iCalcTime))
                                            {
                                                DateTime lastTime = foundElement.LastCalcDate;
                                                // SE_TIME holds seconds since 1970-01-01. The
                                                // DateTime built here has an unspecified kind, which
                                                // ToLocalTime treats as UTC, so 86400 becomes
                                                // 1970-01-02 00:00 UTC expressed in local time.
                                                if (lastTime.Equals(new DateTime(1970, 1, 1)))
                                                {
                                                    DateTime calcDate = new DateTime(1970, 1, 1);
                                                    calcDate = calcDate.AddSeconds(iCalcTime).ToLocalTime();
                                                    foundElement.LastCalcDate = calcDate;
                                                }
                                            }

                                            foundElement.PaperIdInSeisan.Add(paperid);

                                            string data2 = PantbObject.GetFieldValue("SE_DATA2", fields);
                                            // Characters 124 and 125 of SE_DATA2 hold a paper id
                                            // as two hex digits. SE_DATA2 must be at least 126
                                            // characters long, or Substring throws.
                                            string nextpid_z = data2.Substring(124, 2);
                                            foundElement.SetPaperIdAfterKeisan(
                                                Convert.ToInt32(nextpid_z, 16));

                                            // RenkiAri is set when paper id 106 is among this
                                            // element's seisan paper ids, or when either two-digit
                                            // hex value at characters 114-115 and 116-117 of
                                            // SE_DATA equals 106.
                                            if (foundElement.PaperIdInSeisan.Contains(106))
                                            {
                                                foundElement.RenkiAri = true;
                                            }

                                            string data = PantbObject.GetFieldValue("SE_DATA", fields);
                                            for (int j = 0; j < 2; j++)
                                            {
                                                string otherpid_z = data.Substring((57 + j) * 2, 2);
                                                if (Convert.ToInt32(otherpid_z, 16) == 106)
                                                {
                                                    foundElement.RenkiAri = true;
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }

                    // MoveNext runs once for every record in the block, including skipped ones,
                    // because all filtering happens inside the nested blocks above.
                    pantb.MoveNext();
                }
                cnt = pantb.Select(2);
            }

            pantb.CloseDB();
        }

        /// <summary>
        /// Checks a batch of elements against seisan.dbf through the per-patient seisan.ndx index,
        /// opening the table once for the whole batch rather than once per element.
        /// </summary>
        public static void CheckKeisanzumiInSeisanDbf(IEnumerable<ReceptElement> aElement)
        {
            pantb.OpenDB("seisan.dbf", "seisan.ndx");
            pantb.AttachIndex("seisan.ndx");

            foreach (ReceptElement element in aElement)
            {
                _CheckKeisanzumiInSeisanDbf(element);
            }

            pantb.CloseDB();
        }

        /// <summary>
        /// Single-element form. It opens and closes seisan.dbf around one check, so it must not be
        /// called while pantb is open for another table.
        /// </summary>
        public static void CheckKeisanzumiInSeisanDbf(ReceptElement element)
        {
            pantb.OpenDB("seisan.dbf", "seisan.ndx");
            pantb.AttachIndex("seisan.ndx");

            _CheckKeisanzumiInSeisanDbf(element);

            pantb.CloseDB();
        }

        /// <summary>
        /// Looks up one element's seisan.dbf records with a 6-byte key of pidnum and
        /// ShinryoTsuki.EndComeh, six hex digits each. The caller must already have opened
        /// seisan.dbf on seisan.ndx. Flags, OtherTsuki and PaperIdInSeisan are reset, but
        /// LastCalcDate and RenkiAri are not. An accepted record overwrites ShuhoHdl and Hosp,
        /// which narrows the handle and hospital tests for any later record of the same element.
        /// </summary>
        private static void _CheckKeisanzumiInSeisanDbf(ReceptElement element)
        {
            ProcessCounter ps = G_ps;
            ps.ProcessStart("CheckKeisanzumiInSeisanDbf_kobetu");

            element.KeisanzumiSeisan = false;
            element.DirtyFlagSeisan = false;
            element.Is0TenSeisan = false;
            element.OtherMethodSeisan = false;
            element.OtherTsuki = new DRSTsuki(0, 0);
            element.PaperIdInSeisan.Clear();

            // For pidnum 1234 and an EndComeh of 0x1a600 the key is "0x0004d201a600".
            string pidnum_z = String.Format("0x{0:x6}{1:x6}",
                                element.Pidnum, element.ShinryoTsuki.EndComeh);
            pantb.SetKeyValueAndKeyLength(pidnum_z, 6);
            int cnt = pantb.Select(1);

            // The cursor is moved to the top even when nothing matched; the loop then has nothing
            // to do.
            pantb.MoveTop();

            bool first = true;
            // MoveNext is in the for header, so each continue below still advances to the next
            // record.
            for (int i = 0; i < cnt; i++, pantb.MoveNext())
            {
                string fields = pantb.GetFields();
                {
                    string kind_z = PantbObject.GetFieldValue("SE_KIND", fields);
                    int kind = Convert.ToInt32(kind_z, 16);
                    int paperid = (kind & 0xff);

                    // An element whose PaperId is 0 accepts records of any paper id.
                    if (element.PaperId == 0 || paperid == element.PaperId)
                    {
                        string syubetu_z = PantbObject.GetFieldValue("SE_SYUBETU", fields);
                        int syubetu = Convert.ToInt32(syubetu_z, 16);

                        if ((syubetu & (0x0100 + 0x0800)) == (0x800))
                        {
                            // SE_FROM must decode to the element's ShinryoTsuki. A record whose
                            // SE_FROM does not parse is skipped.
                            string syokei_z = PantbObject.GetFieldValue("SE_FROM", fields);
                            uint syokei;
                            if (uint.TryParse(syokei_z, out syokei))
                            {
                                DRSTsuki syokeiTsuki = new DRSTsuki(syokei);
                                if (element.ShinryoTsuki == syokeiTsuki)
                                {
                                    string seikyu_z = PantbObject.GetFieldValue("SE_SEI9BI", fields);
                                    uint seikyu;
                                    DRSTsuki seikyuTsuki;
                                    // When SE_SEI9BI parses, its month must equal SeikyuTsuki
                                    // unless the element's request month is MITEI_TSUKI.
                                    // OtherTsuki is written here, before the method, handle and
                                    // hospital checks, so a record rejected below may still have
                                    // changed it. When SE_SEI9BI does not parse, the month test is
                                    // bypassed.
                                    if (uint.TryParse(seikyu_z, out seikyu))
                                    {
                                        seikyuTsuki = new DRSTsuki(seikyu);
                                        if (element.SeikyuTsuki == DRSTsuki.MITEI_TSUKI || seikyuTsuki == element.SeikyuTsuki)
                                        {
                                            element.OtherTsuki = new DRSTsuki(seikyu);
                                        }
                                        else
                                        {
                                            continue;
                                        }
                                    }

                                    // Compatibility is wider than in the month-wide scan.
                                    // HENREI_SABUN also accepts HENREI records, TSUKI_OKURI
                                    // accepts TSUKI_OKURI, TSUKI_OKURE or HENREI records, and
                                    // TSUKI_OKURE accepts TSUKI_OKURI records. For a TOUGETSU
                                    // element given a TSUKI_OKURI record, OtherMethodSeisan is
                                    // set, while OtherTsuki comes from the month test above.
                                    ReceptOutMethod outMehod = GetSeikyuMethod(fields);
                                    if (element.Method == ReceptOutMethod.SABUN)
                                    {
                                        if (outMehod == ReceptOutMethod.TOUGETSU ||
                                            outMehod == ReceptOutMethod.TSUKI_OKURE)
                                        { }
                                        else
                                        {
                                            continue;
                                        }
                                    }
                                    else if (element.Method == ReceptOutMethod.HENREI_SABUN)
                                    {
                                        if (outMehod == ReceptOutMethod.TSUKI_OKURE ||
                                            outMehod == ReceptOutMethod.HENREI)
                                        { }
                                        else
                                        {
                                            continue;
                                        }
                                    }
                                    else if (element.Method == ReceptOutMethod.TSUKI_OKURI)
                                    {
                                        if (outMehod == ReceptOutMethod.TSUKI_OKURI ||
                                            outMehod == ReceptOutMethod.TSUKI_OKURE ||
                                            outMehod == ReceptOutMethod.HENREI)
                                        { }
                                        else
                                        {
                                            continue;
                                        }
                                    }
                                    else if (element.Method != outMehod)
                                    {
                                        if (element.Method == ReceptOutMethod.TOUGETSU &&
                                            outMehod == ReceptOutMethod.TSUKI_OKURI)
                                        {
                                            element.OtherMethodSeisan = true;
                                            element.OtherMethod = outMehod;
                                        }
                                        else if ((element.Method == ReceptOutMethod.TSUKI_OKURE &&
                                            outMehod == ReceptOutMethod.TSUKI_OKURI) ||
                                            (element.Method == ReceptOutMethod.TSUKI_OKURI &&
                                            outMehod == ReceptOutMethod.TSUKI_OKURE))
                                        { }
                                        else
                                        {
                                            continue;
                                        }
                                    }

                                    string shuhohdl_z = PantbObject.GetFieldValue("SE_ORGSEI9", fields);
                                    // int.Parse throws on a non-numeric SE_ORGSEI9, which stops
                                    // the check for the whole batch.
                                    int shuhohdl = int.Parse(shuhohdl_z) >> 16;

                                    if (element.ShuhoHdl <= 0 ||
                                        element.ShuhoHdl == shuhohdl)
                                    {
                                        string hosp_z = PantbObject.GetFieldValue("SE_HOSP", fields);
                                        int hosp = int.Parse(hosp_z);
                                        // An element whose Hosp is zero or negative accepts any
                                        // hospital.
                                        if (element.Hosp <= 0 ||
                                            element.Hosp == hosp)
                                        {
                                            element.KeisanzumiSeisan = true;

                                            if ((syubetu & 0x0200) == 0)
                                            {
                                                element.DirtyFlagSeisan = true;
                                            }

                                            string hoten = PantbObject.GetFieldValue("SE_HOTEN", fields);
                                            string hotenTotal = PantbObject.GetFieldValue("SE_TOTAL", fields);
                                            int iHoten, iTotal;
                                            if (int.TryParse(hoten, out iHoten) && iHoten == 0 &&
                                                int.TryParse(hotenTotal, out iTotal) && iTotal == 0)
                                            {
                                                element.Is0TenSeisan = true;
                                            }

                                            string calcTime = PantbObject.GetFieldValue("SE_TIME", fields);
                                            int iCalcTime;
                                            if (int.TryParse(calcTime, out iCalcTime))
                                            {
                                                // Only the first accepted record sets LastCalcDate.
                                                // first turns false after any accepted record,
                                                // including one whose SE_TIME did not parse.
                                                if (first)
                                                {
                                                    DateTime calcDate = new DateTime(1970, 1, 1);
                                                    calcDate = calcDate.AddSeconds(iCalcTime).ToLocalTime();
                                                    element.LastCalcDate = calcDate;
                                                }
                                            }

                                            // Paper ids are kept unique here, whereas the
                                            // month-wide scan appends them without this check.
                                            if (!element.PaperIdInSeisan.Contains(paperid))
                                            {
                                                element.PaperIdInSeisan.Add(paperid);
                                            }

                                            string data2 = PantbObject.GetFieldValue("SE_DATA2", fields);
                                            string nextpid_z = data2.Substring(124, 2);
                                            element.SetPaperIdAfterKeisan(
                                                Convert.ToInt32(nextpid_z, 16));

                                            string orgSeikyuHdl = PantbObject.GetFieldValue("SE_ORGSEI9", fields);
                                            int rawhdl = int.Parse(orgSeikyuHdl);
                                            // Copying the handle and hospital from the record
                                            // means later records for this element match only if
                                            // they share them, unless the copied value is zero or
                                            // negative.
                                            element.ShuhoHdl = rawhdl >> 16;
                                            element.Hosp = hosp;

                                            first = false;
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }

            ps.ProcessEnd("CheckKeisanzumiInSeisanDbf_kobetu");
        }


        /// <summary>
        /// True when SE_SYUBETU, read as hex, has bit 0x800 set and bit 0x100 clear. For example,
        /// 0xA00 passes (0xA00 &amp; 0x900 = 0x800), while 0xB00 fails (0x900).
        /// </summary>
        public static bool IsGetuData(string fields)
        {
            {
                string syubetu_z = PantbObject.GetFieldValue("SE_SYUBETU", fields);
                int syubetu = Convert.ToInt32(syubetu_z, 16);
                if ((syubetu & (0x0100 + 0x0800)) != (0x800))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// The method code is the two characters at offset 72 of SE_DATA2, parsed as a decimal
        /// integer; codes 3 and 4 count here. An unparsable code returns false, and an SE_DATA2
        /// shorter than 74 characters makes Substring throw.
        /// </summary>
        public static bool IsTsukiokuriData(string fields)
        {
            {
                string data2_z = PantbObject.GetFieldValue("SE_DATA2", fields);
                string methodCode_zz = data2_z.Substring(72, 2);
                int methodCode;
                if (!int.TryParse(methodCode_zz, out methodCode)) { return false; }

                if (methodCode != 3 && methodCode != 4) { return false; }
            }

            return true;
        }

        /// <summary>
        /// Codes 1 and 2 count here, so a record with code 2 is reported both by this method and by
        /// IsHenreiData.
        /// </summary>
        public static bool IsTsukiokureData(string fields)
        {
            {
                string data2_z = PantbObject.GetFieldValue("SE_DATA2", fields);
                string methodCode_zz = data2_z.Substring(72, 2);
                int methodCode;
                if (!int.TryParse(methodCode_zz, out methodCode)) { return false; }

                if (methodCode != 1 && methodCode != 2) { return false; }
            }

            return true;
        }

        /// <summary>
        /// Only code 0 counts. An unparsable code returns false here, even though GetSeikyuMethod
        /// maps it to TOUGETSU.
        /// </summary>
        public static bool IsTougetsuData(string fields)
        {
            {
                string data2_z = PantbObject.GetFieldValue("SE_DATA2", fields);
                string methodCode_zz = data2_z.Substring(72, 2);
                int methodCode;
                if (!int.TryParse(methodCode_zz, out methodCode)) { return false; }

                if (methodCode != 0) { return false; }
            }

            return true;
        }

        /// <summary>
        /// Only code 2 counts.
        /// </summary>
        public static bool IsHenreiData(string fields)
        {
            {
                string data2_z = PantbObject.GetFieldValue("SE_DATA2", fields);
                string methodCode_zz = data2_z.Substring(72, 2);
                int methodCode;
                if (!int.TryParse(methodCode_zz, out methodCode)) { return false; }

                if (methodCode != 2) { return false; }
            }

            return true;
        }

        /// <summary>
        /// Maps the same two-character code to a method: 0 is TOUGETSU, 1 is TSUKI_OKURE, 2 is
        /// HENREI, and 3 or 4 is TSUKI_OKURI. An unparsable or unlisted code, such as 7, falls back
        /// to TOUGETSU, so this method never returns SABUN or HENREI_SABUN.
        /// </summary>
        public static ReceptOutMethod GetSeikyuMethod(string fields)
        {
            string data2_z = PantbObject.GetFieldValue("SE_DATA2", fields);
            string methodCode_zz = data2_z.Substring(72, 2);
            int methodCode;
            if (!int.TryParse(methodCode_zz, out methodCode))
            {
                return ReceptOutMethod.TOUGETSU;
            }

            ReceptOutMethod outMethod;
            switch (methodCode)
            {
                case 0:
                    outMethod = ReceptOutMethod.TOUGETSU; break;

                case 1:
                    outMethod = ReceptOutMethod.TSUKI_OKURE; break;

                case 2:
                    outMethod = ReceptOutMethod.HENREI; break;

                case 3:
                case 4:
                    outMethod = ReceptOutMethod.TSUKI_OKURI; break;

                default:
                    outMethod = ReceptOutMethod.TOUGETSU; break;
            }

            return outMethod;
        }

        /// <summary>
        /// Linear search of the pool built by CreateSabunPoolFromKhhdDbf. It returns true at the
        /// first element with the same pidnum and paper id, and whose treatment and request months
        /// are both equal by Equals.
        /// </summary>
        public static bool IsSabunSeikyuData(int pidnum, int paper, DRSTsuki shinryoTsuki, DRSTsuki seikyuTsuki, ReceptElement[] sabunList)
        {
            bool bFound = false;
            foreach (ReceptElement element in sabunList)
            {
                if (pidnum == element.Pidnum && paper == element.PaperId &&
                    shinryoTsuki.Equals(element.ShinryoTsuki) &&
                    seikyuTsuki.Equals(element.SeikyuTsuki))
                {
                    bFound = true;
                    break;
                }
            }

            return bFound;
        }

        /// <summary>
        /// Builds the element list for the target request month from three scans of seisan.dbf,
        /// then filters, deduplicates and marks it. Pass one reads records requested in the target
        /// month. Pass two reads records whose treatment month is the target and that have a
        /// non-zero request month. Pass three reads records with no request month yet. Pool matches
        /// from the khhd tables become SABUN or HENREI_SABUN. The table is closed between passes
        /// because pass two uses a different index.
        /// </summary>
        public static ReceptElement[] CheckTsukiokureOkuriInSeisanDbf(DRSTsuki taisyoTsuki)
        {
            ProcessCounter ps = G_ps;
            ps.ProcessStart("CreateSabunPoolFromKhhdDbf");
            // The pool is built before seisan.dbf is opened because building it uses pantb itself.
            ReceptElement[] sabunList = CreateSabunPoolFromKhhdDbf(taisyoTsuki);
            ps.ProcessEnd("CreateSabunPoolFromKhhdDbf");

            List<ReceptElement> aElement = new List<ReceptElement>();

            pantb.OpenDB("seisan.dbf", "sei9bi.ndx");
            pantb.AttachIndex("sei9bi.ndx");

            // Pass one: sei9bi.ndx keyed by the target month's EndComeh, so every record requested
            // in that month is visited.
            string seikyuTsuki_z = String.Format("0x{0:x6}", taisyoTsuki.EndComeh);
            pantb.SetKeyValueAndKeyLength(seikyuTsuki_z, 3);
            int cnt = pantb.Select(1);
            while (cnt > 0)
            {
                pantb.MoveTop();
                for (int i = 0; i < cnt; i++)
                {
                    // The timing label is closed at the start of each later iteration and once
                    // more after the block, so each record's work forms one
                    // ProcessStart/ProcessEnd pair.
                    if (i != 0)
                    {
                        ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_tougetsu");
                    }
                    ps.ProcessStart("CheckTsukiokureOkuriInSeisanDbf_tougetsu");

                    {
                        string fields = pantb.GetFields();
                        if (Funcs.IsGetuData(fields))
                        {
                            string pidnum_z = PantbObject.GetFieldValue("SE_PIDNUM", fields);
                            int pidnum;
                            if (int.TryParse(pidnum_z, out pidnum))
                            {
                                // In this pass SE_TO becomes the element's treatment month; pass
                                // three uses SE_FROM, and pass two uses the target month.
                                string syokei_z = PantbObject.GetFieldValue("SE_TO", fields);
                                uint syokei;
                                if (uint.TryParse(syokei_z, out syokei))
                                {
                                    string kind_z = PantbObject.GetFieldValue("SE_KIND", fields);
                                    int kind = Convert.ToInt32(kind_z, 16);
                                    int paperid = (kind & 0xff);

                                    bool isSabunTarget = Funcs.IsSabunSeikyuData(
                                            pidnum, paperid, new DRSTsuki(syokei), taisyoTsuki, sabunList);

                                    // A record qualifies when its code is 1 to 4 or it is in the
                                    // pool. A pool match becomes HENREI_SABUN for code 2 and SABUN
                                    // otherwise. Anything else becomes HENREI for code 2 and
                                    // TSUKI_OKURE otherwise, so codes 1, 3 and 4 outside the pool
                                    // are all given TSUKI_OKURE in this pass.
                                    if (Funcs.IsTsukiokuriData(fields) || Funcs.IsTsukiokureData(fields) || isSabunTarget)
                                    {
                                        string remark = null;
                                        ReceptOutMethod method;
                                        if (isSabunTarget)
                                        {
                                            if (Funcs.IsHenreiData(fields))
                                                method = ReceptOutMethod.HENREI_SABUN;
                                            else
                                                method = ReceptOutMethod.SABUN;
                                        }
                                        else
                                        {
                                            if (Funcs.IsHenreiData(fields))
                                                method = ReceptOutMethod.HENREI;
                                            else
                                                method = ReceptOutMethod.TSUKI_OKURE;
                                        }
                                        // hoken and the following argument are passed as zero and
                                        // remark as null. The request month is a Clone of
                                        // taisyoTsuki rather than the caller's object.
                                        ReceptElement element = new ReceptElement(pidnum,
                                                 remark, paperid, 0/*hoken*/, 0,
                                                 new DRSTsuki(syokei), (DRSTsuki)taisyoTsuki.Clone(), method);

                                        string calcTime = PantbObject.GetFieldValue("SE_TIME", fields);
                                        int iCalcTime;
                                        if (int.TryParse(calcTime, out iCalcTime))
                                        {
                                            DateTime calcDate = new DateTime(1970, 1, 1);
                                            calcDate = calcDate.AddSeconds(iCalcTime).ToLocalTime();
                                            element.LastCalcDate = calcDate;
                                        }

                                        // SE_ORGSEI9 packs two values: bits 16 and up become
                                        // ShuhoHdl, and bits 8 to 15 become SiteiHoken. For
                                        // example, 0x00050300 (328448) gives ShuhoHdl 5 and
                                        // SiteiHoken 3.
                                        string orgSeikyuHdl = PantbObject.GetFieldValue("SE_ORGSEI9", fields);
                                        int rawhdl = int.Parse(orgSeikyuHdl);
                                        element.ShuhoHdl = rawhdl >> 16;
                                        int rawsitei = (rawhdl & 0xff00) >> 8;
                                        element.SiteiHoken = rawsitei;

                                        string hosp = PantbObject.GetFieldValue("SE_HOSP", fields);
                                        int iHosp = int.Parse(hosp);
                                        element.Hosp = iHosp;
                                        aElement.Add(element);
                                    }
                                }
                            }
                        }
                    }

                    pantb.MoveNext();
                }
                if (cnt != 0)
                {
                    ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_tougetsu");
                }

                cnt = pantb.Select(2);
            }

            pantb.CloseDB();

            pantb.OpenDB("seisan.dbf", "se_to.ndx");
            pantb.AttachIndex("se_to.ndx");

            // Pass two: se_to.ndx keyed by the same month selects records whose treatment month is
            // the target, whatever month they are requested in.
            seikyuTsuki_z = String.Format("0x{0:x6}", taisyoTsuki.EndComeh);
            pantb.SetKeyValueAndKeyLength(seikyuTsuki_z, 3);
            cnt = pantb.Select(1);
            while (cnt > 0)
            {
                pantb.MoveTop();
                for (int i = 0; i < cnt; i++)
                {
                    if (i != 0)
                    {
                        ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_tsukiokuri");
                    }
                    ps.ProcessStart("CheckTsukiokureOkuriInSeisanDbf_tsukiokuri");

                    {
                        string fields = pantb.GetFields();
                        if (Funcs.IsGetuData(fields))
                        {
                            if (Funcs.IsTsukiokuriData(fields) || Funcs.IsTsukiokureData(fields) || Funcs.IsHenreiData(fields))
                            {
                                string pidnum_z = PantbObject.GetFieldValue("SE_PIDNUM", fields);
                                int pidnum;
                                if (int.TryParse(pidnum_z, out pidnum))
                                {
                                    string seikyu_z = PantbObject.GetFieldValue("SE_SEI9BI", fields);
                                    uint seikyu;
                                    if (uint.TryParse(seikyu_z, out seikyu))
                                    {
                                        string kind_z = PantbObject.GetFieldValue("SE_KIND", fields);
                                        int kind = Convert.ToInt32(kind_z, 16);
                                        int paperid = (kind & 0xff);

                                        string remark = null;

                                        // A zero SE_SEI9BI means there is no request month yet, so
                                        // such records are left to pass three. A non-zero value
                                        // becomes the element's request month, and the element is
                                        // TSUKI_OKURI whatever the record's code.
                                        if (seikyu != 0)
                                        {
                                            ReceptElement element = new ReceptElement(pidnum,
                                            remark, paperid, 0/*hoken*/, 0,
                                            (DRSTsuki)taisyoTsuki.Clone(), new DRSTsuki(seikyu),
                                            ReceptOutMethod.TSUKI_OKURI);

                                            string calcTime = PantbObject.GetFieldValue("SE_TIME", fields);
                                            int iCalcTime;
                                            if (int.TryParse(calcTime, out iCalcTime))
                                            {
                                                DateTime calcDate = new DateTime(1970, 1, 1);
                                                calcDate = calcDate.AddSeconds(iCalcTime).ToLocalTime();
                                                element.LastCalcDate = calcDate;
                                            }

                                            string orgSeikyuHdl = PantbObject.GetFieldValue("SE_ORGSEI9", fields);
                                            int rawhdl = int.Parse(orgSeikyuHdl);
                                            element.ShuhoHdl = rawhdl >> 16;
                                            int rawsitei = (rawhdl & 0xff00) >> 8;
                                            element.SiteiHoken = rawsitei;

                                            string hosp = PantbObject.GetFieldValue("SE_HOSP", fields);
                                            int iHosp = int.Parse(hosp);
                                            element.Hosp = iHosp;

                                            aElement.Add(element);
                                        }
                                    }
                                }
                            }
                        }
                    }

                    pantb.MoveNext();
                }
                if (cnt != 0)
                {
                    ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_tsukiokuri");
                }

                cnt = pantb.Select(2);
            }

            pantb.CloseDB();

            pantb.OpenDB("seisan.dbf", "sei9bi.ndx");
            pantb.AttachIndex("sei9bi.ndx");

            // Pass three: sei9bi.ndx keyed by 0 selects records without a request month. Only
            // records with code 3 or 4 whose SE_SEI9BI parses to exactly 0 are used.
            seikyuTsuki_z = String.Format("0x{0:x6}", 0);
            pantb.SetKeyValueAndKeyLength(seikyuTsuki_z, 3);
            cnt = pantb.Select(1);
            while (cnt > 0)
            {
                pantb.MoveTop();
                for (int i = 0; i < cnt; i++)
                {
                    if (i != 0)
                    {
                        ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_mitei");
                    }
                    ps.ProcessStart("CheckTsukiokureOkuriInSeisanDbf_mitei");

                    {
                        string fields = pantb.GetFields();
                        if (Funcs.IsGetuData(fields) && Funcs.IsTsukiokuriData(fields))
                        {
                            string seikyu_z = PantbObject.GetFieldValue("SE_SEI9BI", fields);
                            uint seikyu;
                            if (uint.TryParse(seikyu_z, out seikyu) && seikyu == 0)
                            {
                                string pidnum_z = PantbObject.GetFieldValue("SE_PIDNUM", fields);
                                int pidnum;
                                if (int.TryParse(pidnum_z, out pidnum))
                                {
                                    string remark = null;

                                    string syokei_z = PantbObject.GetFieldValue("SE_FROM", fields);
                                    uint syokei;
                                    if (uint.TryParse(syokei_z, out syokei))
                                    {
                                        DRSTsuki syokeiTsuki = new DRSTsuki(syokei);

                                        string kind_z = PantbObject.GetFieldValue("SE_KIND", fields);
                                        int kind = Convert.ToInt32(kind_z, 16);
                                        int paperid = (kind & 0xff);

                                        // The GetuGamenCutTsukiokuriMiteiRecept setting limits
                                        // this pass. When it is MITEI, every record is taken.
                                        // Otherwise a record is taken only when the setting is
                                        // neither later than nor equal to its SE_FROM month.
                                        // Elements from this pass get MITEI_TSUKI as their request
                                        // month.
                                        if (DrsIni.Settings.GetuGamenCutTsukiokuriMiteiRecept.IsMitei() ||
                                            (!(DrsIni.Settings.GetuGamenCutTsukiokuriMiteiRecept > syokeiTsuki) &&
                                             !DrsIni.Settings.GetuGamenCutTsukiokuriMiteiRecept.Equals(syokeiTsuki)))
                                        {
                                            ReceptElement element = new ReceptElement(pidnum,
                                                     remark, paperid, 0/*hoken*/, 0,
                                                     syokeiTsuki, DRSTsuki.MITEI_TSUKI/*seikyutsuki*/,
                                                     ReceptOutMethod.TSUKI_OKURI);

                                            string calcTime = PantbObject.GetFieldValue("SE_TIME", fields);
                                            int iCalcTime;
                                            if (int.TryParse(calcTime, out iCalcTime))
                                            {
                                                DateTime calcDate = new DateTime(1970, 1, 1);
                                                calcDate = calcDate.AddSeconds(iCalcTime).ToLocalTime();
                                                element.LastCalcDate = calcDate;
                                            }

                                            string orgSeikyuHdl = PantbObject.GetFieldValue("SE_ORGSEI9", fields);
                                            int rawhdl = int.Parse(orgSeikyuHdl);
                                            element.ShuhoHdl = rawhdl >> 16;
                                            int rawsitei = (rawhdl & 0xff00) >> 8;
                                            element.SiteiHoken = rawsitei;

                                            string hosp = PantbObject.GetFieldValue("SE_HOSP", fields);
                                            int iHosp = int.Parse(hosp);
                                            element.Hosp = iHosp;
                                            aElement.Add(element);
                                        }
                                    }
                                }
                            }
                        }
                    }

                    pantb.MoveNext();
                }
                if (cnt != 0)
                {
                    ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_mitei");
                }
                cnt = pantb.Select(2);
            }

            pantb.CloseDB();

            /////  省略される予定だった患者を最後に外す
            ps.ProcessStart("CheckTsukiokureOkuriInSeisanDbf_persondbf");
            // The removal loops step i back after RemoveAt, so the element that slides into the
            // freed slot is examined too.
            for (int i = 0; i < aElement.Count; i++)
            {
                // CheckPersonDbf decides which patients stay; elements for which it returns false
                // are dropped before any other check.
                if (!aElement[i].CheckPersonDbf())
                {
                    aElement.RemoveAt(i);
                    i--;
                }
            }
            ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_persondbf");

            for (int i = 0; i < aElement.Count; i++)
            {
                // Elements with paper id 107 or 108 are removed from this list.
                if (aElement[i].PaperId == 107 || aElement[i].PaperId == 108)
                {
                    aElement.RemoveAt(i);
                    i--;
                }
            }

            // MultiRece is computed for each element, reopening seisan.dbf each time. This is only
            // possible because all three passes have already closed the table.
            foreach (ReceptElement element in aElement)
            {
                CheckMultiReceInSeisanDbf(element);
            }

            // Duplicates by pidnum, method, both months and paper id are reduced to the first
            // occurrence, which keeps pass order: a pass-one element wins over one from pass two
            // or three.
            for (int i = 0; i < aElement.Count; i++)
            {
                ReceptElement e1 = aElement[i];
                for (int j = i + 1; j < aElement.Count; j++)
                {
                    ReceptElement e2 = aElement[j];
                    if (e1.Pidnum == e2.Pidnum &&
                        e1.Method == e2.Method &&
                        e1.SeikyuTsuki.Equals(e2.SeikyuTsuki) &&
                        e1.ShinryoTsuki.Equals(e2.ShinryoTsuki) &&
                        e1.PaperId == e2.PaperId)
                    {
                        aElement.RemoveAt(j);
                        j--;
                    }
                }
            }



            ps.ProcessStart("CheckTsukiokureOkuriInSeisanDbf_checkkeisanzumiSeisan");
            // The seisan and densan checks run last, on the filtered list, and change the returned
            // elements in place.
            CheckKeisanzumiInSeisanDbf(aElement);
            ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_checkkeisanzumiSeisan");

            ps.ProcessStart("CheckTsukiokureOkuriInSeisanDbf_checkkeisanzumiDensan");
            CheckKeisanzumiInDensanDbf(aElement);
            ps.ProcessEnd("CheckTsukiokureOkuriInSeisanDbf_checkkeisanzumiDensan");

            return aElement.ToArray();
        }

        /// <summary>
        /// Sets MultiRece when seisan.dbf has a month-type record with the same treatment month,
        /// patient and paper id but a handle different from the element's ShuhoHdl. The key puts
        /// the month first and pidnum second, matching se_to.ndx. This method only ever sets
        /// MultiRece to true, so a true value left from earlier stays.
        /// </summary>
        public static bool CheckMultiReceInSeisanDbf(ReceptElement re)
        {
            pantb.OpenDB("seisan.dbf", "se_to.ndx");
            pantb.AttachIndex("se_to.ndx");

            // For EndComeh 0x1a600 and pidnum 1234 the key is "0x01a6000004d2".
            string shinryoTsuki_z = String.Format("0x{0:x6}{1:x6}",
                                re.ShinryoTsuki.EndComeh, re.Pidnum);
            pantb.SetKeyValueAndKeyLength(shinryoTsuki_z, 6);
            int cnt = pantb.Select(1);
            while (cnt > 0)
            {
                pantb.MoveTop();
                for (int i = 0; i < cnt; i++)
                {
                    {
                        string fields = pantb.GetFields();
                        if (Funcs.IsGetuData(fields))
                        {
                            {
                                string kind_z = PantbObject.GetFieldValue("SE_KIND", fields);
                                int kind = Convert.ToInt32(kind_z, 16);
                                int paperid = (kind & 0xff);

                                string orgSeikyuHdl = PantbObject.GetFieldValue("SE_ORGSEI9", fields);
                                int rawhdl = int.Parse(orgSeikyuHdl);
                                int seikyuHdl = rawhdl >> 16;

                                if (paperid == re.PaperId)
                                {
                                    if (re.ShuhoHdl != seikyuHdl)
                                    {
                                        re.MultiRece = true;
                                    }
                                }
                            }
                        }
                    }

                    pantb.MoveNext();
                }
                cnt = pantb.Select(2);
            }

            pantb.CloseDB();

            return re.MultiRece;
        }

        /// <summary>
        /// Lists code-0 (TOUGETSU) records requested in the target month, with SE_TO as the
        /// treatment month. After person and paper id filtering and deduplication, the seisan and
        /// densan checks run. Elements already found in a densan table, or with a zero-point seisan
        /// record, are then removed.
        /// </summary>
        public static ReceptElement[] CheckTougetsuKamiOnlyList(DRSTsuki taisyoTsuki)
        {
            List<ReceptElement> aElement = new List<ReceptElement>();

            pantb.OpenDB("seisan.dbf", "sei9bi.ndx");
            pantb.AttachIndex("sei9bi.ndx");

            string seikyuTsuki_z = String.Format("0x{0:x6}", taisyoTsuki.EndComeh);
            pantb.SetKeyValueAndKeyLength(seikyuTsuki_z, 3);
            int cnt = pantb.Select(1);
            while (cnt > 0)
            {
                pantb.MoveTop();
                for (int i = 0; i < cnt; i++)
                {
                    if (i != 0)
                    {
                        G_ps.ProcessEnd("CheckTougetsuKamiOnlyList_kobetu");
                    }
                    G_ps.ProcessStart("CheckTougetsuKamiOnlyList_kobetu");

                    {
                        string fields = pantb.GetFields();
                        if (Funcs.IsGetuData(fields))
                        {
                            string pidnum_z = PantbObject.GetFieldValue("SE_PIDNUM", fields);
                            int pidnum;
                            if (int.TryParse(pidnum_z, out pidnum))
                            {
                                string syokei_z = PantbObject.GetFieldValue("SE_TO", fields);
                                uint syokei;
                                if (uint.TryParse(syokei_z, out syokei))
                                {
                                    string kind_z = PantbObject.GetFieldValue("SE_KIND", fields);
                                    int kind = Convert.ToInt32(kind_z, 16);
                                    int paperid = (kind & 0xff);

                                    string orgSeikyuHdl = PantbObject.GetFieldValue("SE_ORGSEI9", fields);
                                    // SE_ORGSEI9 is parsed before the code test, so a non-numeric
                                    // value throws even for a record that would be skipped.
                                    int rawhdl = int.Parse(orgSeikyuHdl);

                                    if (Funcs.IsTougetsuData(fields))
                                    {
                                        string remark = null;

                                        ReceptElement element = new ReceptElement(pidnum,
                                                 remark, paperid, 0/*hoken*/, 0,
                                                 new DRSTsuki(syokei),
                                                 (DRSTsuki)taisyoTsuki.Clone(),
                                            ReceptOutMethod.TOUGETSU);

                                        string calcTime = PantbObject.GetFieldValue("SE_TIME", fields);
                                        int iCalcTime;
                                        if (int.TryParse(calcTime, out iCalcTime))
                                        {
                                            DateTime calcDate = new DateTime(1970, 1, 1);
                                            calcDate = calcDate.AddSeconds(iCalcTime).ToLocalTime();
                                            element.LastCalcDate = calcDate;
                                        }

                                        element.ShuhoHdl = rawhdl >> 16;
                                        int rawsitei = (rawhdl & 0xff00) >> 8;
                                        element.SiteiHoken = rawsitei;

                                        string hosp = PantbObject.GetFieldValue("SE_HOSP", fields);
                                        int iHosp = int.Parse(hosp);
                                        element.Hosp = iHosp;

                                        aElement.Add(element);
                                    }
                                }
                            }
                        }
                    }

                    pantb.MoveNext();
                }
                if (cnt != 0)
                {
                    G_ps.ProcessEnd("CheckTougetsuKamiOnlyList_kobetu");
                }

                cnt = pantb.Select(2);
            }

            pantb.CloseDB();

            for (int i = 0; i < aElement.Count; i++)
            {
                if (!aElement[i].CheckPersonDbf())
                {
                    aElement.RemoveAt(i);
                    i--;
                }
            }

            for (int i = 0; i < aElement.Count; i++)
            {
                if (aElement[i].PaperId == 107 || aElement[i].PaperId == 108)
                {
                    aElement.RemoveAt(i);
                    i--;
                }
            }

            // Unlike the other list builders, two elements count as duplicates only when they also
            // share a non-zero ShuhoHdl, so elements with handle 0 are all kept.
            for (int i = 0; i < aElement.Count; i++)
            {
                ReceptElement e1 = aElement[i];
                for (int j = i + 1; j < aElement.Count; j++)
                {
                    ReceptElement e2 = aElement[j];
                    if (e1.Pidnum == e2.Pidnum &&
                        e1.Method == e2.Method &&
                        e1.SeikyuTsuki.Equals(e2.SeikyuTsuki) &&
                        e1.ShinryoTsuki.Equals(e2.ShinryoTsuki) &&
                        e1.PaperId == e2.PaperId &&
                        e1.ShuhoHdl != 0 &&
                        e1.ShuhoHdl == e2.ShuhoHdl)
                    {
                        aElement.RemoveAt(j);
                        j--;
                    }
                }
            }

            G_ps.ProcessStart("CheckTougetsuKamiOnlyList_CheckKeisanzumiSeisan");
            CheckKeisanzumiInSeisanDbf(aElement);
            G_ps.ProcessEnd("CheckTougetsuKamiOnlyList_CheckKeisanzumiSeisan");

            G_ps.ProcessStart("CheckTougetsuKamiOnlyList_CheckKeisanzumiDensan");
            CheckKeisanzumiInDensanDbf(aElement);
            G_ps.ProcessEnd("CheckTougetsuKamiOnlyList_CheckKeisanzumiDensan");

            // This filter comes after both checks because KeisanzumiDensan and Is0TenSeisan are
            // only known once those checks have run.
            for (int i = 0; i < aElement.Count; i++)
            {
                if (aElement[i].KeisanzumiDensan || aElement[i].Is0TenSeisan)
                {
                    aElement.RemoveAt(i);
                    i--;
                }
            }
            return aElement.ToArray();
        }

        /// <summary>
        /// Lists code 3 or 4 records that have no request month, with SE_TO as the treatment month
        /// and DRSTsuki(0, 0) as the request month. Unlike the other builders it sets no handle,
        /// hospital or SiteiHoken, keeps paper ids 107 and 108, and does not apply the
        /// GetuGamenCutTsukiokuriMiteiRecept limit.
        /// </summary>
        public static ReceptElement[] CheckSeikyuMiteiInSeisanDbf()
        {
            List<ReceptElement> aElement = new List<ReceptElement>();

            pantb.OpenDB("seisan.dbf", "sei9bi.ndx");
            pantb.AttachIndex("sei9bi.ndx");

            string seikyuTsuki_z = String.Format("0x{0:x6}", 0);
            pantb.SetKeyValueAndKeyLength(seikyuTsuki_z, 3);
            int cnt = pantb.Select(1);
            while (cnt > 0)
            {
                pantb.MoveTop();
                for (int i = 0; i < cnt; i++)
                {
                    {
                        string fields = pantb.GetFields();
                        if (Funcs.IsGetuData(fields))
                        {
                            {
                                string pidnum_z = PantbObject.GetFieldValue("SE_PIDNUM", fields);
                                int pidnum;
                                if (int.TryParse(pidnum_z, out pidnum))
                                {
                                    string syokei_z = PantbObject.GetFieldValue("SE_TO", fields);
                                    uint syokei;
                                    if (uint.TryParse(syokei_z, out syokei))
                                    {
                                        string kind_z = PantbObject.GetFieldValue("SE_KIND", fields);
                                        int kind = Convert.ToInt32(kind_z, 16);
                                        int paperid = (kind & 0xff);

                                        if (Funcs.IsTsukiokuriData(fields))
                                        {
                                            string remark = null;
                                            ReceptOutMethod method = ReceptOutMethod.TSUKI_OKURI;
                                            ReceptElement element = new ReceptElement(pidnum,
                                                     remark, paperid, 0/*hoken*/, 0,
                                                     new DRSTsuki(syokei),
                                                     new DRSTsuki(0, 0),
                                                method);

                                            string calcTime = PantbObject.GetFieldValue("SE_TIME", fields);
                                            int iCalcTime;
                                            if (int.TryParse(calcTime, out iCalcTime))
                                            {
                                                DateTime calcDate = new DateTime(1970, 1, 1);
                                                calcDate = calcDate.AddSeconds(iCalcTime).ToLocalTime();
                                                element.LastCalcDate = calcDate;
                                            }

                                            aElement.Add(element);
                                        }
                                    }
                                }
                            }
                        }
                    }

                    pantb.MoveNext();
                }
                cnt = pantb.Select(2);
            }

            pantb.CloseDB();

            for (int i = 0; i < aElement.Count; i++)
            {
                if (!aElement[i].CheckPersonDbf())
                {
                    aElement.RemoveAt(i);
                    i--;
                }
            }

            // Duplicates here are matched without the paper id, so only one element is kept per
            // patient, method and month pair.
            for (int i = 0; i < aElement.Count; i++)
            {
                ReceptElement e1 = aElement[i];
                for (int j = i + 1; j < aElement.Count; j++)
                {
                    ReceptElement e2 = aElement[j];
                    if (e1.Pidnum == e2.Pidnum &&
                        e1.Method == e2.Method &&
                        e1.SeikyuTsuki.Equals(e2.SeikyuTsuki) &&
                        e1.ShinryoTsuki.Equals(e2.ShinryoTsuki))
                    {
                        aElement.RemoveAt(j);
                        j--;
                    }
                }
            }

            CheckKeisanzumiInSeisanDbf(aElement);
            CheckKeisanzumiInDensanDbf(aElement);

            return aElement.ToArray();
        }


        /// <summary>
        /// Builds the pool of SABUN elements from two khhd tables: first the previous month's
        /// archived table, then the current khhd.dbf. A table that opens with its second index is
        /// searched by the next request month. One that opens only with its first index is read
        /// without a key being set here. A table that opens with neither is skipped.
        /// </summary>
        public static ReceptElement[] CreateSabunPoolFromKhhdDbf(DRSTsuki seikyuTsuki)
        {
            List<ReceptElement> aElement = new List<ReceptElement>();

            for (int p = 0; p <= 1; p++)
            {
                string khhdTableName, khhdIndexName, khhdIndexName2;
                if (p == 1)
                {
                    khhdTableName = "khhd.dbf";
                    khhdIndexName = "khhd.ndx";
                    khhdIndexName2 = "khhd2.ndx";
                }
                else
                {
                    DRSTsuki prevMonth = seikyuTsuki.PrevMonth();
                    // For request month 2024-01 the previous month is 2023-12, which gives
                    // khhd2312.dbf, khhd2312.ndx and khhd23122.ndx.
                    khhdTableName = string.Format("khhd{0:D2}{1:D2}.dbf", prevMonth.Year - 2000, prevMonth.Month);
                    khhdIndexName = string.Format("khhd{0:D2}{1:D2}.ndx", prevMonth.Year - 2000, prevMonth.Month);
                    khhdIndexName2 = string.Format("khhd{0:D2}{1:D2}2.ndx", prevMonth.Year - 2000, prevMonth.Month);
                }

                if (pantb.OpenDB(khhdTableName, khhdIndexName2) == 0)
                {
                    pantb.AttachIndex(khhdIndexName2);
                    // The key is the month after the request month in KHHDMonth form, written as
                    // eight hex digits for a 4-byte key.
                    string seikyuMonth_z = String.Format("0x{0:x8}", seikyuTsuki.NextMonth().KHHDMonth);
                    pantb.SetKeyValueAndKeyLength(seikyuMonth_z, 4);
                }
                else if (pantb.OpenDB(khhdTableName, khhdIndexName) != 0)
                {
                    continue;
                }

                int cnt = pantb.Select(1);
                while (cnt > 0)
                {
                    pantb.MoveTop();
                    for (int i = 0; i < cnt; i++)
                    {
                        if (i != 0)
                        {
                            G_ps.ProcessEnd("CreateSabunPoolFromKhhdDbf_kobetu");
                        }
                        G_ps.ProcessStart("CreateSabunPoolFromKhhdDbf_kobetu");

                        string fields = pantb.GetFields();
                        // ディレイトを除く
                        if (!fields.StartsWith("*"))
                        {
                            string batchno = PantbObject.GetFieldValue("BATCH_NO", fields);
                            if (batchno != null)
                            {
                                batchno = batchno.Trim(new char[] { '"', ' ' });
                            }
                            // Only rows whose BATCH_NO is non-empty after trimming quotes and
                            // spaces are pooled.
                            if (batchno != null && batchno.Length != 0)
                            {
                                string kanja_z = PantbObject.GetFieldValue("KANJA", fields);
                                int kanja;
                                if (int.TryParse(kanja_z, out kanja))
                                {
                                    string paperid_z = PantbObject.GetFieldValue("PAPERID", fields);
                                    int paperid;
                                    if (int.TryParse(paperid_z, out paperid))
                                    {
                                        string simonth_z = PantbObject.GetFieldValue("SIMONTH", fields);
                                        int simonth;
                                        if (int.TryParse(simonth_z, out simonth))
                                        {
                                            DRSTsuki simonthTsuki;
                                            // SIMONTH has two encodings. Above 50000 the year is
                                            // (SIMONTH - 50000) / 100 + 2018, so 50603 gives 2024
                                            // and month 3. Otherwise the year is (SIMONTH - 40000)
                                            // / 100 + HEISEI_OFFSET, so 43012 gives 30 +
                                            // HEISEI_OFFSET and month 12.
                                            if (simonth > 50000)
                                            {
                                                simonthTsuki = new DRSTsuki((simonth - 50000) / 100 + 2018, simonth % 100);
                                            }
                                            else
                                            {
                                                simonthTsuki = new DRSTsuki((simonth - 40000) / 100 + DRSTsuki.HEISEI_OFFSET, simonth % 100);
                                            }

                                            ReceptElement element = new ReceptElement(kanja, null,
                                                                paperid, 0,
                                                                0, simonthTsuki,
                                                                (DRSTsuki)seikyuTsuki.Clone(), ReceptOutMethod.SABUN);
                                            aElement.Add(element);
                                        }
                                    }
                                }
                            }
                        }

                        pantb.MoveNext();
                    }
                    cnt = pantb.Select(2);
                }

                // Ends the last record's timing label; this call also runs when the table had no
                // matching rows.
                G_ps.ProcessEnd("CreateSabunPoolFromKhhdDbf_kobetu");
                pantb.CloseDB();
            }

            return aElement.ToArray();
        }

        /// <summary>
        /// Clears KeisanzumiDensan on every element, then splits the elements by Kind into the
        /// kenshin, kghdr, DPCkhhd and khhd table families and checks each group that is not empty.
        /// DPC elements go to DPCkhhd unless DPCToKenkoHoken is set, in which case they are checked
        /// in khhd together with the ordinary elements.
        /// </summary>
        public static void CheckKeisanzumiInDensanDbf(IEnumerable<ReceptElement> aElement)
        {
            foreach (ReceptElement element in aElement)
            {
                element.KeisanzumiDensan = false;
            }

            {
                List<ReceptElement> syokei = new List<ReceptElement>();
                {
                    List<ReceptElement> dpc_shakai = new List<ReceptElement>();
                    {
                        List<ReceptElement> kaigo = new List<ReceptElement>();
                        {
                            List<ReceptElement> khhd = new List<ReceptElement>();
                            foreach (ReceptElement re in aElement)
                            {
                                if (re.Kind == YoushiKind.TOKUTEI_KENSHIN)
                                {
                                    syokei.Add(re);
                                }
                                else if (re.Kind == YoushiKind.KAIGO)
                                {
                                    kaigo.Add(re);
                                }
                                else if (re.Kind == YoushiKind.KOKUHO_KOUKI_DPC ||
                                    re.Kind == YoushiKind.SHAHO_DPC)
                                {
                                    if (re.DPCToKenkoHoken == false)
                                    {
                                        dpc_shakai.Add(re);
                                    }
                                    else
                                    {
                                        khhd.Add(re);
                                    }
                                }
                                else
                                {
                                    khhd.Add(re);
                                }
                            }

                            if (syokei.Count > 0)
                            {
                                CheckKeisanzumiInDensanDbf(syokei, "kenshin");
                            }
                            if (kaigo.Count > 0)
                            {
                                CheckKeisanzumiInDensanDbf(kaigo, "kghdr");
                            }
                            if (dpc_shakai.Count > 0)
                            {
                                CheckKeisanzumiInDensanDbf(dpc_shakai, "DPCkhhd");
                            }
                            if (khhd.Count > 0)
                            {
                                CheckKeisanzumiInDensanDbf(khhd, "khhd");
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Checks without overwriting the elements' paper ids.
        /// </summary>
        private static void CheckKeisanzumiInDensanDbf(IEnumerable<ReceptElement> aElement, string basename)
        {
            CheckKeisanzumiInDensanDbf(aElement, basename, false);
        }

        /// <summary>
        /// Opens basename.dbf with basename.ndx, looks for "KIKAN N" in the field list to detect
        /// the dBase III layout, then tries basename + "2.ndx". The finally block closes pantb on
        /// every return, including when the first open failed. The dBase III test comes first, so a
        /// dBase III table reports IS_DBASE3 whether or not it has a second index.
        /// </summary>
        private static DB_STATUS CheckDBStatus(string basename)
        {
            string tableName = basename + ".dbf";
            string indexName = basename + ".ndx";
            string indexName2 = basename + "2.ndx";
            int dbErr;
            try
            {
                if ((dbErr = pantb.OpenDB(tableName, indexName)) != 0)
                {
                    return DB_STATUS.NOT_EXIST_TABLE;
                }
                pantb.AttachIndex(indexName);
                if (pantb.GetFieldInfo().IndexOf("KIKAN N") != -1)
                {
                    return DB_STATUS.IS_DBASE3;
                }
                if ((dbErr = pantb.OpenDB(tableName, indexName2)) != 0)
                {
                    return DB_STATUS.NOT_EXIST_2NDX;
                }
                return DB_STATUS.EXIST_2NDX;
            }
            finally
            {
                pantb.CloseDB();
            }
        }

        /// <summary>
        /// True for paper ids 15, 16 and 19 to 22 inclusive. The densan checks use it to accept a
        /// row whose handles match SiteiHoken rather than ShuhoHdl.
        /// </summary>
        public static bool IsKouhiTandokuppoiPaperID(int paperid)
        {
            if (paperid == 15 /*第三者行為*/ ||
                paperid == 16 ||
                (19 <= paperid && paperid <= 22))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Chooses how to search one table family. If basename.dbf has both indexes, one call to
        /// _CheckKeisanzumiInDensanDbf2 handles every element. Otherwise elements are grouped by
        /// treatment month. Each month is checked in its own month table when that exists, or in
        /// the base table when the base is dBase III or lacks the second index. When both the base
        /// table and the month table are missing, that month is not checked.
        /// </summary>
        public static void CheckKeisanzumiInDensanDbf(IEnumerable<ReceptElement> aElement, string basename, bool bSetPaperid)
        {
            DB_STATUS dbS = CheckDBStatus(basename);
            if (dbS == DB_STATUS.EXIST_2NDX)
            {
                _CheckKeisanzumiInDensanDbf2(aElement, bSetPaperid, basename, basename == "kghdr");
            }
            else
            {
                Dictionary<DRSTsuki, List<ReceptElement>> syokeiDic = new Dictionary<DRSTsuki, List<ReceptElement>>();
                foreach (ReceptElement re in aElement)
                {
                    if (!syokeiDic.ContainsKey(re.ShinryoTsuki))
                    {
                        syokeiDic.Add(re.ShinryoTsuki, new List<ReceptElement>());
                    }
                    syokeiDic[re.ShinryoTsuki].Add(re);
                }
                foreach (DRSTsuki tsuki in syokeiDic.Keys)
                {
                    // Month tables are named basename + the two-digit year since 2000 + the
                    // two-digit month, for example khhd2304 for April 2023. kghdr instead writes
                    // the month as one hex digit, for example kghdr23c for December 2023.
                    string tableName = string.Format("{0}{1:D2}{2:D2}", basename, tsuki.Year - 2000, tsuki.Month);
                    if (basename == "kghdr")
                    {
                        tableName = string.Format("{0}{1:D2}{2:x1}", basename, tsuki.Year - 2000, tsuki.Month);
                    }
                    DB_STATUS dbS2 = CheckDBStatus(tableName);
                    // kghdr never takes this branch, so its month table is only probed and its
                    // elements go on to the base table test below.
                    if (basename != "kghdr" && dbS2 != DB_STATUS.NOT_EXIST_TABLE)
                    {
                        // The message appears once per process when drs.ini asks for the dBase III
                        // format, YAKKYOKU is not 1, and the month table is not in that format.
                        // The check still continues using the table's own format.
                        if (!bViewDbase3Msg && DrsIni.Settings.ReceDN_format_dbase3 == 1 && DrsIni.Settings.YAKKYOKU != 1 && dbS2 != DB_STATUS.IS_DBASE3)
                        {
                            string msg = string.Format("drs.iniの[getu]セクションにrecedn_format_dbase3=1が設定されていますが、{0}.dbfがM16形式になっています。月末計算プログラムが正しく動作しないおそれがあります。\ndrs.ini設定をrecedn_format_dbase3=0に変更してインデックスを再作成するか、{0}を削除してください。", tableName);
                            MessageBox.Show(msg);
                            bViewDbase3Msg = true;
                        }

                        _CheckKeisanzumiInDensanDbf(syokeiDic[tsuki], tsuki, tableName, bSetPaperid, dbS2 == DB_STATUS.IS_DBASE3);
                    }
                    else if (dbS == DB_STATUS.IS_DBASE3 || dbS == DB_STATUS.NOT_EXIST_2NDX)
                    {
                        _CheckKeisanzumiInDensanDbf(syokeiDic[tsuki], tsuki, basename, bSetPaperid, dbS == DB_STATUS.IS_DBASE3);
                    }
                }
            }
        }

        /// <summary>
        /// Looks up each unmarked element in one table by patient and paper id. A row marks the
        /// element when it has the element's ShinryoTsuki as treatment month, the month after
        /// SeikyuTsuki as request month (any month when SeikyuTsuki is MITEI_TSUKI), a paper id
        /// present in PaperIdInSeisan, a KIKAN consistent with IsYamanashiFukusha, and a matching
        /// handle.
        /// </summary>
        public static void _CheckKeisanzumiInDensanDbf(IEnumerable<ReceptElement> aElement, DRSTsuki sinryoTsuki, string basename, bool bSetPaperid, bool bIsDbase3)
        {
            string tableName = basename + ".dbf";
            string indexName = basename + ".ndx";
            try
            {
                pantb.OpenDB(tableName, indexName);
                pantb.AttachIndex(indexName);

                foreach (ReceptElement re in aElement)
                {
                    if (re.KeisanzumiDensan)
                    {
                        continue;
                    }
                    G_ps.ProcessStart("CheckKeisanzumiInDensanDbf_kobetu");
                    string key;
                    short keylen;
                    // In dBase III tables the key is the character text: the pidnum right-aligned
                    // in 10 characters, each character written as two hex digits, so 123 gives
                    // "0x20202020202020313233" with length 10. A non-zero paper id appends its
                    // 3-character form, so 5 adds "202035" and the length becomes 13.
                    if (bIsDbase3)
                    {
                        string pidnum = String.Format("{0,10}", re.Pidnum);
                        key = "0x";
                        for (int i = 0; i < 10; i++)
                        {
                            key += String.Format("{0:x2}", (int)pidnum[i]);
                        }
                        keylen = 10;
                        if (re.PaperId != 0)
                        {
                            string paperid = String.Format("{0,3}", re.PaperId);
                            for (int i = 0; i < 3; i++)
                            {
                                key += String.Format("{0:x2}", (int)paperid[i]);
                            }
                            keylen += 3;
                        }
                    }
                    else
                    {
                        // Otherwise the key is binary: pidnum and paper id as eight hex digits
                        // each with length 8, such as "0x0000007b00000005", or the pidnum alone
                        // with length 4 when PaperId is 0.
                        if (re.PaperId != 0)
                        {
                            key = String.Format("0x{0:x8}{1:x8}", re.Pidnum, re.PaperId);
                            keylen = 8;
                        }
                        else
                        {
                            key = String.Format("0x{0:x8}", re.Pidnum);
                            keylen = 4;
                        }
                    }
                    pantb.SetKeyValueAndKeyLength(key, keylen);
                    int cnt = pantb.Select(1);
                    pantb.MoveTop();
                    // MoveNext is in the for header, so the continue below still moves the cursor.
                    // The loop does not stop at a match, so a later matching row can overwrite
                    // PaperId and Method again.
                    for (int i = 0; i < cnt; i++, pantb.MoveNext())
                    {
                        string fields = pantb.GetFields();
                        string simonth_z = PantbObject.GetFieldValue("SIMONTH", fields);
                        int simonth;
                        // A SIMONTH that fails to parse leaves simonth at 0, and that 0 is what
                        // gets compared.
                        int.TryParse(simonth_z, out simonth);
                        if (simonth == re.ShinryoTsuki.KHHDMonth)
                        {
                            string semonth_z = PantbObject.GetFieldValue("SEMONTH", fields);
                            int semonth;
                            if (int.TryParse(semonth_z, out semonth) || re.SeikyuTsuki == DRSTsuki.MITEI_TSUKI)
                            {
                                // Either the KHHDMonth or the KHHDMonthHeisei form of the month
                                // after SeikyuTsuki is accepted. An SEMONTH that does not parse is
                                // accepted only for a MITEI_TSUKI request month.
                                if ((re.SeikyuTsuki == DRSTsuki.MITEI_TSUKI) || semonth == re.SeikyuTsuki.NextMonth().KHHDMonth || semonth == re.SeikyuTsuki.NextMonth().KHHDMonthHeisei)
                                {
                                    string paperid_z = PantbObject.GetFieldValue("PAPERID", fields);
                                    int paperid;
                                    int.TryParse(paperid_z, out paperid);
                                    if (re.PaperIdInSeisan.Contains(paperid))
                                    {
                                        string kikan_z = PantbObject.GetFieldValue("KIKAN", fields);
                                        int kikan = 0;
                                        int.TryParse(kikan_z, out kikan);
                                        // Taken together, the two tests require KIKAN 7 or 8 when
                                        // IsYamanashiFukusha is set, and any other KIKAN when it
                                        // is not. An unparsable KIKAN counts as 0.
                                        if ((kikan != 7 && kikan != 8) || re.IsYamanashiFukusha)
                                        {
                                            if (!re.IsYamanashiFukusha || kikan == 7 || kikan == 8)
                                            {
                                                string hohdl_z = PantbObject.GetFieldValue("HOHDL", fields);
                                                int hohdl;
                                                // When the element has a positive ShuhoHdl and HOHDL
                                                // parses, the row is skipped unless HOHDL, KO1HDL or
                                                // KO2HDL equals ShuhoHdl, or the paper id passes
                                                // IsKouhiTandokuppoiPaperID and one of the three
                                                // equals SiteiHoken. KO1HDL and KO2HDL are read with
                                                // int.Parse, which throws on non-numeric text.
                                                if (re.ShuhoHdl > 0 && int.TryParse(hohdl_z, out hohdl))
                                                {
                                                    //  DPCで公費を保険短縮で出した例は見たことがある
                                                    //  手縫いの医療券でも同様に交付者番号を入力して公費を出して
                                                    //  保険短縮で出した例は見たことがある
                                                    int ko1hdl = int.Parse(PantbObject.GetFieldValue("KO1HDL", fields));
                                                    int ko2hdl = int.Parse(PantbObject.GetFieldValue("KO2HDL", fields));

                                                    if (hohdl != re.ShuhoHdl &&
                                                        ko1hdl != re.ShuhoHdl && ko2hdl != re.ShuhoHdl &&
                                                        (!Funcs.IsKouhiTandokuppoiPaperID(paperid) ||
                                                         (hohdl != re.SiteiHoken &&
                                                          ko1hdl != re.SiteiHoken && ko2hdl != re.SiteiHoken ))
                                                       )
                                                    {
                                                        continue;
                                                    }
                                                }

                                                re.KeisanzumiDensan = true;
                                                if (bSetPaperid)
                                                {
                                                    re.PaperId = paperid;
                                                }

                                                string batchno = PantbObject.GetFieldValue("BATCH_NO", fields);
                                                if (batchno != null)
                                                {
                                                    batchno = batchno.Trim(new char[] { '"', ' ' });
                                                }
                                                // A BATCH_NO that is non-empty after trimming quotes
                                                // and spaces turns the element into SABUN, whatever
                                                // its method was.
                                                if (batchno != null && batchno.Length != 0)
                                                {
                                                    re.Method = ReceptOutMethod.SABUN;
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                    G_ps.ProcessEnd("CheckKeisanzumiInDensanDbf_kobetu");
                }
            }
            finally
            {
                pantb.CloseDB();
            }
        }

        /// <summary>
        /// Searches one table by request month through its second index, then matches each row to
        /// the elements. It first collects the distinct request months, using OtherTsuki instead of
        /// SeikyuTsuki for elements with OtherMethodSeisan. Rows are tied to elements by patient,
        /// paper id and treatment month, then filtered in the same way as in
        /// _CheckKeisanzumiInDensanDbf.
        /// </summary>
        private static void _CheckKeisanzumiInDensanDbf2(IEnumerable<ReceptElement> aElement, bool bSetPaperid, string basename, bool isKaigo)
        {
            string tableName = basename + ".dbf";
            string indexName = basename + "2.ndx";

            List<DRSTsuki> syokeiList = new List<DRSTsuki>();
            foreach (ReceptElement re in aElement)
            {
                bool bAlready = false;
                DRSTsuki sd = re.SeikyuTsuki;
                if (re.OtherMethodSeisan)
                {
                    sd = re.OtherTsuki;
                }
                foreach (DRSTsuki s in syokeiList)
                {
                    if (s.Equals(sd))
                    {
                        bAlready = true;
                        break;
                    }
                }
                if (!bAlready)
                {
                    syokeiList.Add(sd);
                }
            }

            try
            {
                pantb.OpenDB(tableName, indexName);
                pantb.AttachIndex(indexName);

                foreach (DRSTsuki syokei in syokeiList)
                {
                    // Up to three passes are made. The loop breaks after the first pass for kaigo
                    // tables and for months that are not MITEI, so only a MITEI month in a
                    // non-kaigo table is searched with all three keys.
                    for (int i = 0; i <= 2; i++)
                    {
                        if (isKaigo)
                        {
                            // The kaigo key is the next month as YYYYMM in eight hex digits:
                            // request month 2023-04 gives 202305, which is "0x00031641". A MITEI
                            // month uses MITEI_TSUKI_KAIGO.YYYYMM instead.
                            string key = string.Format("0x{0:x8}", syokei.NextMonth().Year*100+syokei.NextMonth().Month);
                            if (syokei.IsMitei())
                            {
                                key = string.Format("0x{0:x8}", DRSTsuki.MITEI_TSUKI_KAIGO.YYYYMM);
                            }
                            pantb.SetKeyValueAndKeyLength(key, 4);
                        }
                        else
                        {
                            string key = String.Format("0x{0:x8}", syokei.NextMonth().KHHDMonth);
                            if (syokei.IsMitei())
                            {
                                // For a MITEI month the three passes use the fixed keys 4, 5 and
                                // 36002 in turn.
                                switch (i)
                                {
                                    case 0:
                                        key = string.Format("0x{0:x8}", 4 /*seq2でいうところの8*/);
                                        break;
                                    case 1:
                                        key = string.Format("0x{0:x8}", 5 /*seq2でいうところの9*/);
                                        break;
                                    case 2:
                                        key = string.Format("0x{0:x8}", 36002 /*seq2でいうところの0*/);
                                        break;
                                }
                            }
                            pantb.SetKeyValueAndKeyLength(key, 4);
                        }
                        int cnt = pantb.Select(1);
                        bool bCheckKaigoH31 = false;
                        // If the KHHDMonth key finds nothing and the next month is 201905 or
                        // later, the KHHDMonthHeisei form of that month is tried. bCheckKaigoH31
                        // records that the second form has been used.
                        if(!isKaigo && cnt == 0 && syokei.NextMonth().YYYYMM >= 201905)
                        {
                            bCheckKaigoH31 = true;
                            string key2 = string.Format("0x{0:x8}", syokei.NextMonth().KHHDMonthHeisei);
                            pantb.SetKeyValueAndKeyLength(key2, 4);
                            cnt = pantb.Select(1);
                        }

                        while (cnt > 0)
                        {
                            pantb.MoveTop();
                            for (int j = 0; j < cnt; j++)
                            {
                                string fields = pantb.GetFields();

                                int keyMonth;
                                if (isKaigo)
                                {
                                    string simonth_z = PantbObject.GetFieldValue("SI_MONTH", fields);

                                    int simonth;
                                    int.TryParse(simonth_z, out simonth);
                                    // Kaigo rows store SI_MONTH as YYYYMM, so 202304 splits into
                                    // 2023 and 4. It is converted to KHHDMonth so that both table
                                    // kinds are compared in the same form.
                                    DRSTsuki simonthTsuki = new DRSTsuki(simonth / 100, simonth % 100);
                                    keyMonth = simonthTsuki.KHHDMonth;
                                }
                                else
                                {
                                    string simonth_z = PantbObject.GetFieldValue("SIMONTH", fields);
                                    int.TryParse(simonth_z, out keyMonth);
                                }


                                string pid_z;
                                if (isKaigo)
                                {
                                    pid_z = PantbObject.GetFieldValue("PIDNUM", fields);
                                }
                                else
                                {
                                    pid_z = PantbObject.GetFieldValue("KANJA", fields);
                                }
                                int pid;
                                int.TryParse(pid_z, out pid);

                                string paperid_z = PantbObject.GetFieldValue("PAPERID", fields);
                                int paperid;
                                int.TryParse(paperid_z, out paperid);

                                ReceptElement reFound = null;
                                // The row is offered to each unmarked element in turn. A PaperId
                                // of 0 matches any row paper id, and the treatment month may match
                                // in either KHHDMonth or KHHDMonthHeisei form. One row can mark
                                // several elements, and an element rejected by the handle test
                                // lets the row be tried on the next element.
                                foreach (ReceptElement re in aElement)
                                {
                                    if (re.PaperId != 0 && re.PaperId != paperid)
                                    {
                                        continue;
                                    }
                                    if (re.Pidnum != pid)
                                    {
                                        continue;
                                    }
                                    if (re.ShinryoTsuki.KHHDMonth != keyMonth &&
                                        re.ShinryoTsuki.KHHDMonthHeisei != keyMonth)
                                    {
                                        continue;
                                    }
                                    if (re.KeisanzumiDensan)
                                    {
                                        continue;
                                    }

                                    reFound = re;
                                    if (reFound.PaperIdInSeisan.Contains(paperid))
                                    {
                                        string kikan_z = PantbObject.GetFieldValue("KIKAN", fields);
                                        int kikan = 0;
                                        int.TryParse(kikan_z, out kikan);
                                        if ((kikan != 7 && kikan != 8) || reFound.IsYamanashiFukusha)
                                        {
                                            if (!reFound.IsYamanashiFukusha || kikan == 7 || kikan == 8)
                                            {
                                                string hohdl_z = PantbObject.GetFieldValue("HOHDL", fields);
                                                int hohdl;
                                                if (reFound.ShuhoHdl > 0 && int.TryParse(hohdl_z, out hohdl))
                                                {
                                                    //  DPCで公費を保険短縮で出した例は見たことがある
                                                    //  手縫いの医療券でも同様に交付者番号を入力して公費を出して
                                                    //  保険短縮で出した例は見たことがある
                                                    int ko1hdl = int.Parse(PantbObject.GetFieldValue("KO1HDL", fields));
                                                    int ko2hdl = int.Parse(PantbObject.GetFieldValue("KO2HDL", fields));

                                                    if (hohdl != reFound.ShuhoHdl &&
                                                        ko1hdl != reFound.ShuhoHdl && ko2hdl != reFound.ShuhoHdl &&
                                                        (!Funcs.IsKouhiTandokuppoiPaperID(paperid) ||
                                                         (hohdl != reFound.SiteiHoken &&
                                                          ko1hdl != reFound.SiteiHoken && ko2hdl != reFound.SiteiHoken)))
                                                    {
                                                        continue;
                                                    }
                                                }

                                                reFound.KeisanzumiDensan = true;
                                                if (bSetPaperid)
                                                {
                                                    reFound.PaperId = paperid;
                                                }

                                                string batchno = PantbObject.GetFieldValue("BATCH_NO", fields);
                                                if (batchno != null)
                                                {
                                                    batchno = batchno.Trim(new char[] { '"', ' ' });
                                                }
                                                if (batchno != null && batchno.Length != 0)
                                                {
                                                    // HENREI_SABUN is kept as it is; any other method
                                                    // becomes SABUN.
                                                    if (reFound.Method != ReceptOutMethod.HENREI_SABUN)
                                                        reFound.Method = ReceptOutMethod.SABUN;
                                                }
                                            }
                                        }
                                    }
                                }

                                pantb.MoveNext();
                            }

                            cnt = pantb.Select(2);
                            // Once the first key's matches are used up, the other month form is
                            // searched once as well, so rows stored under both forms are all
                            // visited. For kaigo tables, and months before 201905, the flag is
                            // only set and the loop ends.
                            if (cnt == 0 && !bCheckKaigoH31)
                            {
                                bCheckKaigoH31 = true;
                                if (!isKaigo && syokei.NextMonth().YYYYMM >= 201905)
                                {
                                    bCheckKaigoH31 = true;
                                    string key2 = string.Format("0x{0:x8}", syokei.NextMonth().KHHDMonthHeisei);
                                    pantb.SetKeyValueAndKeyLength(key2, 4);
                                    cnt = pantb.Select(1);
                                }
                            }
                        }
                        if (isKaigo || syokei.IsMitei() == false)
                        {
                            break;
                        }
                    }
                }
            }
            finally
            {
                pantb.CloseDB();
            }
        }

        /// <summary>
        /// Splits on CR, LF, tab, space, full-width space and comma, drops empty pieces and
        /// non-numeric entries, and keeps the first occurrence of each number in order. For
        /// example, "12, 7\n12 x" gives [12, 7]. A null string gives an empty array.
        /// </summary>
        public static int[] ReadPersonList(string strList)
        {
            List<int> list = new List<int>();

            if (strList != null)
            {
                char[] delimiters = new char[] { '\r', '\n', '\t', ' ', '　', ',' };
                string[] sPt = strList.Split(delimiters, StringSplitOptions.RemoveEmptyEntries);

                int pid;
                foreach (string sKanja in sPt)
                {
                    if (int.TryParse(sKanja, out pid))
                    {
                        if (!list.Contains(pid))
                        {
                            list.Add(pid);
                        }
                    }
                }
            }

            return list.ToArray();
        }


        /// <summary>
        /// Builds the getusb.exe command line from the options and drs.ini settings, runs it and
        /// blocks until it exits. A non-zero exit code is queued through StoreGetu832Err for
        /// ShowGetu832Err, while a failure to start, such as a missing executable, is shown in a
        /// message box instead.
        /// </summary>
        public static void StartGetu(ReceptOutMethod method, GetuOption option)
        {
            string command = "getusb.exe";

            string argument = "getu.tmp /Zz /Zq";
            if (option.IsFDMO)
            {
                argument += " /Z3";
            }
            if (option.IsFukusha)
            {
                argument += " /Fu";
            }
            //総括表出力オプション
            if (option.UseSumOpt)
            {
                argument += " /Z2" + GetuTmp.SUMOPT_FILENAME;
            }
            if (option.HokenBetsu)
            {
                argument += " /Z5";
            }
            //保険者別診療内訳書印刷
            if (option.ShinryoMeisaiPrint)
            {
                // ShinryoMeisaiOnly chooses /Z31 in place of /Z7.
                if (option.ShinryoMeisaiOnly)
                    argument += " /Z31";
                else
                    argument += " /Z7";
            }
            if (option.ShinryoMeisaiNotPrint)
            {
                argument += " /Z8";
            }
            // Any of the four Seikyu HnMainMode values adds /Z14.
            if ((option.HnMainMode == GetuTmp.HnmainMode.SeikyuNoWriteGairai)
                || (option.HnMainMode == GetuTmp.HnmainMode.SeikyuNoWriteNyuin)
                || (option.HnMainMode == GetuTmp.HnmainMode.SeikyuWriteGairai)
                || (option.HnMainMode == GetuTmp.HnmainMode.SeikyuWriteNyuin))
            {
                argument += " /Z14";
            }
            if (method == ReceptOutMethod.SABUN || method == ReceptOutMethod.HENREI_SABUN)
            {
                //  差分データは種別２ディレイト処理は必要ないので、「カリレセ処理しない」フラグを追加して、これを利用する
                argument += " /Z4";
            }

            // The point threshold is written into the switch itself, so TensuuIjyou with value 300
            // adds " /Z10:300".
            if (option.Jouken.joukenTensuu == InsatsuJoukenTensuu.TensuuIjyou)
            {
                argument += " /Z10:" + option.Jouken.joukenTensuuVal.ToString();
            }
            if (option.Jouken.joukenTensuu == InsatsuJoukenTensuu.TensuuMiman)
            {
                argument += " /Z11:" + option.Jouken.joukenTensuuVal.ToString();
            }

            if (option.Jouken.joukenMarucho == InsatsuJoukenMarucho.MaruchoOnly)
            {
                argument += " /Z12";
            }
            if (option.Jouken.joukenMarucho == InsatsuJoukenMarucho.NotMaruchoOnly)
            {
                argument += " /Z13";
            }
            if (option.Jouken.bKarirece)
            {
                argument += " /Z9";
            }
            if (option.OutHokenTxt)
            {
                argument += " /L";
            }
            if (option.SkipKakutei)
            {
                argument += " /K";
            }


            if (option.ShougouMode)
            {
                argument += " /Z15";
            }

            // 点数計算の進捗メッセージを表示
            // 処理終了後、カリレセファイル出力メッセージ表示
            argument += " /Z16";

            //一時的（当月分）のカリレセプト生成を行わず、
            //最初から処方料などの5項7号に対応したレセプトを生成し計算を行う
            if (option.SkipRecept)
            {
                argument += " /Z17";
            }

            // DPCデータ突合用Excel出力
            if(option.DPCDataMode == 1)
            {
                argument += " /Z18";
            }else if(option.DPCDataMode == 2)
            {
                if(option.DPCGairai == 1)
                {
                    argument += " /Z33";
                }
                else
                {
                    argument += " /Z19";
                }
            }

            // 電算化委託料支払基金への支払い中止要請に関する再請求
            if(option.Youshiki40Mode == 1)
            {
                argument += " /Z30";
            }else if(option.Youshiki40Mode == 2)
            {
                argument += " /Z32";
            }

            //  地域枠：療養担当額負担分の出力条件
            if (option.Jouken.outRdtRc ||
                option.Jouken.outRdtSh ||
                option.Jouken.outRdtKo ||
                option.Jouken.IsBeteran)
            {
                // /Zx is followed directly by the chosen sub-flags with no spaces, so outRdtRc and
                // IsBeteran together give " /Zx/Gr/H".
                argument += " /Zx";
                if (option.Jouken.outRdtRc)
                {
                    argument += "/Gr";
                }
                if (option.Jouken.outRdtSh)
                {
                    argument += "/Gs";
                }
                if (option.Jouken.outRdtKo)
                {
                    argument += "/Gk";
                }
                if (option.Jouken.IsBeteran)
                {
                    argument += "/H";
                }
            }

            if (DrsIni.Settings.YAKKYOKU == 1)
            {
                argument += " /O";
            }

            // The output target is chosen in priority order: the receipt printer when PrintRecept
            // is 1, else the PDF printer when OutputPrintJobToPDF is 1, else gout.txt output.
            // ForceGout skips both printers. A printer name is appended only when it is non-empty.
            if (DrsIni.Settings.PrintRecept == 1 && !option.ForceGout)
            {
                argument += " /Ze6";

                if (DrsIni.Settings.WinAPIPrinterName != null &&
                    DrsIni.Settings.WinAPIPrinterName != "")
                {
                    argument += " /Z6" + DrsIni.Settings.WinAPIPrinterName;
                }
            }
            else if (DrsIni.Settings.OutputPrintJobToPDF == 1 && !option.ForceGout)
            {
                argument += " /Ze6";

                if (DrsIni.Settings.PDFPrinterName != null &&
                    DrsIni.Settings.PDFPrinterName != "")
                {
                    argument += " /Z6" + DrsIni.Settings.PDFPrinterName;
                }
            }
            else
            {
                argument += " /Mm /Ze1 /E /P/gout.txt";
            }

            // Program arguments are passed through up to, but not including, the first "/H";
            // StartHnmain takes the arguments after it. For example, {"abc", "/X", "/H", "/Y"}
            // appends " abc /X".
            if (Program.G_args != null)
            {
                for (int j = 0; j < Program.G_args.Length; j++)
                {
                    if (Program.G_args[j] == "/H")  break;
                    argument += " " + Program.G_args[j];
                }
            }

            ProcessStartInfo startinfo = new ProcessStartInfo(command, argument);
            Process pselect = new Process();
            pselect.StartInfo = startinfo;

            try
            {
                pselect.Start();
                pselect.WaitForExit();

                //getusb.exe終了コード処理
                if (pselect.ExitCode != 0)
                {
                    StoreGetu832Err("getusb.exeが異常終了しました。終了コード：" + pselect.ExitCode.ToString());
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + ex.StackTrace);
            }
        }

        /// <summary>
        /// Runs hnmai832.exe with pop-ups allowed.
        /// </summary>
        public static void StartHnmain(bool HokenTxt)
        {
            StartHnmain(HokenTxt, false);
        }

        /// <summary>
        /// Runs hnmai832.exe on getu.tmp and waits for it to exit. A failure to start is shown in a
        /// message box.
        /// </summary>
        public static void StartHnmain(bool HokenTxt, bool noPopup)
        {
            string command = "hnmai832.exe";

            string argument = "getu.tmp /O /J";

            //薬局ふりわけエラー時に保存するため
            if (DrsIni.Settings.YAKKYOKU == 1)
            {
                argument += " /C";
            }

            if (HokenTxt)
            {
                argument += " /T";
            }

            if (noPopup)
            {
                argument += " /E";
            }

            if (Program.G_args != null)
            {
                string hnmainArg = null;
                bool bHAfter01 = false;
                // Passes on the first argument when it does not start with "/", plus every
                // argument after "/H"; the "/H" itself is not passed. For {"abc", "/X", "/H",
                // "/Y"} this appends " abc /Y".
                for (int j = 0; j < Program.G_args.Length; j++)
                {
                    if (bHAfter01 || (j == 0 && !Program.G_args[0].StartsWith("/")))
                    {
                        hnmainArg += " " + Program.G_args[j];
                    }
                    if (Program.G_args[j] == "/H") { bHAfter01 = true; }
                }

                if (hnmainArg != null)
                {
                    argument += hnmainArg;
                }
            }

            ProcessStartInfo startinfo = new ProcessStartInfo(command, argument);
            Process pselect = new Process();
            pselect.StartInfo = startinfo;

            try
            {
                pselect.Start();
                pselect.WaitForExit();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + ex.StackTrace);
            }
        }

        /// <summary>
        /// Returns the paper ids grouped under each YoushiKind; GetYoushiKind searches these
        /// arrays. OTHER, or any kind not listed, gives an empty array. A new array is built on
        /// every call.
        /// </summary>
        public static int[] GetPaperIdList(YoushiKind kind)
        {
            switch (kind)
            {
                case YoushiKind.KOKUHO_KOUKI:

                    return new int[] {
                        1, //２単独本人
                        2, //２単独家族
                        7, //７国保
                        8, //８保険短縮・退職・高齢
                        17, //１７７条の２　本人
                        18, //１８７条の２　家族
                        23, //２３老人保険
                        24,
                        25, //２５７条の２　本人
                        26, //２６７条の２　家族
                        37, //後期高齢者広域　
                        38,
                        39, //国保・退職者等独立併給適用
                        40,
                        41, //後期高齢者広域単独
                        42,
                        43, //国保公費
                        44,
                        49, //後期高齢者広域単独(DPC適応・14日目まで)
                        50,
                        51, //国保公費(DPC適応・14日目まで)
                        52,
                                };
                case YoushiKind.KOKUHO_KOUKI_DPC:

                    return new int[] {
                        47,
                        48,
                                };

                case YoushiKind.SHAHO:

                    return new int[]{
                        3, //３単独本人
                        4, //４単独家族
                        5, //給付券付単独本人
                        6, //給付券付単独家族
                        9, //９被扶養者
                        10,//１０被扶養者
                        15,//１５第三者行為(入院時食事時療養)
                        16,//１６第三者行為(入院時食事時療養・区分)
                        19,//１９特ＭＪ労災
                        20,//２０特ＭＪ労災
                        21,//２１特ＭＪ生活保護
                        22,//２２特ＭＪ生活保護
                                                };

                case YoushiKind.SHAHO_DPC:

                    return new int[]{
                        53,
                        54,
                                                };

                case YoushiKind.SHAHO_CHOKUSETSU_SEIKYU:

                    return new int[]{
                        111,
                        112,
                                                };

                case YoushiKind.KAIGO:

                    return new int[]{
                        199,
                        200,
                        201
                                                };

                case YoushiKind.TOKUTEI_KENSHIN:

                    return new int[] {
                        135,
                        136,
                };

                case YoushiKind.SHUSSAN_IKUJI:

                    return new int[] {
                        133,
                        134,
                };

                case YoushiKind.ROUSAI_RECEDN:

                    return new int[] {
                                         31,
                                         32,
                                         33,
                                         34,
                                     };

                case YoushiKind.ROUSAI_AFTER:

                    return new int[] {
                                         139
                                     };

                case YoushiKind.KOKUHO_YAMANASHI:
                    return new int[] {
                        177,
                        178,
                        183,
                        184,
                        189,
                        190,
                        191,
                        192,
                    };
                case YoushiKind.SHAHO_YAMANASHI:
                    return new int[] {
                        179,
                        180,
                        181,
                        182,
                        185,
                        186,
                        187,
                        188,
                    };

                default:
                    return new int[] { };
            }
        }

        /// <summary>
        /// Display name for each kind; kinds not listed give an empty string.
        /// </summary>
        public static string GetKindName(YoushiKind kind)
        {
            switch (kind)
            {
                case YoushiKind.KOKUHO_KOUKI:

                    return "国保・後期高齢";

                case YoushiKind.KOKUHO_KOUKI_DPC:

                    return "国保・後期高齢(DPC)";

                case YoushiKind.SHAHO:

                    return "社保";

                case YoushiKind.SHAHO_DPC:

                    return "社保(DPC)";

                case YoushiKind.SHAHO_CHOKUSETSU_SEIKYU:

                    return "社保直接請求";

                case YoushiKind.KAIGO:

                    return "介護";

                case YoushiKind.TOKUTEI_KENSHIN:

                    return "特定検診";

                case YoushiKind.SHUSSAN_IKUJI:

                    return "出産育児一時金";

                case YoushiKind.ROUSAI_RECEDN:

                    return "労災";

                case YoushiKind.ROUSAI_AFTER:

                    return "労災アフターケア";

                case YoushiKind.KOKUHO_YAMANASHI:

                    return "国保と山梨県重度障害";

                case YoushiKind.SHAHO_YAMANASHI:

                    return "社保と山梨県重度障害";

                default:
                    return "";
            }
        }



        /// <summary>
        /// Validates a comma-separated patient list in three steps, each with its own message. Any
        /// non-numeric entry aborts the whole call with null. Patients without a person.dbf name
        /// are then dropped, and after that patients with no comeh.dbf entry in shinryoTsuki. The
        /// remaining numbers are returned in input order, and an empty input returns an empty
        /// array.
        /// </summary>
        public static int[] ProcessPidList(string strKanja, DRSTsuki shinryoTsuki)
        {
            string[] szKanja = strKanja.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);

            List<int> personList = new List<int>();

            foreach (string szpid in szKanja)
            {
                int pidnum;
                if (!int.TryParse(szpid, out pidnum))
                {
                    MessageBox.Show(szpid + "は数字ではありません");
                    return null;
                }

                personList.Add(pidnum);
            }

            List<int> notFound = new List<int>();
            foreach (int pid in personList)
            {
                string name;
                if (!Funcs.PidnumToName(pid, out name))
                {
                    notFound.Add(pid);
                }
            }

            string notFoundStr = null;
            foreach (int pid in notFound)
            {
                if (notFoundStr != null)
                {
                    notFoundStr += ",";
                }

                notFoundStr += pid.ToString();
                personList.Remove(pid);
            }

            if (notFoundStr != null)
            {
                MessageBox.Show("患者番号" + notFoundStr + "は見つかりません。");
            }

            notFound.Clear();
            notFoundStr = null;

            foreach (int pid in personList)
            {
                if (!Funcs.CheckRaiinInMonth(pid, shinryoTsuki))
                {
                    notFound.Add(pid);
                }
            }

            foreach (int pid in notFound)
            {
                if (notFoundStr != null)
                {
                    notFoundStr += ",";
                }

                notFoundStr += pid.ToString();
                personList.Remove(pid);
            }

            if (notFoundStr != null)
            {
                MessageBox.Show("患者番号" + notFoundStr + "は当月にデータ入力がありません。");
            }

            return personList.ToArray();
        }

        /// <summary>
        /// Maps the paper id through SBF_PA_GetSamePaperID and returns the first kind, in enum
        /// declaration order, whose list contains it, or OTHER. For the ROUSAI kinds and
        /// TOKUTEI_KENSHIN the unmapped id is compared instead. That reassignment is not undone, so
        /// kinds visited after them also compare the unmapped id.
        /// </summary>
        public static YoushiKind GetYoushiKind(int _paperid, DRSTsuki shinryoTsuki)
        {
            // 同じ支払項目のPaperIDを探す
            int paperid = Funcs.SBF_PA_GetSamePaperID(_paperid);

            foreach (YoushiKind kind in Enum.GetValues(typeof(YoushiKind)))
            {
                if (kind == YoushiKind.OTHER)
                {
                    continue;
                }

                if (kind == YoushiKind.ROUSAI_RECEDN || kind == YoushiKind.ROUSAI_AFTER)
                {
                    paperid = _paperid;
                }
                if (kind == YoushiKind.TOKUTEI_KENSHIN)
                {
                    paperid = _paperid;
                }

                int[] paperidlist = GetPaperIdList(kind);
                foreach (int chkpaper in paperidlist)
                {
                    if (chkpaper == paperid)
                    {
                        return kind;
                    }
                }
            }
            return YoushiKind.OTHER;
        }


        /// <summary>
        /// Calls FreeLibrary on the base address of each module in this process whose name matches
        /// exactly, using a case-sensitive comparison. FreeLibrary lowers the module's reference
        /// count, and the module is unloaded only when that count reaches zero.
        /// </summary>
        public static void UnloadModule(string moduleName)
        {
            foreach (ProcessModule pm in Process.GetCurrentProcess().Modules)
            {
                if (pm.ModuleName == moduleName)
                {
                    FreeLibrary(pm.BaseAddress);
                }
            }
        }

        /// <summary>
        /// Creates the wrapper on first use, RecDnNetC when YAKKYOKU is 1 and RecDnNetI otherwise,
        /// and returns the same instance from then on, so a later change to YAKKYOKU has no effect.
        /// </summary>
        public static RecDnNetWrapper GetRecdnNetWrapper()
        {
            if (recdn == null)
            {
                if (DrsIni.Settings.YAKKYOKU == 1)
                {
                    recdn = new RecDnNetC();
                }
                else
                {
                    recdn = new RecDnNetI();
                }
            }
            return recdn;
        }


        /// <summary>
        /// Opens the table without an index and applies the same "KIKAN N" field test as
        /// CheckDBStatus. A table that cannot be opened reports false.
        /// </summary>
        public static bool IsDbase3DBF(string dbfName)
        {
            if (pantb.OpenDB(dbfName, null) != 0)
            {
                return false;
            }

            bool bRet = false;
            string fieldInfo = pantb.GetFieldInfo();
            if (fieldInfo.IndexOf("KIKAN N") != -1)
            {
                bRet = true;
            }

            pantb.CloseDB();
            return bRet;
        }

        /// <summary>
        /// Writes the command and an exit line to m16tmp.txt in the system default encoding,
        /// replacing any earlier file, then runs m16uti32.exe with /e on that file and waits for
        /// it. The using block has closed the file before the process starts.
        /// </summary>
        private static void RunM16UTI32(string command)
        {
            using (StreamWriter sw = new StreamWriter("m16tmp.txt", false, Encoding.Default))
            {
                sw.WriteLine(command);
                sw.WriteLine("exit ");
                sw.Close();
            }

            {
                Process pselect = new Process();
                pselect.StartInfo.FileName = "m16uti32.exe";
                pselect.StartInfo.Arguments = "/e m16tmp.txt";
                pselect.Start();
                pselect.WaitForExit();
            }
        }

        public static void LogOutDbg(string outStr)
        {
        }

        /// <summary>
        /// Builds a dbcpy command for RunM16UTI32. A non-empty condition is appended straight after
        /// -c, so source a.dbf, destination b.dbf and condition X give "dbcpy a.dbf b.dbf -cX".
        /// </summary>
        public static void Dbcpy(string sourceFileName, string destFileName, string condition)
        {
            string command;
            if (condition != null && condition != "")
            {
                command = string.Format("dbcpy {0} {1} -c{2}",
                    sourceFileName, destFileName, condition);
            }
            else
            {
                command = string.Format("dbcpy {0} {1}",
                    sourceFileName, destFileName);
            }

            RunM16UTI32(command);
        }

        /// <summary>
        /// Builds a yndxmak command with the three arguments separated by spaces; fields is passed
        /// exactly as written.
        /// </summary>
        public static void Yndxmak(string dbfFileName, string ndxFileName, string fields)
        {
            string command = string.Format("yndxmak {0} {1} {2}",
                dbfFileName, ndxFileName, fields);
            RunM16UTI32(command);
        }

        /// <summary>
        /// Uses its own PantbObject, so the shared pantb is left alone. The key is the pidnum as
        /// six hex digits plus hohdl as two, four bytes in all, so 1234 and 2 give "0x0004d202".
        /// Returns the first match's HO_NO with quotes and then whitespace trimmed, or an empty
        /// string when nothing matches.
        /// </summary>
        public static string GetHobanByHokname(int pidnum, int hohdl)
        {
            string hoban = "";
            PantbObject pantb = new PantbObject();
            pantb.OpenDB("hokname.dbf", "hokname.ndx");
            pantb.AttachIndex("hokname.ndx");

            string pidnum_z = string.Format("0x{0:x6}{1:x2}", pidnum, hohdl);
            pantb.SetKeyValueAndKeyLength(pidnum_z, 4);
            int cnt = pantb.Select(1);
            if (cnt > 0)
            {
                pantb.MoveTop();
                string fields = pantb.GetFields();
                {
                    string ho_no = PantbObject.GetFieldValue("HO_NO", fields);
                    ho_no = ho_no.Trim(new char[] { '\"' });
                    hoban = ho_no.Trim();
                }
            }

            pantb.CloseDB();
            return hoban;
        }

        /// <summary>
        /// Last write time of getu832.err that has already been read; a file with this same time is
        /// treated as old.
        /// </summary>
        private static DateTime dtLastGetu832Err;
        /// <summary>
        /// Error lines waiting to be written out and shown by ShowGetu832Err.
        /// </summary>
        private static List<string> aGetu832ErrCol = new List<string>();

        /// <summary>
        /// Call before a run. It remembers the current time stamp of getu832.err, if the file
        /// exists, and empties the collected lines. Without a prior call the stamp is the default
        /// DateTime, so any existing file counts as new.
        /// </summary>
        public static void InitGetu832Err()
        {
            //  前回のエラー後に作成されたファイルは更新日時は、最終記録より新しいはずであり、
            //  更新日時がと同じであれば、前回のエラー後に新たに作成されたものでないと考えられる。
            FileInfo f = new FileInfo("getu832.err");
            if (f.Exists)
            {
                dtLastGetu832Err = f.LastWriteTime;
            }
            aGetu832ErrCol.Clear();
        }

        /// <summary>
        /// Reads getu832.err only when its write time differs from the remembered one. It adds
        /// every line followed by two blank lines, then remembers the new time so the same file is
        /// not read twice.
        /// </summary>
        public static void StoreGetu832Err()
        {
            FileInfo f = new FileInfo("getu832.err");
            if (f.Exists && f.LastWriteTime != dtLastGetu832Err)
            {
                using (StreamReader sr = new StreamReader(f.FullName, Encoding.Default))
                {
                    string line = sr.ReadLine();
                    while (line != null)
                    {
                        aGetu832ErrCol.Add(line);
                        line = sr.ReadLine();
                    }
                }

                aGetu832ErrCol.Add("");
                aGetu832ErrCol.Add("");
                dtLastGetu832Err = f.LastWriteTime;
            }
        }

        /// <summary>
        /// Queues one message followed by a blank line.
        /// </summary>
        public static void StoreGetu832Err(string err)
        {
            aGetu832ErrCol.Add(err);
            aGetu832ErrCol.Add("");
        }

        /// <summary>
        /// When lines are queued, writes them to getugamen.err, asks whether to show them, and
        /// opens that file in Notepad on Yes. The queue is cleared after the question, whatever the
        /// answer.
        /// </summary>
        public static void ShowGetu832Err()
        {
            if (aGetu832ErrCol.Count > 0)
            {
                using (StreamWriter sw = new StreamWriter("getugamen.err"))
                {
                    for (int i = 0; i < aGetu832ErrCol.Count; i++)
                    {
                        sw.WriteLine(aGetu832ErrCol[i]);
                    }
                }

                {
                    DialogResult dr = MessageBox.Show("点数計算処理中にエラーが発生しました。エラー詳細を表示しますか？", "お知らせ", MessageBoxButtons.YesNo);
                    if (dr == DialogResult.Yes)
                    {
                        Process.Start("Notepad", "getugamen.err");
                    }
                    aGetu832ErrCol.Clear();
                }
            }
        }


        /// <summary>
        /// Type codes, after HO_SHURUI is halved, that GetHokenKaishibi accepts when isKokuho is
        /// true.
        /// </summary>
        private static List<int> kokuhoHoubetu = new List<int>(
                        new int[] { 110, 67, 39 });

        /// <summary>
        /// Type codes, after halving, that GetHokenKaishibi accepts when isKokuho is false.
        /// </summary>
        private static List<int> shahoHoubetu = new List<int>(
                        new int[] { 1, 2, 3, 4, 6, 7, 31, 32, 33, 34, 35, 36, 37, 63, 72, 73, 74, 75, 76, 77, 78, 111 });

        /// <summary>
        /// Returns the first and last covered day within tsuki, taken from the patient's
        /// hokname.dbf records of the chosen group; the defaults are 1 and 31. Only start or end
        /// dates that fall in tsuki change the defaults, and when several records do, the last one
        /// read wins.
        /// </summary>
        public static void GetHokenKaishibi(int pidnum, DRSTsuki tsuki, bool isKokuho,
                                            out int start, out int end)
        {
            start = 1;
            end = 31;

            pantb.OpenDB("hokname.dbf", "hokname.ndx");
            pantb.AttachIndex("hokname.ndx");

            string pid_z = string.Format("0x{0:X6}", pidnum);
            pantb.SetKeyValueAndKeyLength(pid_z, 3);
            int cntRec = pantb.Select(1);
            pantb.MoveTop();

            for (int j = 0; j < cntRec; j++, pantb.MoveNext())
            {
                string fields = pantb.GetFields();
                string houbetsu_z = PantbObject.GetFieldValue("HO_SHURUI", fields);
                // HO_SHURUI is halved with integer division before the lookup, so 220 and 221 both
                // give 110. int.Parse throws on non-numeric text.
                int houbekubun = (int.Parse(houbetsu_z) / 2);

                if (isKokuho)
                {
                    if (!kokuhoHoubetu.Contains(houbekubun))
                    {
                        continue;
                    }
                }
                else
                {
                    if (!shahoHoubetu.Contains(houbekubun))
                    {
                        continue;
                    }
                }

                {
                    // Dates are "0x" followed by three hex bytes YY MM DD, with the year counted
                    // from 1900, so 0x7c0305 is 2024-03-05 and sets start to 5 when tsuki is March
                    // 2024. "0x000000" means no date.
                    string kaishi = PantbObject.GetFieldValue("HO_KAISHI", fields);
                    if (kaishi != "0x000000")
                    {
                        int year = Convert.ToInt32(kaishi.Substring(2, 2), 16) + 1900;
                        int month = Convert.ToInt32(kaishi.Substring(4, 2), 16);
                        if (year == tsuki.Year && month == tsuki.Month)
                        {
                            start = Convert.ToInt32(kaishi.Substring(6, 2), 16);
                        }
                    }

                    string shuuryou = PantbObject.GetFieldValue("HO_SHUURYO", fields);
                    if (shuuryou != "0x000000")
                    {
                        int year = Convert.ToInt32(shuuryou.Substring(2, 2), 16) + 1900;
                        int month = Convert.ToInt32(shuuryou.Substring(4, 2), 16);
                        if (year == tsuki.Year && month == tsuki.Month)
                        {
                            end = Convert.ToInt32(shuuryou.Substring(6, 2), 16);
                        }
                    }
                }
            }
            pantb.CloseDB();
        }

        /// <summary>
        /// Validates one typed patient number. Empty input fails without a message. Non-numeric
        /// input, an unknown patient, no comeh.dbf entry in tuki, or a number already in the list
        /// each show a message and fail. pname is filled only once the person lookup succeeds.
        /// Every item in lbPersonList must be a ReceptElementView, because the foreach casts to
        /// that type.
        /// </summary>
        public static bool CheckRaiin(string sPidnum, DRSTsuki tuki, ListBox lbPersonList, out int pidnum, out string pname)
        {
            pname = "";

            if (!int.TryParse(sPidnum, out pidnum))
            {
                if (sPidnum != null && sPidnum.Length != 0)
                {
                    MessageBox.Show("数字を入力してください");
                }
                return false;
            }

            if (!PidnumToName(pidnum, out pname))
            {
                MessageBox.Show("患者番号" + pidnum.ToString() + "がみつかりません。");
                return false;
            }

            if (!Funcs.CheckRaiinInMonth(pidnum, tuki))
            {
                MessageBox.Show("患者番号" + pidnum.ToString() + "は当月にデータ入力がありません。");
                return false;
            }

            foreach (ReceptElementView ev in lbPersonList.Items)
            {
                if (ev.Element.Pidnum == pidnum)
                {
                    MessageBox.Show("患者番号" + pidnum.ToString() + "は既に入力されています。");
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Exposes the shared handle. Callers must open, use and close it in turn so they do not
        /// disturb a method in this class that has it open.
        /// </summary>
        public static PantbObject GetPantb()
        {
            return pantb;
        }

        public static readonly short PROGID_GETUGAMEN = 11;

        /// <summary>
        /// Log writer used by WriteDrsDiag; every entry carries PROGID_GETUGAMEN.
        /// </summary>
        public static IWritelog drsdiag = new logs();

        /// <summary>
        /// Logs an occasion with all four values set to zero.
        /// </summary>
        public static void WriteDrsDiag(short occationid)
        {
            WriteDrsDiag(occationid, 0, 0, 0, 0);
        }

        /// <summary>
        /// Skips logging entirely when WriteDrsDiag in drs.ini is 0.
        /// </summary>
        public static void WriteDrsDiag(short occationid, int v1, int v2, int v3, int v4)
        {
            if (DrsIni.Settings.WriteDrsDiag == 0)
            {
                return;
            }

            drsdiag.WriteLog(Funcs.PROGID_GETUGAMEN, occationid, v1, v2, v3, v4);
        }

        /// <summary>
        /// Hospital names keyed by EH_ID, filled once by GetHospName.
        /// </summary>
        static Dictionary<int, string> hospList = new Dictionary<int, string>();
        static bool bInitHospList = false;

        /// <summary>
        /// On the first call, loads every ehosp.dbf row not starting with "*" into hospList, where
        /// a later row overwrites an earlier one with the same EH_ID. bInitHospList is set even
        /// when nothing was read, so the table is not read again. Unknown ids give an empty string.
        /// </summary>
        public static string GetHospName(int hosp)
        {
            if (bInitHospList == false)
            {
                pantb.OpenDB("ehosp.dbf", "ehosp.ndx");
                pantb.AttachIndex("ehosp.ndx");

                int cnt = pantb.Select(1);

                while (cnt > 0)
                {
                    pantb.MoveTop();
                    for (int i = 0; i < cnt; i++)
                    {
                        string fields = pantb.GetFields();
                        if (!fields.StartsWith("*"))
                        {
                            int ehdl = int.Parse(PantbObject.GetFieldValue("EH_ID", fields));
                            string name = PantbObject.GetFieldValue("EH_NAME", fields).Trim(new char[] { '\"', ' ' });

                            hospList[ehdl] = name;
                        }

                        pantb.MoveNext();
                    }
                    cnt = pantb.Select(2);
                }

                pantb.CloseDB();

                bInitHospList = true;
            }

            if (hospList.ContainsKey(hosp))
            {
                return hospList[hosp];
            }
            return "";
        }

        /// <summary>
        /// Reverse lookup by exact name, with a linear scan over hospList. Returns 0 when no name
        /// matches, which includes the case where GetHospName has not yet filled the table.
        /// </summary>
        public static int GetCHosp(string str)
        {
            foreach (int key in hospList.Keys)
            {
                if (hospList[key] == str)
                {
                    return key;
                }
            }
            return 0;
        }
    }
}
