using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 患者一覧: the patients of the sorted papers. The screen comes with issue 13.
    /// </summary>
    public class FormPersonList : Form
    {
        public FormPersonList(DRSTsuki tsuki, YoushiItem[] aYoushiItem, ReceptElement[] aKobetu, UCYoushiList.Mode mode)
        {
            throw new NotImplementedException("13");
        }
    }
}
