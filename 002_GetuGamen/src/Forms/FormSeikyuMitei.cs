using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 請求月未定レセプト一覧: the 月送り claims whose billing month is not decided yet
    /// (Funcs.CheckSeikyuMiteiInSeisanDbf), with their calculation state. It stays open beside the main window;
    /// 患者個別 shows it again after each list-up (Reload), since a calculation can decide a billing month.
    /// </summary>
    public partial class FormSeikyuMitei : Form
    {
        private readonly DRSTsuki tsuki;

        public FormSeikyuMitei(DRSTsuki tsuki)
        {
            InitializeComponent();
            this.tsuki = tsuki;
            Reload();
        }

        public void Reload()
        {
            DRSTsuki claim = tsuki.NextMonth();
            this.Text = string.Format("請求月未定レセプト一覧（{0}年{1}月請求の時点）", claim.Year, claim.Month);
            dgvList.Rows.Clear();
            ReceptElement[] aElement = Funcs.CheckSeikyuMiteiInSeisanDbf();
            foreach (ReceptElement re in aElement)
            {
                dgvList.Rows.Add(re.Pidnum, re.Pname, ReceptElementView.PaperText(re), ReceptElementView.MonthText(re.ShinryoTsuki),
                    ReceptElementView.StatusText(re, re.KeisanzumiDensan), ReceptElementView.LastCalcText(re));
            }
            this.labelCount.Text = string.Format("請求年月が未定の月送りレセプト：{0}件", aElement.Length);
        }

        private void btnReload_Click(object sender, EventArgs e)
        {
            Reload();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
