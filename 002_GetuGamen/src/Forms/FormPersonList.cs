/*
 * Fills a read-only grid with one row per claim: first every claim under each paper item, labelled
 * with that item's paper name, then each claim of aKobetu, labelled from the claim itself. The
 * mode picks which status text each row shows and the window title.
 */
using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 患者一覧: every claim of the sorted papers, then the 患者個別 claims other than 当月分, with their
    /// calculation state for the tab's kind (レセ電 or 紙).
    /// </summary>
    public partial class FormPersonList : Form
    {
        public FormPersonList(DRSTsuki tsuki, YoushiItem[] aYoushiItem, ReceptElement[] aKobetu, UCYoushiList.Mode mode)
        {
            InitializeComponent();
            bool isFDMO = mode == UCYoushiList.Mode.FDMO;
            this.Text = string.Format("患者一覧（{0}年{1}月診療分・{2}）", tsuki.Year, tsuki.Month, isFDMO ? "レセ電" : "紙レセプト");
            int count = 0;
            foreach (YoushiItem yi in aYoushiItem)
            {
                foreach (ReceptElement re in yi.Recepts)
                {
                    AddRow(yi.PaperName, re, isFDMO);
                    count++;
                }
            }
            // These claims belong to no paper item, so their paper column comes from the claim.
            foreach (ReceptElement re in aKobetu)
            {
                AddRow(ReceptElementView.PaperText(re), re, isFDMO);
                count++;
            }
            this.labelCount.Text = string.Format("{0}件", count);
        }

        private void AddRow(string paper, ReceptElement re, bool isFDMO)
        {
            // The values go in by position, so their order must match the grid's seven columns, 用紙
            // through 最終計算日時.
            dgvList.Rows.Add(paper, re.Pidnum, re.Pname, re.Method.ToString(), ReceptElementView.MonthText(re.ShinryoTsuki),
                ReceptElementView.StatusText(re, isFDMO), ReceptElementView.LastCalcText(re));
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
