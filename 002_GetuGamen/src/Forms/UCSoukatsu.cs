using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// The 請求書 tab (診療報酬請求書 / 総括): the claim summary of a claim month, for the claims billed by one method
    /// (当月分, 月遅れ, 月送り, 返戻), with or without the 保険者別診療内訳書. 出力開始 runs as the customized tab's does
    /// (getu.tmp mode 16 for the month before the claim month, hnmai832.exe, getusb.exe), and hands getusb.exe the
    /// method in sumopt.txt (GetuTmp.MakeSumOpt, /Z2) and the 内訳書 choice (/Z7, /Z31, /Z8).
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
            DRSTsuki claim = tsuki.NextMonth();
            tbYear.Text = claim.Year.ToString();
            tbMonth.Text = claim.Month.ToString();
            labelTaisho.Text = string.Format("({0}年{1}月診療分と月送り分) {2}年{3}月10日までに提出するレセプトの請求書を出力する場合には、{2}年{3}月と指定してください。",
                tsuki.Year, tsuki.Month, claim.Year, claim.Month);
        }

        private void btnStart_Click(object sender, EventArgs e)
        {
            int year, month;
            if (!int.TryParse(tbYear.Text, out year) || !int.TryParse(tbMonth.Text, out month) || month < 1 || month > 12)
            {
                MessageBox.Show("請求月に年、月を入力してください。");
                return;
            }
            // As on the customized tab, the run is made for the month before the claim month.
            DRSTsuki tuki = new DRSTsuki(year, month).PrevMonth();
            GetuTmp gTmp = new GetuTmp();
            gTmp.MakeGetuTmp(tuki, tuki, 0, GetuTmp.HnmainMode.Soukatsu, null);
            gTmp.MakeSumOpt(rbTsukiokure.Checked ? 2 : rbTsukiokuri.Checked ? 3 : rbHenrei.Checked ? 4 : 1);
            Funcs.StartHnmain(mainWindow.HokenTxt);
            mainWindow.SetNdxIsSoukatu(true);

            GetuOption gOpt = new GetuOption();
            gOpt.UseSumOpt = true;
            gOpt.HnMainMode = GetuTmp.HnmainMode.Soukatsu;
            gOpt.OutHokenTxt = mainWindow.HokenTxt;
            gOpt.ShinryoMeisaiPrint = !rbUchiwakeNone.Checked;
            gOpt.ShinryoMeisaiOnly = rbUchiwakeOnly.Checked;
            gOpt.ShinryoMeisaiNotPrint = rbUchiwakeNone.Checked;
            Funcs.InitGetu832Err();
            Funcs.StartGetu(ReceptOutMethod.TOUGETSU, gOpt);
            Funcs.StoreGetu832Err();
            Funcs.ShowGetu832Err();
        }
    }
}
