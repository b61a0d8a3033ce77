/*
 * The constructor fills the year and month from tsuki, unless that month is undecided, and fills
 * the folder from DrsIni.Settings.DPCDataPath. btnStart_Click checks the input, saves the folder
 * back to the settings and then runs these steps in order: GetuTmp.MakeGetuTmp, Funcs.StartHnmain,
 * Funcs.StartGetu with the DPC options, and RecDnNetWrapper.OutputDPCData. Any exception stops the
 * run and shows its message, and the cursor is reset whatever the outcome.
 */
using System;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// EF/Kファイル作成: the DPC data (EF file) of a treatment month. The month is sorted (hnmai832.exe) and
    /// calculated by getusb.exe with its DPC data switches (GetuOption.DPCDataMode 2: /Z19 入院, with DPCGairai /Z33
    /// 外来), which write the DPC tables (ddhd/ddms); RECDN2KH then writes the file from them (Recdn.OutputDPCData:
    /// EFn 入院, EFg 外来) into the folder of position.ini's DPCDataPath.
    /// </summary>
    public partial class FormDPCData : Form
    {
        /// <summary>
        /// Passed on both to StartHnmain and to option.OutHokenTxt.
        /// </summary>
        private readonly bool hokenTxt;

        public FormDPCData(DRSTsuki tsuki, bool hokenTxt)
        {
            InitializeComponent();
            this.hokenTxt = hokenTxt;
            // For an undecided (IsMitei) month the boxes stay empty, so the user has to type the
            // month.
            if (!tsuki.IsMitei())
            {
                tbYear.Text = tsuki.Year.ToString();
                tbMonth.Text = tsuki.Month.ToString();
            }
            tbFolder.Text = DrsIni.Settings.DPCDataPath;
        }

        private void btnFolder_Click(object sender, EventArgs e)
        {
            using (FolderBrowserDialog d = new FolderBrowserDialog())
            {
                d.Description = "EFファイルの出力先フォルダを指定して下さい";
                d.SelectedPath = tbFolder.Text;
                if (d.ShowDialog(this) == DialogResult.OK)
                    tbFolder.Text = d.SelectedPath;
            }
        }

        private void btnStart_Click(object sender, EventArgs e)
        {
            int year, month;
            // Only the month is range-checked: "13" or "abc" is rejected, but any integer is
            // accepted as the year.
            if (!int.TryParse(tbYear.Text, out year) || !int.TryParse(tbMonth.Text, out month) || month < 1 || month > 12)
            {
                MessageBox.Show("診療年月に年、月を入力してください。");
                return;
            }
            string folder = tbFolder.Text.Trim();
            if (folder == "")
            {
                MessageBox.Show("出力先フォルダを指定してください。");
                return;
            }
            // Saved before the run, so the folder is kept even when the run fails.
            DrsIni.Settings.DPCDataPath = folder;
            DRSTsuki shinryo = new DRSTsuki(year, month);
            bool gairai = rbGairai.Checked;

            Cursor = Cursors.WaitCursor;
            try
            {
                labelStatus.Text = "DPCデータを計算しています…";
                // Lets the label repaint before the long steps block the UI thread.
                Application.DoEvents();
                GetuTmp gt = new GetuTmp();
                gt.MakeGetuTmp(shinryo, null, 0, GetuTmp.HnmainMode.HajimeKara, null);
                Funcs.StartHnmain(hokenTxt);
                GetuOption option = new GetuOption();
                option.DPCDataMode = 2;
                option.DPCGairai = gairai ? 1 : 0;
                option.OutHokenTxt = hokenTxt;
                option.ForceGout = true;
                Funcs.StartGetu(ReceptOutMethod.TOUGETSU, option);

                labelStatus.Text = "EFファイルを作成しています…";
                Application.DoEvents();
                RecDnNetWrapper rec = Funcs.GetRecdnNetWrapper();
                DRSTsuki seikyu = shinryo.NextMonth();
                // The same code goes to OutputDPCData and to MakeDPCDataFileName, so the reported
                // file name matches the file's kind.
                int code = gairai ? 3 : 2;
                // Takes the claim month, the one after the treatment month, while the file name
                // below is built from the treatment year and month.
                int count = rec.OutputDPCData(seikyu.Year, seikyu.Month, code, folder);
                // The path is built by trimming any trailing "\" before adding one, so "C:\out\"
                // and "C:\out" both give "C:\out\" followed by the file name.
                labelStatus.Text = count == 0 ? "EFファイルに出力するデータがありませんでした。"
                    : string.Format("終了： {0}件のデータをファイル「{1}」に出力しました。", count, folder.TrimEnd('\\') + "\\" + rec.MakeDPCDataFileName(year, month, code));
            }
            catch (Exception ex)
            {
                // The status line and the message box both show the failure; no partial count is
                // reported.
                labelStatus.Text = "EFファイルを作成できませんでした。";
                MessageBox.Show(ex.Message, "エラー");
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
