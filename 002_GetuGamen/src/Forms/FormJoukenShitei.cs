using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 条件指定: the patient conditions of a calculation run. The screen comes with issue 13.
    /// </summary>
    public class FormJoukenShitei : Form
    {
        public FormJoukenShitei(int yyyymm, JoukenShitei jouken)
        {
            throw new NotImplementedException("13");
        }

        public JoukenShitei Jouken
        {
            get { throw new NotImplementedException("13"); }
        }
    }
}
