using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 様式31 印刷. The screen comes with issue 15.
    /// </summary>
    public class FormPrintSeishinDayCare : Form
    {
        public FormPrintSeishinDayCare(int year, int month, bool hokenTxt)
        {
            throw new NotImplementedException("15");
        }
    }
}
