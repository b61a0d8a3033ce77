using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 中間ファイルのレコード削除: deletes records of the intermediate files. The screen comes with issue 15.
    /// </summary>
    public class FormDeleteKhms : Form
    {
        public FormDeleteKhms(DRSTsuki tsuki)
        {
            throw new NotImplementedException("15");
        }
    }
}
