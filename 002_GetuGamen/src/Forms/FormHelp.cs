using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// ヘルプ: what the screen's tabs do and which claim month the working month is billed in; and, for the maker's
    /// support, 計算結果を保存, which writes the month's calculation results to a RECERESULTyyyymmddNNN folder
    /// (DBFExtracter).
    /// </summary>
    public partial class FormHelp : Form
    {
        private readonly DRSTsuki tsuki;

        public FormHelp(DRSTsuki tsuki)
        {
            InitializeComponent();
            this.tsuki = tsuki;
            DRSTsuki claim = tsuki.NextMonth();
            this.tbHelp.Text = string.Join(Environment.NewLine, new[] {
                "月末計算（GetuGamen）",
                "",
                string.Format("{0}年{1}月診療分のレセプトは、{2}年{3}月10日までに提出する「請求年月」{2}年{3}月のレセプトとして計算します。",
                    tsuki.Year, tsuki.Month, claim.Year, claim.Month),
                "",
                "レセ電：「OK」で用紙を仕分け、電算で請求するレセプトを計算して、レセプト電算ファイルを作成します。",
                "返戻ファイル読み込み：返戻ファイル（.HEN、.SAH）を読み込みます。",
                "紙レセプト：紙で請求するレセプトを計算し、印刷します。",
                "診療報酬請求書：請求書（総括）と保険者別診療内訳書を出力します。",
                "患者請求書：期間を指定して、患者への請求書を出力します。",
                "",
                "「計算結果を保存」は、サポートから依頼があったときに使います。この月の計算結果を",
                "RECERESULT（日付と番号）フォルダに書き出します。" });
            this.ActiveControl = btnClose;
        }

        private void btnExtract_Click(object sender, EventArgs e)
        {
            new DBFExtracter(this).Extract(tsuki);
            string folder = Directory.GetDirectories(Directory.GetCurrentDirectory(), "RECERESULT*").OrderBy(d => d).Last();
            MessageBox.Show(Path.GetFileName(folder) + "フォルダに計算結果を保存しました。");
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
