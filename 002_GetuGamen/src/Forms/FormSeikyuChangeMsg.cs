using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// A notice shown at start, with a box to tick when it need not be shown again.
    /// </summary>
    public partial class FormSeikyuChangeMsg : Form
    {
        public FormSeikyuChangeMsg(string message)
        {
            InitializeComponent();
            this.labelMessage.Text = message;
        }

        public bool IsChecked()
        {
            return this.cbNoShow.Checked;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
