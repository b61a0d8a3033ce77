using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 請求月未定レセプト一覧: the claims whose billing month is not decided. The screen comes with issue 13.
    /// </summary>
    public class FormSeikyuMitei : Form
    {
        public FormSeikyuMitei(DRSTsuki tsuki)
        {
            throw new NotImplementedException("13");
        }
    }
}
