using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 計算結果削除もれ確認: finds calculation results left undeleted. The screen comes with issue 15.
    /// </summary>
    public class FormCheckDeleted : Form
    {
        public FormCheckDeleted(DRSTsuki tsuki)
        {
            throw new NotImplementedException("15");
        }

        public bool Deleted
        {
            get { throw new NotImplementedException("15"); }
        }
    }
}
