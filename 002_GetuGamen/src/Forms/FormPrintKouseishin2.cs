using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 様式40 印刷 (claim months before 201604). The screen comes with issue 15.
    /// </summary>
    public class FormPrintKouseishin2 : Form
    {
        public FormPrintKouseishin2(int year, bool hokenTxt)
        {
            throw new NotImplementedException("15");
        }
    }
}
