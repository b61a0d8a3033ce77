namespace GetuGamen
{
    /// <summary>
    /// The print conditions (条件設定) of the claim runs: all claims unless set otherwise.
    /// </summary>
    public class InsatsuJouken
    {
        /// <summary>仮レセプト (getusb /Z9).</summary>
        public bool bKarirece;
        /// <summary>点数 at or above / below joukenTensuuVal (/Z10, /Z11).</summary>
        public InsatsuJoukenTensuu joukenTensuu = InsatsuJoukenTensuu.All;
        public int joukenTensuuVal;
        /// <summary>長期高額 (マル長) claims only, or none of them (/Z12, /Z13).</summary>
        public InsatsuJoukenMarucho joukenMarucho = InsatsuJoukenMarucho.All;
        /// <summary>療養担当額負担分 output of rdtrc, rdtsh, rdtko, and /H (/Zx with /Gr, /Gs, /Gk, /H).</summary>
        public bool outRdtRc;
        public bool outRdtSh;
        public bool outRdtKo;
        public bool IsBeteran;
    }
}
