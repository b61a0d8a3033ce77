using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// The 請求書 tab (診療報酬請求書 / 総括): the claim summary of a month. This part builds the
    /// control and keeps the main window and the working month; its jobs are [002-forms]'s
    /// (issue 15).
    /// </summary>
    public partial class UCSoukatsu : UserControl
    {
        private GetuMain mainWindow;
        private DRSTsuki tsuki;

        public UCSoukatsu()
        {
            InitializeComponent();
        }

        public void Init(GetuMain mainWindow, int year, int month)
        {
            this.mainWindow = mainWindow;
            this.tsuki = new DRSTsuki(year, month);
        }
    }
}
