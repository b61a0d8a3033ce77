using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 条件指定: the patient conditions of a calculation run (JoukenShitei): 担当医, 病棟, 診療科 and the number of
    /// claims to skip. The boxes that were ticked last are kept in drs.ini [GetuGamen] JoukenMode*. OK takes the
    /// conditions ticked, 解除 clears them all, キャンセル keeps those given.
    /// </summary>
    public partial class FormJoukenShitei : Form
    {
        private JoukenShitei jouken;

        public FormJoukenShitei(int yyyymm, JoukenShitei jouken)
        {
            InitializeComponent();
            this.jouken = jouken;
            this.Text = string.Format("条件指定（{0}年{1}月診療分）", yyyymm / 100, yyyymm % 100);
            bool none = jouken.IsNull();
            Set(cbDoctor, tbDoctor, jouken.Doctor, none && DrsIni.Settings.JoukenModeDoctor == 1);
            Set(cbByoutou, tbByoutou, jouken.Byoutou, none && DrsIni.Settings.JoukenModeByoutou == 1);
            Set(cbShinryoka, tbShinryoka, jouken.Shinryoka, none && DrsIni.Settings.JoukenModeShinryoka == 1);
            Set(cbSkip, tbSkip, jouken.Skip != 0 ? jouken.Skip : (int?)null, none && DrsIni.Settings.JoukenModeSkip == 1);
        }

        public JoukenShitei Jouken
        {
            get { return jouken; }
        }

        private static void Set(CheckBox cb, TextBox tb, int? value, bool lastUsed)
        {
            cb.Checked = value != null || lastUsed;
            tb.Text = value != null ? value.ToString() : "";
        }

        /// <summary>The number of a ticked box, or null when it is not ticked; false when its text is no number.</summary>
        private static bool Read(CheckBox cb, TextBox tb, out int? value)
        {
            value = null;
            if (!cb.Checked)
                return true;
            int n;
            if (!int.TryParse(tb.Text.Trim(), out n) || n < 0)
            {
                MessageBox.Show(cb.Text + "には数字を入力してください。");
                tb.Focus();
                return false;
            }
            value = n;
            return true;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            int? doctor, byoutou, shinryoka, skip;
            if (!Read(cbDoctor, tbDoctor, out doctor) || !Read(cbByoutou, tbByoutou, out byoutou)
                || !Read(cbShinryoka, tbShinryoka, out shinryoka) || !Read(cbSkip, tbSkip, out skip))
                return;
            jouken = new JoukenShitei();
            jouken.Doctor = doctor;
            jouken.Byoutou = byoutou;
            jouken.Shinryoka = shinryoka;
            jouken.Skip = skip ?? 0;
            DrsIni.Settings.JoukenModeDoctor = cbDoctor.Checked ? 1 : 0;
            DrsIni.Settings.JoukenModeByoutou = cbByoutou.Checked ? 1 : 0;
            DrsIni.Settings.JoukenModeShinryoka = cbShinryoka.Checked ? 1 : 0;
            DrsIni.Settings.JoukenModeSkip = cbSkip.Checked ? 1 : 0;
            Close();
        }

        private void btnClear_Click(object sender, EventArgs e)
        {
            jouken = new JoukenShitei();
            Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
