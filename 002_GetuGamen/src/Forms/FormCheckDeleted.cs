/*
 * The constructor fills the grid at once through Reload, which adds one row per element from
 * Funcs.CheckTougetsuKamiOnlyList and keeps that element in the row's Tag. btnDelete_Click gathers
 * the ticked rows' elements, asks for confirmation and removes each one through a single
 * MngRdtObject. It then sets the Deleted flag and reloads, so the grid shows only what remains.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 計算結果削除もれ確認: the month's claims that were calculated as paper claims (seisan.dbf) and have no electronic
    /// result (Funcs.CheckTougetsuKamiOnlyList), that is results left behind when a claim went over to レセ電. The
    /// ones ticked are deleted through MngRdt (their receipts and receipt data); Deleted then tells the main window
    /// to sort the month again.
    /// </summary>
    public partial class FormCheckDeleted : Form
    {
        private readonly DRSTsuki tsuki;
        /// <summary>
        /// Stays false unless a delete run has reached its end; the caller reads it after the
        /// dialog closes.
        /// </summary>
        private bool deleted;

        public FormCheckDeleted(DRSTsuki tsuki)
        {
            InitializeComponent();
            this.tsuki = tsuki;
            Reload();
        }

        public bool Deleted
        {
            get { return deleted; }
        }

        private void Reload()
        {
            // The texts name the month after tsuki as the claim month (請求分).
            DRSTsuki claim = tsuki.NextMonth();
            dgvList.Rows.Clear();
            ReceptElement[] aElement = Funcs.CheckTougetsuKamiOnlyList(tsuki);
            foreach (ReceptElement re in aElement)
            {
                int row = dgvList.Rows.Add(false, re.Pidnum, re.Pname, ReceptElementView.PaperText(re),
                    Funcs.GetHobanByHokname(re.Pidnum, re.ShuhoHdl), ReceptElementView.LastCalcText(re));
                // The Tag keeps the element, so the delete reads it back from the row without
                // querying again.
                dgvList.Rows[row].Tag = re;
            }
            labelInfo.Text = aElement.Length == 0
                ? string.Format("{0}年{1}月請求分に、削除もれの計算結果はありません。", claim.Year, claim.Month)
                : string.Format("{0}年{1}月請求分で、紙レセプトとして計算されたまま、電算の計算結果がないレセプトです（{2}件）。" +
                    "レセ電で請求するレセプトは、チェックを付けて計算結果を削除してください。", claim.Year, claim.Month, aElement.Length);
            // With an empty list there is nothing to tick, so the button is disabled.
            btnDelete.Enabled = aElement.Length > 0;
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            // Commits a check box that is still being edited; without this, a tick made just
            // before pressing the button could be read as its old value.
            dgvList.EndEdit();
            List<ReceptElement> aRe = new List<ReceptElement>();
            foreach (DataGridViewRow row in dgvList.Rows)
            {
                // Cells[0] is the 削除 column, and each row starts as false.
                if (Convert.ToBoolean(row.Cells[0].Value))
                    aRe.Add((ReceptElement)row.Tag);
            }
            if (aRe.Count == 0)
            {
                MessageBox.Show("削除するレセプトにチェックを付けてください。");
                return;
            }
            if (MessageBox.Show(string.Format("チェックを付けた{0}件のレセプトの計算結果を削除します。よろしいですか？", aRe.Count),
                "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }

            MngRdtObject mro;
            try
            {
                // If MngRdt cannot be started, nothing is deleted and Deleted stays false.
                mro = new MngRdtObject();
            }
            catch
            {
                MessageBox.Show("MngRdt.exeの起動に失敗しました。月末計算結果は削除されませんでした。");
                return;
            }
            using (mro)
            {
                foreach (ReceptElement re in aRe)
                {
                    // Receives StartComeh / 256 by integer division, which drops the low 8 bits
                    // (4660 gives 18), while the call below takes the full start and end values.
                    mro.DeleteSeisanDBF(re.Pidnum, re.ShinryoTsuki.StartComeh / 256, re.PaperId);
                    mro.DeleteRDTRecord(re.Pidnum, re.ShinryoTsuki.StartComeh, re.ShinryoTsuki.EndComeh, 2);
                }
            }
            // Reached only after every ticked element has gone through both calls; an exception
            // from the loop leaves the flag false.
            deleted = true;
            // Running the query again drops the deleted rows and updates the text and the button.
            Reload();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
