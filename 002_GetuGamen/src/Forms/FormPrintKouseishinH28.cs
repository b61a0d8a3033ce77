using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 様式40 印刷 (claim months from 201604). The screen comes with issue 15.
    /// </summary>
    public class FormPrintKouseishinH28 : Form
    {
        public FormPrintKouseishinH28(int year, int month, bool hokenTxt)
        {
            throw new NotImplementedException("15");
        }
    }
}
