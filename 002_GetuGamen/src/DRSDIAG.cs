/*
 * Holds the short occasion ids logged for GetuGamen's actions: actions that take time are logged
 * as a START/END pair, and check boxes as an ON/OFF pair.
 */
namespace GetuGamen
{
    /// <summary>
    /// The occasion ids that Funcs.WriteDrsDiag logs for GetuGamen's buttons and check boxes (the
    /// 返戻 tab logs 123-125).
    /// </summary>
    static class DRSDIAG
    {
        /// <summary>
        /// Ids 101 to 117 run without gaps, so a new id must take a value that no other constant
        /// here or elsewhere already uses.
        /// </summary>
        public const short BTN_CALC_START = 101;
        public const short BTN_CALC_END = 102;
        public const short BTN_FD_MO_START = 103;
        public const short BTN_FD_MO_END = 104;
        public const short BTN_SHIWAKE_START = 105;
        public const short BTN_SHIWAKE_END = 106;
        /// <summary>
        /// This END id has no START id of its own.
        /// </summary>
        public const short BTN_SHIWAKE_CLEAR_END = 107;
        public const short BTN_ALL_SELECT = 108;
        public const short BTN_ALL_UNSELECT = 109;
        /// <summary>
        /// KARI and REPRINT each log one id for each state the check box turns to.
        /// </summary>
        public const short CHECK_KARI_ON = 110;
        public const short CHECK_KARI_OFF = 111;
        public const short CHECK_REPRINT_ON = 112;
        public const short CHECK_REPRINT_OFF = 113;
        public const short CONDITION_SELECT_START = 114;
        public const short CONDITION_SELECT_END = 115;
        public const short YOUSHIKI14_OUT_START = 116;
        public const short YOUSHIKI14_OUT_END = 117;
    }
}
