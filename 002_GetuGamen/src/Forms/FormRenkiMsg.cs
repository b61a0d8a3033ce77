using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// The notice shown after a calculation run whose claims have 連記 (another paper printed with them,
    /// UCYoushiList.CheckRenkiAri). Its boxes stop it for this run (DrsIni.SetNoShowRenkiMsgThisTime) or for good
    /// (position.ini NoShowRenkiMsg).
    /// </summary>
    public partial class FormRenkiMsg : Form
    {
        public FormRenkiMsg()
        {
            InitializeComponent();
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            if (cbNoShow.Checked)
                DrsIni.Settings.NoShowRenkiMsg = 1;
            else if (cbNoShowThisTime.Checked)
                DrsIni.Settings.SetNoShowRenkiMsgThisTime(1);
            Close();
        }
    }
}
