using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 患者個別: the claims calculated patient by patient, below each paper list. AutoListUpKanja lists the
    /// month's 月遅れ, 月送り, 返戻 and 差分 claims (Funcs.CheckTsukiokureOkuriInSeisanDbf); more are typed into the
    /// blank last row, as UCYoushiList's label tells: 計算方法 (当月分 when left empty), 患者番号, 診療年月 (月遅れ
    /// and 返戻; 差分請求 when not this month), 請求年月 (月送り; empty = not decided yet). A typed 当月分 patient
    /// becomes one row per paper of the last sorting (plist.txt), or one row for all the patient's papers when the
    /// sorting has none. Ticked rows are calculated (GetKanjaList(true)); a paper kind ticked in the レセ電 list
    /// ticks its rows (CheckByYoushiKind). A list of patient numbers (a file, or the clipboard) is added as 当月分
    /// after a popup that shows it (PopupKanjaBatch).
    /// </summary>
    public partial class UCKanjaKobetu : UserControl
    {
        public FormSeikyuMitei fsm;

        private DRSTsuki keisanTsuki;
        private GetuMain mainWindow;
        private UCYoushiList.Mode mode;
        private bool filling;

        public UCKanjaKobetu()
        {
            InitializeComponent();
        }

        public void Init(DRSTsuki keisanTsuki, GetuMain mainWindow)
        {
            this.keisanTsuki = keisanTsuki;
            this.mainWindow = mainWindow;
        }

        public void SetMode(UCYoushiList.Mode mode)
        {
            this.mode = mode;
        }

        public void SetKeisanTsuki(DRSTsuki keisanTsuki)
        {
            this.keisanTsuki = keisanTsuki;
        }

        /// <summary>
        /// Fits the patient list to the control's width.
        /// </summary>
        public void SetKobetuWidth()
        {
            dgvKanja.Width = ClientSize.Width - dgvKanja.Left * 2;
        }

        public void Clear()
        {
            dgvKanja.Rows.Clear();
        }

        public void AutoListUpKanja()
        {
            if (keisanTsuki == null || !keisanTsuki.Enable)
                return;
            foreach (ReceptElement re in Funcs.CheckTsukiokureOkuriInSeisanDbf(keisanTsuki))
            {
                DataGridViewRow row = dgvKanja.Rows[dgvKanja.Rows.Add()];
                Fill(row, re, false);
                foreach (DataGridViewCell cell in row.Cells)
                    cell.ReadOnly = cell.ColumnIndex != colCheck.Index;
            }
            if (fsm != null && !fsm.IsDisposed)
                fsm.Reload();
        }

        public IEnumerable<ReceptElement> GetKanjaList(bool selected)
        {
            dgvKanja.EndEdit();
            List<ReceptElement> list = new List<ReceptElement>();
            foreach (DataGridViewRow row in dgvKanja.Rows)
            {
                if (row.Tag is ReceptElement && IsChecked(row) == selected)
                    list.Add((ReceptElement)row.Tag);
            }
            return list;
        }

        public IEnumerable<ReceptElement> GetKanjaListNotSelected()
        {
            return GetKanjaList(false);
        }

        /// <summary>
        /// The ticked claims, which 計算結果削除 deletes together with the ticked papers.
        /// </summary>
        public IEnumerable<ReceptElement> GetAllElement()
        {
            return GetKanjaList(true);
        }

        public ReceptElement[] GetTougetuIgaiElement()
        {
            List<ReceptElement> list = new List<ReceptElement>();
            foreach (DataGridViewRow row in dgvKanja.Rows)
            {
                ReceptElement re = row.Tag as ReceptElement;
                if (re != null && re.Method != ReceptOutMethod.TOUGETSU)
                    list.Add(re);
            }
            return list.ToArray();
        }

        public void CheckByYoushiKind(YoushiKind kind, bool check)
        {
            foreach (DataGridViewRow row in dgvKanja.Rows)
            {
                ReceptElement re = row.Tag as ReceptElement;
                if (re != null && re.Kind == kind)
                    row.Cells[colCheck.Index].Value = check;
            }
        }

        /// <summary>
        /// Adds the patients of a list (numbers separated by lines, spaces or commas) as 当月分, after a popup in
        /// which they can be changed. Numbers with no patient or no visit this month are left out with a message
        /// (Funcs.ProcessPidList).
        /// </summary>
        public void PopupKanjaBatch(string list)
        {
            int[] pids = Funcs.ReadPersonList(list);
            if (pids.Length == 0)
            {
                MessageBox.Show("患者番号がありません。");
                return;
            }
            string text = string.Join(Environment.NewLine, Array.ConvertAll(pids, p => p.ToString()));
            if (!ShowBatchPopup(ref text))
                return;
            int[] valid = Funcs.ProcessPidList(string.Join(",", Array.ConvertAll(Funcs.ReadPersonList(text), p => p.ToString())), keisanTsuki);
            if (valid == null)
                return;
            foreach (int pid in valid)
            {
                string pname;
                Funcs.PidnumToName(pid, out pname);
                AddTyped(null, new ReceptElement(pid, pname, 0, 0, 0, keisanTsuki, keisanTsuki, ReceptOutMethod.TOUGETSU));
            }
        }

        public void PastePersonList()
        {
            if (!Clipboard.ContainsText())
            {
                MessageBox.Show("クリップボードに患者リストがありません。");
                return;
            }
            PopupKanjaBatch(Clipboard.GetText());
        }

        private bool ShowBatchPopup(ref string text)
        {
            using (Form popup = new Form())
            {
                Label label = new Label();
                label.Text = "次の患者を患者個別（当月分）に追加します。";
                label.SetBounds(12, 12, 360, 20);
                TextBox tbList = new TextBox();
                tbList.Name = "tbList";
                tbList.Multiline = true;
                tbList.ScrollBars = ScrollBars.Vertical;
                tbList.Text = text;
                tbList.SetBounds(12, 36, 360, 220);
                Button btnOK = new Button();
                btnOK.Name = "btnOK";
                btnOK.Text = "OK";
                btnOK.DialogResult = DialogResult.OK;
                btnOK.SetBounds(162, 266, 100, 28);
                Button btnCancel = new Button();
                btnCancel.Name = "btnCancel";
                btnCancel.Text = "キャンセル";
                btnCancel.DialogResult = DialogResult.Cancel;
                btnCancel.SetBounds(272, 266, 100, 28);
                popup.Controls.AddRange(new Control[] { label, tbList, btnOK, btnCancel });
                popup.Text = "患者リスト";
                popup.Font = this.Font;
                popup.ClientSize = new Size(384, 306);
                popup.FormBorderStyle = FormBorderStyle.FixedDialog;
                popup.MaximizeBox = false;
                popup.MinimizeBox = false;
                popup.StartPosition = FormStartPosition.CenterParent;
                popup.AcceptButton = btnOK;
                popup.CancelButton = btnCancel;
                if (popup.ShowDialog(this) != DialogResult.OK)
                    return false;
                text = tbList.Text;
                return true;
            }
        }

        private static bool IsChecked(DataGridViewRow row)
        {
            object v = row.Cells[0].Value;
            return v is bool && (bool)v;
        }

        private void Fill(DataGridViewRow row, ReceptElement re, bool check)
        {
            filling = true;
            try
            {
                row.Tag = re;
                row.Cells[colCheck.Index].Value = check;
                row.Cells[colMethod.Index].Value = re.Method.ToString();
                row.Cells[colPidnum.Index].Value = re.Pidnum.ToString();
                row.Cells[colPname.Index].Value = re.Pname;
                row.Cells[colPaper.Index].Value = ReceptElementView.PaperText(re);
                row.Cells[colShinryo.Index].Value = ReceptElementView.MonthText(re.ShinryoTsuki);
                row.Cells[colSeikyu.Index].Value = ReceptElementView.MonthText(re.SeikyuTsuki);
                row.Cells[colLastCalc.Index].Value = ReceptElementView.LastCalcText(re);
            }
            finally
            {
                filling = false;
            }
        }

        /// <summary>
        /// Puts a typed claim into the row (a new row when null), one row per paper of the last sorting for a
        /// 当月分 of this month; claims already listed are left out. The rows are ticked.
        /// </summary>
        private void AddTyped(DataGridViewRow row, ReceptElement re)
        {
            List<ReceptElement> list = new List<ReceptElement>();
            if (re.Method == ReceptOutMethod.TOUGETSU && re.ShinryoTsuki == keisanTsuki && File.Exists(UCYoushiList.PersonListFileName))
            {
                // The copies keep the kind of paper 0; each takes its paper's.
                list.AddRange(new PersonListReader(UCYoushiList.PersonListFileName, keisanTsuki).ProcessReceptElement(re, mode == UCYoushiList.Mode.FDMO));
                list.ForEach(e => e.Kind = Funcs.GetYoushiKind(e.PaperId, e.ShinryoTsuki));
            }
            if (list.Count == 0)
                list.Add(re);
            list.RemoveAll(e => IsListed(e, row));
            if (list.Count == 0)
            {
                MessageBox.Show("患者番号" + re.Pidnum + "は既に入力されています。");
                return;
            }
            Funcs.CheckKeisanzumiInSeisanDbf(list);
            Funcs.CheckKeisanzumiInDensanDbf(list);
            int at = row != null ? row.Index : dgvKanja.Rows.Add();
            foreach (ReceptElement e in list)
            {
                if (at < 0)
                    at = dgvKanja.Rows.Add();
                Fill(dgvKanja.Rows[at], e, true);
                at = -1;
            }
        }

        private bool IsListed(ReceptElement re, DataGridViewRow except)
        {
            foreach (DataGridViewRow row in dgvKanja.Rows)
            {
                ReceptElement o = row.Tag as ReceptElement;
                if (row != except && o != null && o.Pidnum == re.Pidnum && o.Method == re.Method && o.PaperId == re.PaperId
                    && o.ShinryoTsuki == re.ShinryoTsuki && o.SeikyuTsuki == re.SeikyuTsuki)
                    return true;
            }
            return false;
        }

        /// <summary>A month typed as 2024/05, 2024-05, 2024年5月 or 202405; null when it is none of these.</summary>
        private static DRSTsuki ParseMonth(string text)
        {
            text = text.Trim();
            if (text.Length == 6 && !text.Contains("/") && !text.Contains("-"))
                text = text.Substring(0, 4) + "/" + text.Substring(4);
            DRSTsuki t = new DRSTsuki(text);
            if (!t.Enable || t.Year < 1985 || t.Month < 1 || t.Month > 12)
                return null;
            return new DRSTsuki(t.Year, t.Month);
        }

        /// <summary>
        /// Makes the claim of a typed row once its patient number and the months its method needs are there.
        /// </summary>
        private void CommitRow(DataGridViewRow row)
        {
            string methodText = Convert.ToString(row.Cells[colMethod.Index].Value);
            ReceptOutMethod method = ReceptOutMethod.MakeFromString(methodText);
            if (method == null)
            {
                method = ReceptOutMethod.TOUGETSU;
                filling = true;
                row.Cells[colMethod.Index].Value = method.ToString();
                filling = false;
            }
            string pidText = Convert.ToString(row.Cells[colPidnum.Index].Value).Trim();
            int pid;
            if (!int.TryParse(pidText, out pid))
            {
                if (pidText.Length != 0)
                    MessageBox.Show("数字を入力してください");
                return;
            }
            string shinryoText = Convert.ToString(row.Cells[colShinryo.Index].Value).Trim();
            string seikyuText = Convert.ToString(row.Cells[colSeikyu.Index].Value).Trim();
            DRSTsuki shinryo = keisanTsuki;
            DRSTsuki seikyu = keisanTsuki;
            bool typedShinryo = method == ReceptOutMethod.TSUKI_OKURE || method == ReceptOutMethod.HENREI
                || (method == ReceptOutMethod.SABUN || method == ReceptOutMethod.HENREI_SABUN) && shinryoText.Length > 0;
            if (typedShinryo)
            {
                if (shinryoText.Length == 0)
                    return;
                shinryo = ParseMonth(shinryoText);
                if (shinryo == null)
                {
                    MessageBox.Show("診療年月は 2024/05 のように入力してください。");
                    return;
                }
            }
            if (method == ReceptOutMethod.TSUKI_OKURI)
            {
                seikyu = seikyuText.Length == 0 || seikyuText == "未定" ? DRSTsuki.MITEI_TSUKI : ParseMonth(seikyuText);
                if (seikyu == null)
                {
                    MessageBox.Show("請求年月は 2024/05 のように入力してください。");
                    return;
                }
            }
            string pname;
            if (!Funcs.PidnumToName(pid, out pname))
            {
                MessageBox.Show("患者番号" + pid + "がみつかりません。");
                return;
            }
            if (!Funcs.CheckRaiinInMonth(pid, shinryo))
            {
                MessageBox.Show("患者番号" + pid + "は" + shinryo.StrSeireki + "にデータ入力がありません。");
                return;
            }
            AddTyped(row, new ReceptElement(pid, pname, 0, 0, 0, shinryo, seikyu, method));
        }

        private void dgvKanja_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (filling || e.RowIndex < 0 || e.ColumnIndex == colCheck.Index)
                return;
            DataGridViewRow row = dgvKanja.Rows[e.RowIndex];
            if (!row.IsNewRow)
                BeginInvoke(new Action<DataGridViewRow>(CommitRow), row);
        }

        private void dgvKanja_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.ColumnIndex == colCheck.Index && e.RowIndex >= 0)
                dgvKanja.EndEdit();
        }
    }
}
