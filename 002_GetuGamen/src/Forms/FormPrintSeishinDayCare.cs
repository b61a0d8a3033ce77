/*
 * Sets up the shared report screen for 様式31, starting on a single treatment month.
 */
namespace GetuGamen.Forms
{
    /// <summary>
    /// 様式31（精神科デイケア等）帳票: the month given.
    /// </summary>
    public class FormPrintSeishinDayCare : FormPrintYoushiki
    {
        /// <summary>
        /// Both month boxes start at the given month, and 31 becomes taisho, which 印刷 passes to
        /// MakeSumOpt.
        /// </summary>
        public FormPrintSeishinDayCare(int year, int month, bool hokenTxt)
            : base("様式31（精神科デイケア等）帳票", 31, 0, new DRSTsuki(year, month), new DRSTsuki(year, month), hokenTxt)
        {
        }
    }
}
