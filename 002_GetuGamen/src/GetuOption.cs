namespace GetuGamen
{
    /// <summary>
    /// The options of one getusb.exe run; Funcs.StartGetu turns them into its switches.
    /// </summary>
    public class GetuOption
    {
        public bool IsFDMO;
        public bool IsFukusha;
        public bool UseSumOpt;
        public bool HokenBetsu;
        public bool ShinryoMeisaiPrint;
        public bool ShinryoMeisaiOnly;
        public bool ShinryoMeisaiNotPrint;
        public bool OutHokenTxt;
        public bool SkipKakutei;
        public bool ShougouMode;
        public bool SkipRecept;
        public bool ForceGout;
        public int DPCDataMode;
        public int DPCGairai;
        public int Youshiki40Mode;
        public GetuTmp.HnmainMode HnMainMode;
        /// <summary>
        /// No print conditions unless a caller gives them: StartGetu always reads them.
        /// </summary>
        public InsatsuJouken Jouken = new InsatsuJouken();
    }
}
