using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// the notice about claims with 連記. The screen comes with issue 13.
    /// </summary>
    public class FormRenkiMsg : Form
    {
        public FormRenkiMsg()
        {
            throw new NotImplementedException("13");
        }
    }
}
