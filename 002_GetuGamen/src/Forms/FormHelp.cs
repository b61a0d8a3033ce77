using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// ヘルプ. The screen comes with issue 15.
    /// </summary>
    public class FormHelp : Form
    {
        public FormHelp(DRSTsuki tsuki)
        {
            throw new NotImplementedException("15");
        }
    }
}
