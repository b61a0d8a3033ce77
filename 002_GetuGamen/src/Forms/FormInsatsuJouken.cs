using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 条件設定: edits the print conditions. The screen comes with issue 13.
    /// </summary>
    public class FormInsatsuJouken : Form
    {
        public FormInsatsuJouken(InsatsuJouken jouken)
        {
            throw new NotImplementedException("13");
        }

        public InsatsuJouken GetSettings()
        {
            throw new NotImplementedException("13");
        }
    }
}
