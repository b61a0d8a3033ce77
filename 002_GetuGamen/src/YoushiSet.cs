/*
 * Collects the YoushiItem entries that belong to one YoushiKind and answers totals and lookups
 * over them. AddYoushiItem is the only way items enter: it filters each candidate by Yamanashi
 * flag, DPC status and paper id against the kind's paper id list from Funcs. The count properties
 * sum per-item counters, and Recepts, RecekubunList and PaperId flatten item data in the order the
 * items were added. Nothing removes items, and nothing stops the same item from being added twice
 * across calls.
 */
using System;
using System.Collections.Generic;

namespace GetuGamen
{
    public class YoushiSet : SeikyuItem
    {
        /// <summary>
        /// Fixed at construction; it drives filtering, IsDPC and SetName.
        /// </summary>
        private YoushiKind kind;
        private List<YoushiItem> aItem = new List<YoushiItem>();
        public YoushiSet(YoushiKind kind)
        {
            this.kind = kind;
        }
        public void AddYoushiItem(List<YoushiItem> aItem_In)
        {
            var paperids = Funcs.GetPaperIdList(kind);
            foreach (YoushiItem yi in aItem_In) {
                // Yamanashi sets take only items flagged IsYamanashiFukusha, and every other set
                // skips flagged items, so a flagged item never lands in a non-Yamanashi set.
                if ((kind == YoushiKind.KOKUHO_YAMANASHI ||
                    kind == YoushiKind.SHAHO_YAMANASHI) &&
                    !yi.IsYamanashiFukusha) {
                    continue;
                }
                if ((kind != YoushiKind.KOKUHO_YAMANASHI &&
                    kind != YoushiKind.SHAHO_YAMANASHI) &&
                    yi.IsYamanashiFukusha) {
                    continue;
                }
                // The length check guards index 0. An item whose first receipt carries
                // DPCToKenkoHoken is taken when its Kind equals this set's kind, skipping the
                // paper id comparison.
                if (yi.Recepts.Length > 0 && yi.Recepts[0].DPCToKenkoHoken && yi.Kind == Kind) {
                    aItem.Add(yi);
                    continue;
                }
                foreach (int pid in paperids) {
                    int cmpPid = pid;

                    // Depends only on the item, so every pass gets the same table entry; cmpPid
                    // becomes its SamePaperId, or its own PaperId for TOKUTEI_KENSHIN and
                    // ROUSAI_AFTER papers and for Yamanashi sets. With no entry, cmpPid stays
                    // equal to pid, so the first listed id matches whenever DPC status agrees.
                    var pnt = PaperNameTable.GetPaperNameTable(yi.PaperId, PaperNameTable.DefaultTsuki);
                    if (pnt != null) {
                        cmpPid = pnt.SamePaperId;
                        if (pnt.GetYoushiKind() == YoushiKind.TOKUTEI_KENSHIN ||
                            pnt.GetYoushiKind() == YoushiKind.ROUSAI_AFTER)
                            cmpPid = pnt.PaperId;
                        if (kind == YoushiKind.KOKUHO_YAMANASHI ||
                            kind == YoushiKind.SHAHO_YAMANASHI)
                            cmpPid = pnt.PaperId;
                    }
                    if ((cmpPid == pid) && (yi.IsDPC() == IsDPC())) {
                        aItem.Add(yi);
                        // Stops one call from adding the item once for each matching id.
                        break;
                    }
                } 
            }
        }
        public int Kensuu
        {
            get
            {
                int c = 0;
                foreach (YoushiItem yi in aItem) {
                    c += yi.Kensuu;
                }
                return c;
            }
        }


        public int KeisanzumiKensuuDensan
        {
            get
            {
                int c = 0;
                foreach (YoushiItem yi in aItem) {
                    c += yi.KeisanzumiKensuuDensan;
                }
                return c;
            }
        }
        public int HenkouKensuuDensan
        {
            get
            {
                int c = 0;
                foreach (YoushiItem yi in aItem) {
                    c += yi.HenkouKensuuDensan;
                }
                return c;
            }
        }
        public int MishoriKensuuDensan
        {
            get
            {
                int c = 0;
                foreach (YoushiItem yi in aItem) {
                    c += yi.MishoriKensuuDensan;
                }
                return c;
            }
        }
        public int MishoriKensuuOnlyKami
        {
            get
            {
                int c = 0;
                foreach (YoushiItem yi in aItem) {
                    c += yi.MishoriKensuuOnlyKami;
                }
                return c;
            }
        }
        public int KeisanzumiTsukiokuri
        {
            get
            {
                int c = 0;
                foreach (YoushiItem yi in aItem) {
                    c += yi.KeisanzumiTsukiokuriDensan;
                }
                return c;
            }
        }
        /// <summary>
        /// True only for KOKUHO_KOUKI_DPC and SHAHO_DPC; compared against each item's IsDPC when
        /// filtering.
        /// </summary>
        public bool IsDPC() {
            if (Kind==YoushiKind.KOKUHO_KOUKI_DPC||Kind==YoushiKind.SHAHO_DPC)
                return true;
            return false;

        }
        /// <summary>
        /// Returns the earliest non-zero date over the items; zero-tick dates are skipped, and with
        /// none set the result is the default DateTime. Example: item dates t1 later than t2 plus
        /// one unset give t2.
        /// </summary>
        public DateTime GetLastCalcDate(bool isFDMO)
        {
            DateTime ymdmin = new DateTime();
            foreach (YoushiItem yi in aItem) {
                DateTime ymd = yi.GetLastCalcDate(isFDMO);
                if (ymd.Ticks != 0) {
                    if (ymdmin.Ticks == 0 ||
                        ymdmin > ymd) {
                        ymdmin = ymd;
                    }
                }
            }
            return ymdmin;
        }

        /// <summary>
        /// Returns a new array, so changing it leaves the set untouched.
        /// </summary>
        public YoushiItem[] YoushiItems
        {
            get
            {
                return aItem.ToArray();
            }
        }
        public string SetName
        {
            get
            {
                return Funcs.GetKindName(this.kind);
            }
        }

        public override string ToString()
        {
            return SetName;
        }

        public YoushiKind Kind
        {
            get { return kind; }
        }
        /// <summary>
        /// One entry per item in add order, duplicates kept.
        /// </summary>
        public int[] PaperId
        {
            get
            {
                List<int> paperids = new List<int>();
                foreach (YoushiItem yi in aItem) {
                    paperids.Add(yi.PaperId);
                }
                return paperids.ToArray();
            }
        }
        public bool CheckPidnum(int pidnum)
        {
            foreach (YoushiItem yi in aItem) {
                if (yi.CheckPidnum(pidnum))
                    return true;
            }
            return false;
        }
        public bool CheckPaperId(int paperid)
        {
            foreach (YoushiItem yi in aItem) {
                if (yi.PaperId == paperid)
                    return true;
            }
            return false;
        }
        /// <summary>
        /// First match in add order, or null when none matches.
        /// </summary>
        public YoushiItem FindYoushiItem(int paperid)
        {
            foreach (YoushiItem yi in aItem) {
                if (yi.PaperId == paperid)
                    return yi;
            }
            return null;
        }

        /// <summary>
        /// Rebuilt on every access by concatenating each item's receipts in item order.
        /// </summary>
        public ReceptElement[] Recepts
        {
            get
            {
                List<ReceptElement> res = new List<ReceptElement>();
                for(int i=0;i<aItem.Count;i++){
                    res.AddRange(aItem[i].Recepts);
                }
                return res.ToArray();
            }
        }

        /// <summary>
        /// Distinct Recekubun values in first-seen order; the foreach builds Recepts once. Receipts
        /// with 1, 3, 1 give [1, 3].
        /// </summary>
        public int[] RecekubunList
        {
            get
            {
                List<int> reckbs = new List<int>();
                foreach (var re in Recepts) {
                    if (!reckbs.Contains(re.Recekubun))
                        reckbs.Add(re.Recekubun);
                }
                return reckbs.ToArray();
            }
        }

        /// <summary>
        /// True only when the receipt's Kind equals this set's kind.
        /// </summary>
        public bool CheckOverWrite(ReceptElement re)
        {
            if (re.Kind == Kind)
                return true;
            return false;
        }
    }
}
