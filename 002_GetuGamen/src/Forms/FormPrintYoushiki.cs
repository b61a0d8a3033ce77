using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// The report screens of the menu (様式40 向精神薬, FormPrintKouseishinH28 / FormPrintKouseishin2; 様式31 精神科デイ・ケア等,
    /// FormPrintSeishinDayCare): the treatment months of the report, and 印刷, a 総括-type run of getusb.exe for them:
    /// getu.tmp (mode 16, from the first month to the last, kikan_end), sumopt.txt naming the report as its 対象
    /// (GetuTmp.MakeSumOpt(1, 40 or 31)), and for 様式40 the rules of its months (/Z30 before 2016/04, /Z32 from then).
    /// The report is printed or written to gout.txt as the receipts are (印刷設定).
    /// </summary>
    public partial class FormPrintYoushiki : Form
    {
        private readonly int taisho;
        private readonly int youshiki40Mode;
        private readonly bool hokenTxt;

        protected FormPrintYoushiki(string title, int taisho, int youshiki40Mode, DRSTsuki from, DRSTsuki to, bool hokenTxt)
        {
            InitializeComponent();
            this.Text = title;
            this.labelTitle.Text = title + "を出力します。対象となる診療年月を指定してください。";
            this.taisho = taisho;
            this.youshiki40Mode = youshiki40Mode;
            this.hokenTxt = hokenTxt;
            tbFromYear.Text = from.Year.ToString();
            tbFromMonth.Text = from.Month.ToString();
            tbToYear.Text = to.Year.ToString();
            tbToMonth.Text = to.Month.ToString();
        }

        private static DRSTsuki Tsuki(TextBox year, TextBox month)
        {
            int y, m;
            if (!int.TryParse(year.Text, out y) || !int.TryParse(month.Text, out m) || m < 1 || m > 12)
                return null;
            return new DRSTsuki(y, m);
        }

        private void btnPrint_Click(object sender, EventArgs e)
        {
            DRSTsuki from = Tsuki(tbFromYear, tbFromMonth), to = Tsuki(tbToYear, tbToMonth);
            if (from == null || to == null || to < from)
            {
                MessageBox.Show("診療年月に年、月を入力してください。");
                return;
            }
            GetuTmp gt = new GetuTmp();
            GetuTmp.GetuTmpParams gparams = new GetuTmp.GetuTmpParams();
            gparams.KaishiNichi = 1;
            gparams.ShuryoNichi = 31;
            gparams.PidnumStart = 0;
            gparams.PidnumEnd = -1;
            gparams.ShuryoTsuki = to;
            gt.MakeGetuTmp(from, null, 0, GetuTmp.HnmainMode.Soukatsu, null, gparams);
            gt.MakeSumOpt(1, taisho);

            GetuOption option = new GetuOption();
            option.UseSumOpt = true;
            option.HnMainMode = GetuTmp.HnmainMode.Soukatsu;
            option.Youshiki40Mode = youshiki40Mode;
            option.OutHokenTxt = hokenTxt;
            Funcs.InitGetu832Err();
            Funcs.StartGetu(ReceptOutMethod.TOUGETSU, option);
            Funcs.StoreGetu832Err();
            Funcs.ShowGetu832Err();
            labelStatus.Text = string.Format("{0:HH:mm} {1}年{2}月～{3}年{4}月診療分を出力しました。", DateTime.Now, from.Year, from.Month, to.Year, to.Month);
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
