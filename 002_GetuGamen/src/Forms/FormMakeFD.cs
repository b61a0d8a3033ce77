using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 用紙仕訳をスキップして電算ファイルを作成: the claim files without sorting. The screen comes with issue 14.
    /// </summary>
    public class FormMakeFD : Form
    {
        public FormMakeFD(GetuMain main, DRSTsuki tsuki)
        {
            throw new NotImplementedException("14");
        }
    }
}
