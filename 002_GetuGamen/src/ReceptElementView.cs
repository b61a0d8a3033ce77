namespace GetuGamen
{
    /// <summary>
    /// A claim as an item of a patient list box: its patient number and name; and the texts that the patient
    /// lists (患者個別, 患者一覧, 請求月未定レセプト一覧) show for a claim.
    /// </summary>
    public class ReceptElementView
    {
        private readonly ReceptElement element;

        public ReceptElementView(ReceptElement element)
        {
            this.element = element;
        }

        public ReceptElement Element { get { return element; } }

        public override string ToString()
        {
            return element.Pidnum + " " + element.Pname;
        }

        /// <summary>The paper's name (its number when PaperNameTable lacks it); a claim of paper 0 stands for all its papers.</summary>
        public static string PaperText(ReceptElement re)
        {
            if (re.PaperId == 0)
                return "（全用紙）";
            PaperNameTable pnt = PaperNameTable.GetPaperNameTable(re.PaperId, re.ShinryoTsuki);
            return pnt != null ? pnt.PaperName : re.PaperId.ToString();
        }

        public static string MonthText(DRSTsuki tsuki)
        {
            return tsuki == null || tsuki.IsMitei() ? "未定" : tsuki.StrSeireki;
        }

        /// <summary>
        /// 計算済み / 要再計算 / 未計算 as the list's columns count them: electronic claims (a khhd row) for レセ電,
        /// paper claims (a seisan row) otherwise; レセ電 also tells a claim calculated as paper only.
        /// </summary>
        public static string StatusText(ReceptElement re, bool isFDMO)
        {
            bool done = isFDMO ? re.KeisanzumiDensan : re.KeisanzumiSeisan;
            if (done)
                return re.DirtyFlagSeisan ? "要再計算" : "計算済み";
            return isFDMO && re.KeisanzumiSeisan ? "紙レセのみ計算" : "未計算";
        }

        /// <summary>The last calculation time; "" when the claim has none (Funcs use 1970-01-01 for none).</summary>
        public static string LastCalcText(ReceptElement re)
        {
            return re.LastCalcDate.Year > 1970 ? re.LastCalcDate.ToString("yyyy/MM/dd HH:mm") : "";
        }
    }
}
