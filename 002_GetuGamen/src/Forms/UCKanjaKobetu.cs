using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 患者個別: the patients whose claims are handled one by one (月遅れ, 月送り, 返戻, 差分 and those
    /// typed in), below each paper list. This part builds the control and keeps its month, mode and
    /// main window; the list's jobs are [002-shiwake]'s (issue 13).
    /// </summary>
    public partial class UCKanjaKobetu : UserControl
    {
        public FormSeikyuMitei fsm;

        private DRSTsuki keisanTsuki;
        private GetuMain mainWindow;
        private UCYoushiList.Mode mode;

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
            lbKanja.Width = ClientSize.Width - lbKanja.Left * 2;
        }

        public void Clear()
        {
            lbKanja.Items.Clear();
        }

        public void AutoListUpKanja()
        {
            throw new NotImplementedException("13");
        }

        public IEnumerable<ReceptElement> GetKanjaList(bool selected)
        {
            throw new NotImplementedException("13");
        }

        public IEnumerable<ReceptElement> GetKanjaListNotSelected()
        {
            throw new NotImplementedException("13");
        }

        public IEnumerable<ReceptElement> GetAllElement()
        {
            throw new NotImplementedException("13");
        }

        public ReceptElement[] GetTougetuIgaiElement()
        {
            throw new NotImplementedException("13");
        }

        public void CheckByYoushiKind(YoushiKind kind, bool check)
        {
            throw new NotImplementedException("13");
        }

        public void PopupKanjaBatch(string list)
        {
            throw new NotImplementedException("13");
        }

        public void PastePersonList()
        {
            throw new NotImplementedException("13");
        }
    }
}
