using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// EF/Kファイル作成: the DPC data files. The screen comes with issue 14.
    /// </summary>
    public class FormDPCData : Form
    {
        public FormDPCData(DRSTsuki tsuki, bool hokenTxt)
        {
            throw new NotImplementedException("14");
        }
    }
}
