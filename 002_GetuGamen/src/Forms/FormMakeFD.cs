using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 用紙仕訳をスキップして電算ファイルを作成: the claim file of a kind and claim month from the claims already
    /// calculated, without sorting first: the kind and month chosen here go to FormOutRecdn. The kinds are those of
    /// the paper list that RECDN2KH writes files for, as drs.ini turns them on.
    /// </summary>
    public partial class FormMakeFD : Form
    {
        private readonly GetuMain main;
        private readonly List<YoushiKind> kinds = new List<YoushiKind> { YoushiKind.KOKUHO_KOUKI, YoushiKind.SHAHO };

        public FormMakeFD(GetuMain main, DRSTsuki tsuki)
        {
            InitializeComponent();
            this.main = main;
            if (DrsIni.Settings.UseReceDNShahoChokusetsu != 0)
                kinds.Add(YoushiKind.SHAHO_CHOKUSETSU_SEIKYU);
            if (DrsIni.Settings.UseRousaiRecedn != 0)
                kinds.Add(YoushiKind.ROUSAI_RECEDN);
            if (DrsIni.Settings.UseRousaiAfterRecedn != 0)
                kinds.Add(YoushiKind.ROUSAI_AFTER);
            if (FileTable.GetInstance().KenBango == 19)
                kinds.AddRange(new[] { YoushiKind.KOKUHO_YAMANASHI, YoushiKind.SHAHO_YAMANASHI });
            foreach (YoushiKind kind in kinds)
                cbKind.Items.Add(Funcs.GetKindName(kind));
            cbKind.SelectedIndex = 0;
            // tsuki is the treatment month of the main window; the claim month follows it
            DRSTsuki seikyu = tsuki.IsMitei() ? new DRSTsuki(DateTime.Now.Year, DateTime.Now.Month) : tsuki.NextMonth();
            tbYear.Text = seikyu.Year.ToString();
            tbMonth.Text = seikyu.Month.ToString();
        }

        private void btnNext_Click(object sender, EventArgs e)
        {
            int year, month;
            if (!int.TryParse(tbYear.Text, out year) || !int.TryParse(tbMonth.Text, out month) || month < 1 || month > 12)
            {
                MessageBox.Show("請求月に年、月を入力してください。");
                return;
            }
            FormOutRecdn fo = new FormOutRecdn(null, new DRSTsuki(year, month), null, kinds[cbKind.SelectedIndex], null, false);
            fo.SetParentForm(main);
            fo.ShowDialog();
            fo.Dispose();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
