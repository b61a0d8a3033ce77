using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// The 患者請求書 tab: the invoices to patients for the days from Start to End (in one month, unless drs.ini [getu]
    /// SeikyushoTsukimatagi=1), 入院 (offered when [nb1] nyuin_ari=1) or 外来 (chosen first when [getu]
    /// CheckKanjaSeikyuGairai=1 or there is no 入院), for every patient, a range of patient numbers, or the patients
    /// typed in (the list is this tab's IKanjaShitei; Funcs.CheckRaiin takes those with a visit in Start's month).
    /// 出力開始 makes getu.tmp (the 請求書 mode: issued and recorded, issued only, or the records undone; the period
    /// and range as GetuTmpParams; [personno] for the list), sorts (hnmai832.exe, after which the lists must sort
    /// again: GetuMain.SetNdxIsSeikyusyo) and runs getusb.exe, which prints the invoices or writes them to gout.txt.
    /// </summary>
    public partial class UCKanjyaSeikyusho : UserControl, IKanjaShitei
    {
        private GetuMain getuMain;
        private DRSTsuki kanjaTsuki;

        public UCKanjyaSeikyusho()
        {
            InitializeComponent();
        }

        public DateTime? Start
        {
            get { return dtpStart.Value.Date; }
            set
            {
                if (value.HasValue)
                    dtpStart.Value = value.Value;
            }
        }

        public DateTime? End
        {
            get { return dtpEnd.Value.Date; }
            set
            {
                if (value.HasValue)
                    dtpEnd.Value = value.Value;
            }
        }

        public void SetGetuMain(GetuMain getuMain)
        {
            this.getuMain = getuMain;
            rbNyuin.Enabled = DrsIni.Settings.IsNyuinAri == 1;
            rbGairai.Checked = DrsIni.Settings.CheckKanjaSeikyuGairai == 1 || !rbNyuin.Enabled;
            rbNyuin.Checked = !rbGairai.Checked;
            Init(new DRSTsuki(Start.Value.Year, Start.Value.Month));
        }

        public List<ReceptElement> KanjaList
        {
            get
            {
                List<ReceptElement> list = new List<ReceptElement>();
                foreach (ReceptElementView ev in lbPersonList.Items)
                    list.Add(ev.Element);
                return list;
            }
        }

        /// <summary>The typed patients are checked against this month's visits; a new month empties the list.</summary>
        public void Init(DRSTsuki shinryoTsuki)
        {
            kanjaTsuki = shinryoTsuki;
            lbPersonList.Items.Clear();
        }

        private void dtpStart_ValueChanged(object sender, EventArgs e)
        {
            if (kanjaTsuki != null && !kanjaTsuki.Equals(new DRSTsuki(Start.Value.Year, Start.Value.Month)))
                Init(new DRSTsuki(Start.Value.Year, Start.Value.Month));
        }

        private void btnAdd_Click(object sender, EventArgs e)
        {
            int pidnum;
            string pname;
            if (Funcs.CheckRaiin(tbPidnum.Text.Trim(), kanjaTsuki, lbPersonList, out pidnum, out pname))
            {
                lbPersonList.Items.Add(new ReceptElementView(new ReceptElement(pidnum, pname, 0, 0, 0, kanjaTsuki, null, ReceptOutMethod.TOUGETSU)));
                rbShitei.Checked = true;
            }
            tbPidnum.Clear();
        }

        private void tbPidnum_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
                btnAdd_Click(sender, e);
        }

        private void btnRemove_Click(object sender, EventArgs e)
        {
            if (lbPersonList.SelectedIndex >= 0)
                lbPersonList.Items.RemoveAt(lbPersonList.SelectedIndex);
        }

        private void btnStart_Click(object sender, EventArgs e)
        {
            DateTime start = Start.Value, end = End.Value;
            if (end < start)
            {
                MessageBox.Show("期間の終わりが始まりより前になっています。");
                return;
            }
            if (DrsIni.Settings.SeikyushoTsukimatagi == 0 && (start.Year != end.Year || start.Month != end.Month))
            {
                MessageBox.Show("期間は同じ月の中で指定してください。");
                return;
            }
            int pidFrom = 0, pidTo = -1;
            if (rbRange.Checked && (!int.TryParse(tbPidFrom.Text, out pidFrom) || !int.TryParse(tbPidTo.Text, out pidTo) || pidTo < pidFrom))
            {
                MessageBox.Show("患者番号の範囲を入力してください。");
                return;
            }
            if (rbShitei.Checked && lbPersonList.Items.Count == 0)
            {
                MessageBox.Show("患者番号を入力してください。");
                return;
            }
            bool nyuin = rbNyuin.Checked;
            if (rbUndo.Checked && MessageBox.Show(string.Format("{0:yyyy/MM/dd}～{1:yyyy/MM/dd}の{2}の患者請求書の記録を取り消します。よろしいですか？", start, end, nyuin ? "入院" : "外来"),
                "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }
            GetuTmp.HnmainMode mode = rbWrite.Checked ? (nyuin ? GetuTmp.HnmainMode.SeikyuWriteNyuin : GetuTmp.HnmainMode.SeikyuWriteGairai)
                : rbUndo.Checked ? (nyuin ? GetuTmp.HnmainMode.SeikyuUndoNyuin : GetuTmp.HnmainMode.SeikyuUndoGairai)
                : (nyuin ? GetuTmp.HnmainMode.SeikyuNoWriteNyuin : GetuTmp.HnmainMode.SeikyuNoWriteGairai);

            GetuTmp.GetuTmpParams gparams = new GetuTmp.GetuTmpParams();
            gparams.KaishiNichi = start.Day;
            gparams.ShuryoNichi = end.Day;
            gparams.PidnumStart = pidFrom;
            gparams.PidnumEnd = pidTo;
            gparams.ShuryoTsuki = new DRSTsuki(end.Year, end.Month);
            GetuTmp gt = new GetuTmp();
            gt.MakeGetuTmp(new DRSTsuki(start.Year, start.Month), null, 0, mode, null, gparams);
            if (rbShitei.Checked)
                gt.MakePersonList(KanjaList.ToArray());

            Funcs.InitGetu832Err();
            Funcs.StartHnmain(getuMain.HokenTxt);
            getuMain.SetNdxIsSeikyusyo(true);
            GetuOption option = new GetuOption();
            option.HnMainMode = mode;
            option.OutHokenTxt = getuMain.HokenTxt;
            Funcs.StartGetu(ReceptOutMethod.TOUGETSU, option);
            Funcs.StoreGetu832Err();
            Funcs.ShowGetu832Err();
        }
    }
}
