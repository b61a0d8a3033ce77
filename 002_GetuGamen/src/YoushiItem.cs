using System;
using System.Collections.Generic;

namespace GetuGamen
{
    /// <summary>
    /// One paper form (用紙) with the claims (ReceptElement) sorted onto it. The counts are those
    /// of the list's columns: レセプト件数, 計算済み件数(内、月送り件数), 要再計算件数 and
    /// 未計算件数(内、紙レセのみ計算した件数), for electronic claims (Densan: a khhd row exists)
    /// and for paper claims (Kami: a seisan row exists).
    /// </summary>
    public class YoushiItem : SeikyuItem, ICloneable
    {
        private readonly string paperName;
        private readonly List<ReceptElement> aRecept = new List<ReceptElement>();
        private bool bIsYamanashiFukusha;

        public YoushiItem(string paperName)
        {
            this.paperName = paperName;
        }

        public string PaperName { get { return paperName; } }

        /// <summary>
        /// The paper id of the first claim; 0 while the item holds none.
        /// </summary>
        public int PaperId { get { return aRecept.Count > 0 ? aRecept[0].PaperId : 0; } }

        /// <summary>
        /// The kind of the first claim, which may differ from the paper id's kind (a DPC claim sent
        /// as health insurance, a Yamanashi copy); OTHER while the item holds none.
        /// </summary>
        public YoushiKind Kind { get { return aRecept.Count > 0 ? aRecept[0].Kind : YoushiKind.OTHER; } }

        public void AddRecept(ReceptElement re)
        {
            aRecept.Add(re);
        }

        public void RemoveRecept(ReceptElement re)
        {
            aRecept.Remove(re);
        }

        public ReceptElement[] Recepts { get { return aRecept.ToArray(); } }

        /// <summary>
        /// Distinct claim categories in first-seen order.
        /// </summary>
        public int[] RecekubunList
        {
            get
            {
                List<int> reckbs = new List<int>();
                foreach (ReceptElement re in aRecept) {
                    if (!reckbs.Contains(re.Recekubun))
                        reckbs.Add(re.Recekubun);
                }
                return reckbs.ToArray();
            }
        }

        public YoushiItem[] YoushiItems { get { return new YoushiItem[] { this }; } }

        public bool CheckPidnum(int pidnum)
        {
            foreach (ReceptElement re in aRecept) {
                if (re.Pidnum == pidnum)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Calculating this paper recalculates every claim on it, so a claim of the same paper is
        /// overwritten.
        /// </summary>
        public bool CheckOverWrite(ReceptElement re)
        {
            return re.PaperId == PaperId;
        }

        public bool IsDPC()
        {
            return Kind == YoushiKind.KOKUHO_KOUKI_DPC || Kind == YoushiKind.SHAHO_DPC;
        }

        /// <summary>
        /// Marking an item as the Yamanashi copy (山梨県重度障害の複写) marks its claims too, which
        /// moves them to the Yamanashi kinds.
        /// </summary>
        public bool IsYamanashiFukusha
        {
            get { return bIsYamanashiFukusha; }
            set
            {
                bIsYamanashiFukusha = value;
                if (value) {
                    foreach (ReceptElement re in aRecept)
                        re.ChangeYamanashi();
                }
            }
        }

        /// <summary>
        /// A copy with copies of the claims, so that changing the copy leaves this item as it is.
        /// </summary>
        public object Clone()
        {
            YoushiItem yi = new YoushiItem(paperName);
            foreach (ReceptElement re in aRecept)
                yi.aRecept.Add((ReceptElement)re.Clone());
            yi.bIsYamanashiFukusha = bIsYamanashiFukusha;
            return yi;
        }

        /// <summary>
        /// The latest calculation time among the calculated claims (electronic ones for isFDMO,
        /// paper ones otherwise); a DateTime of 0 ticks when none is calculated.
        /// </summary>
        public DateTime GetLastCalcDate(bool isFDMO)
        {
            DateTime last = new DateTime();
            foreach (ReceptElement re in aRecept) {
                if ((isFDMO ? re.KeisanzumiDensan : re.KeisanzumiSeisan) && re.LastCalcDate > last)
                    last = re.LastCalcDate;
            }
            return last;
        }

        public int Kensuu { get { return aRecept.Count; } }

        public int KeisanzumiKensuuDensan { get { return Count(re => re.KeisanzumiDensan); } }

        public int KeisanzumiTsukiokuriDensan { get { return Count(re => re.KeisanzumiDensan && IsTsukiokuri(re)); } }

        public int HenkouKensuuDensan { get { return Count(re => re.KeisanzumiDensan && re.DirtyFlagSeisan); } }

        public int MishoriKensuuDensan { get { return Count(re => !re.KeisanzumiDensan); } }

        /// <summary>
        /// Claims calculated as paper claims only: a seisan row but no electronic one.
        /// </summary>
        public int MishoriKensuuOnlyKami { get { return Count(re => re.KeisanzumiSeisan && !re.KeisanzumiDensan); } }

        public int KeisanzumiKensuuKami { get { return Count(re => re.KeisanzumiSeisan); } }

        public int KeisanzumiTsukiokuriKami { get { return Count(re => re.KeisanzumiSeisan && IsTsukiokuri(re)); } }

        public int HenkouKensuuKami { get { return Count(re => re.KeisanzumiSeisan && re.DirtyFlagSeisan); } }

        public int MishoriKensuuKami { get { return Count(re => !re.KeisanzumiSeisan); } }

        /// <summary>
        /// A claim of this month whose calculated seisan row is billed as 月送り (carried to a later
        /// month), as Funcs.CheckKeisanzumiInSeisanDbf_Tougetsu records it.
        /// </summary>
        private static bool IsTsukiokuri(ReceptElement re)
        {
            return re.Method == ReceptOutMethod.TSUKI_OKURI
                || (re.OtherMethodSeisan && re.OtherMethod == ReceptOutMethod.TSUKI_OKURI);
        }

        private int Count(Predicate<ReceptElement> match)
        {
            return aRecept.FindAll(match).Count;
        }
    }
}
