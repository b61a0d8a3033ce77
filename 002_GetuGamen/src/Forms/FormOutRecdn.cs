using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// 電算ファイル書き込み (FDMO) of one paper kind: the claim file of the claim month, written by RECDN2KH
    /// (Recdn.OutputUKE, or OutputUKE_KanjaPaper for a 差分 list) into the kind's folder, with RECDN2KH's check after
    /// writing and its 副本 when asked. The folder is the kind's UKEPath setting; the one used is kept both in
    /// position.ini (DrsIni) and in recdn2kh.mdb, where FormErrorCheck reads it (ReadSettingFromMDB).
    /// </summary>
    public partial class FormOutRecdn : Form
    {
        private readonly DRSTsuki seikyuTsuki;
        private readonly ReceptElement[] sabunList;
        private readonly YoushiKind kind;
        private readonly int kikan;
        private readonly bool isDPC;
        private readonly string pathName;

        public FormOutRecdn(List<DRSTsuki> months, DRSTsuki seikyuTsuki, ReceptElement[] sabunList, YoushiKind kind, object option, bool isSabun)
        {
            InitializeComponent();
            this.seikyuTsuki = seikyuTsuki;
            this.sabunList = isSabun ? sabunList : null;
            this.kind = kind;
            pathName = Target(kind, out kikan, out isDPC);

            labelKind.Text = Funcs.GetKindName(kind) + (isSabun ? "（差分請求 " + sabunList.Length + "件）" : "");
            labelMonth.Text = string.Format("{0}年{1}月請求分", seikyuTsuki.Year, seikyuTsuki.Month);
            if (pathName != null)
                tbFolder.Text = (string)typeof(DrsIni).GetProperty(pathName).GetValue(DrsIni.Settings, null);
            // drive A, named as RECDN2KH keeps it (without the last \)
            if (tbFolder.Text == "")
                tbFolder.Text = "A:";
        }

        public void SetParentForm(Form parent)
        {
            Owner = parent;
        }

        /// <summary>
        /// The 審査支払機関 (KIKAN of the claims) that RECDN2KH writes the kind's file for, whether they are DPC claims,
        /// and the name of the kind's folder setting; null when RECDN2KH writes no file for the kind.
        /// </summary>
        private static string Target(YoushiKind kind, out int kikan, out bool isDPC)
        {
            isDPC = kind == YoushiKind.KOKUHO_KOUKI_DPC || kind == YoushiKind.SHAHO_DPC;
            switch (kind)
            {
                case YoushiKind.SHAHO:
                case YoushiKind.SHAHO_CHOKUSETSU_SEIKYU:
                    kikan = 1;
                    return "UKEPathShaho";
                case YoushiKind.SHAHO_DPC:
                    kikan = 1;
                    return "UKEPathShahoDPC";
                case YoushiKind.KOKUHO_KOUKI:
                    kikan = 2;
                    return "UKEPathKokuho";
                case YoushiKind.KOKUHO_KOUKI_DPC:
                    kikan = 2;
                    return "UKEPathKokuhoDPC";
                case YoushiKind.ROUSAI_RECEDN:
                    kikan = 3;
                    return "UKEPathRousai";
                case YoushiKind.ROUSAI_AFTER:
                    kikan = 10;
                    return "UKEPathRousaiAfter";
                case YoushiKind.SHAHO_YAMANASHI:
                    kikan = 7;
                    return "UKEPathShahoYamanashi";
                case YoushiKind.KOKUHO_YAMANASHI:
                    kikan = 8;
                    return "UKEPathKokuhoYamanashi";
                default:
                    kikan = 0;
                    return null;
            }
        }

        private void btnFolder_Click(object sender, EventArgs e)
        {
            using (FolderBrowserDialog d = new FolderBrowserDialog())
            {
                d.Description = "電算ファイルの出力先フォルダを指定して下さい";
                d.SelectedPath = tbFolder.Text;
                if (d.ShowDialog(this) == DialogResult.OK)
                    tbFolder.Text = d.SelectedPath;
            }
        }

        private void btnOutput_Click(object sender, EventArgs e)
        {
            if (pathName == null)
            {
                MessageBox.Show(Funcs.GetKindName(kind) + "の電算ファイルは、レセプト電算化出力(RECDN2KH)では作成できません。");
                return;
            }
            string folder = tbFolder.Text.Trim();
            if (folder == "")
            {
                MessageBox.Show("出力先フォルダを指定してください。");
                return;
            }
            typeof(DrsIni).GetProperty(pathName).SetValue(DrsIni.Settings, folder, null);
            RecDnNetWrapper rec = Funcs.GetRecdnNetWrapper();
            rec.WriteSettingToMDB(pathName, folder);

            labelStatus.Text = "電算ファイルを作成しています…";
            Cursor = Cursors.WaitCursor;
            rec.LabelStatus = labelStatus;
            try
            {
                if (sabunList != null)
                    rec.OutputUKE_KanjaPaper(seikyuTsuki.Year, seikyuTsuki.Month, kikan, cbErrorCheck.Checked, folder, sabunList, false, isDPC);
                else
                    rec.OutputUKE(seikyuTsuki.Year, seikyuTsuki.Month, kikan, cbErrorCheck.Checked, folder, false, isDPC);
                if (rec.Kensuu == 0)
                    labelStatus.Text = "電算ファイルに出力するレセプトがありませんでした。";
                else if (cbFukuhon.Checked)
                    rec.OutputFukuhon(folder);
            }
            catch (Exception ex)
            {
                labelStatus.Text = "電算ファイルを作成できませんでした。";
                MessageBox.Show(ex.Message, "エラー");
            }
            finally
            {
                rec.LabelStatus = null;
                Cursor = Cursors.Default;
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
