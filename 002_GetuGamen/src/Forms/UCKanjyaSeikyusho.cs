using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// The 患者請求書 tab: patient invoices for the days from Start to End. This part builds the
    /// control and keeps the period and the main window; its jobs are [002-forms]'s (issue 15).
    /// </summary>
    public partial class UCKanjyaSeikyusho : UserControl
    {
        private GetuMain getuMain;

        public UCKanjyaSeikyusho()
        {
            InitializeComponent();
        }

        public DateTime? Start { get; set; }

        public DateTime? End { get; set; }

        public void SetGetuMain(GetuMain getuMain)
        {
            this.getuMain = getuMain;
        }
    }
}
