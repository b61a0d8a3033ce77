using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// FDMO書き込み: writes the claim files of one paper kind through RECDN2KH. The screen comes with issue 14.
    /// </summary>
    public class FormOutRecdn : Form
    {
        public FormOutRecdn(List<DRSTsuki> months, DRSTsuki seikyuTsuki, ReceptElement[] sabunList, YoushiKind kind, object option, bool isSabun)
        {
            throw new NotImplementedException("14");
        }

        public void SetParentForm(Form parent)
        {
            throw new NotImplementedException("14");
        }
    }
}
