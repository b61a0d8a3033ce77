/*
 * Shows an InsatsuJouken in the dialog's controls and, on OK, checks the points box and builds a
 * new InsatsuJouken from the controls. GetSettings returns the current object: the new one after
 * OK, or the one passed in after キャンセル or closing the window.
 */
using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 条件設定: the print conditions of the claim runs (InsatsuJouken, turned into getusb's switches by
    /// Funcs.StartGetu): 仮レセプト, a points limit, マル長 and the 療養担当額負担分 output. OK takes the settings
    /// shown; キャンセル keeps those given.
    /// </summary>
    public partial class FormInsatsuJouken : Form
    {
        /// <summary>
        /// Holds the caller's settings until OK swaps in a new object; the given object is never
        /// changed in place.
        /// </summary>
        private InsatsuJouken jouken;

        public FormInsatsuJouken(InsatsuJouken jouken)
        {
            InitializeComponent();
            this.jouken = jouken;
            cbKarirece.Checked = jouken.bKarirece;
            rbTensuuAll.Checked = jouken.joukenTensuu == InsatsuJoukenTensuu.All;
            rbTensuuIjyou.Checked = jouken.joukenTensuu == InsatsuJoukenTensuu.TensuuIjyou;
            rbTensuuMiman.Checked = jouken.joukenTensuu == InsatsuJoukenTensuu.TensuuMiman;
            // The value is shown only with a limit; for example 以上 with 300 shows "300", and すべて
            // leaves the box empty.
            tbTensuu.Text = jouken.joukenTensuu == InsatsuJoukenTensuu.All ? "" : jouken.joukenTensuuVal.ToString();
            rbMaruchoAll.Checked = jouken.joukenMarucho == InsatsuJoukenMarucho.All;
            rbMaruchoOnly.Checked = jouken.joukenMarucho == InsatsuJoukenMarucho.MaruchoOnly;
            rbMaruchoNot.Checked = jouken.joukenMarucho == InsatsuJoukenMarucho.NotMaruchoOnly;
            cbRdtRc.Checked = jouken.outRdtRc;
            cbRdtSh.Checked = jouken.outRdtSh;
            cbRdtKo.Checked = jouken.outRdtKo;
            cbBeteran.Checked = jouken.IsBeteran;
        }

        public InsatsuJouken GetSettings()
        {
            return jouken;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            int tensuu = 0;
            // The box is checked only when 以上 or 未満 is chosen, and a negative or non-numeric entry
            // keeps the dialog open. With すべて, tensuu stays 0.
            if (!rbTensuuAll.Checked && (!int.TryParse(tbTensuu.Text.Trim(), out tensuu) || tensuu < 0))
            {
                MessageBox.Show("点数には数字を入力してください。");
                tbTensuu.Focus();
                return;
            }
            InsatsuJouken ij = new InsatsuJouken();
            ij.bKarirece = cbKarirece.Checked;
            // If neither 以上 nor 未満 is checked, the points condition falls back to All; マル長 below
            // does the same.
            ij.joukenTensuu = rbTensuuIjyou.Checked ? InsatsuJoukenTensuu.TensuuIjyou
                : rbTensuuMiman.Checked ? InsatsuJoukenTensuu.TensuuMiman : InsatsuJoukenTensuu.All;
            ij.joukenTensuuVal = tensuu;
            ij.joukenMarucho = rbMaruchoOnly.Checked ? InsatsuJoukenMarucho.MaruchoOnly
                : rbMaruchoNot.Checked ? InsatsuJoukenMarucho.NotMaruchoOnly : InsatsuJoukenMarucho.All;
            ij.outRdtRc = cbRdtRc.Checked;
            ij.outRdtSh = cbRdtSh.Checked;
            ij.outRdtKo = cbRdtKo.Checked;
            ij.IsBeteran = cbBeteran.Checked;
            jouken = ij;
            Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
