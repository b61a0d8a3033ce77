using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// レセプト電算中間ファイルのレコード削除: the intermediate files of the claim files (khhd.dbf, the headers, and
    /// khms.dbf, the details, and their DPC pair) keep every month's records. This removes those billed before the claim
    /// month given (SEMONTH, the KHHD code of the claim month; records with no claim month yet stay): m16uti32's
    /// dbcpy copies the records that stay to tmp&lt;table&gt;, which replaces the table (the old one is kept as
    /// bak&lt;table&gt;; with ODBC tables the two are renamed in the database), and yndxmak makes its indexes again
    /// (khhd2.ndx, on SEMONTH first, only in the M16 layout). The main window refuses this on a client.
    /// </summary>
    public partial class FormDeleteKhms : Form
    {
        private static readonly string[] Tables = { "khhd.dbf", "khms.dbf", "DPCkhhd.dbf", "DPCkhms.dbf" };

        public FormDeleteKhms(DRSTsuki tsuki)
        {
            InitializeComponent();
            tbYear.Text = tsuki.Year.ToString();
            tbMonth.Text = tsuki.Month.ToString();
            ShowCounts();
        }

        /// <summary>The intermediate files there are, with their records.</summary>
        private List<string> ShowCounts()
        {
            List<string> existing = new List<string>();
            dgvTables.Rows.Clear();
            PantbObject pantb = new PantbObject();
            foreach (string table in Tables)
            {
                if (pantb.OpenDB(table, "") != 0)
                    continue;
                int count = 0;
                for (int n = pantb.Select(1); n > 0; n = pantb.Select(2))
                {
                    pantb.MoveTop();
                    for (int i = 0; i < n; i++, pantb.MoveNext())
                    {
                        if (!pantb.GetFields().StartsWith("*"))
                            count++;
                    }
                }
                pantb.CloseDB();
                dgvTables.Rows.Add(table, count);
                existing.Add(table);
            }
            return existing;
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            int year, month;
            if (!int.TryParse(tbYear.Text, out year) || !int.TryParse(tbMonth.Text, out month) || month < 1 || month > 12)
            {
                MessageBox.Show("請求年月に年、月を入力してください。");
                return;
            }
            List<string> existing = ShowCounts();
            if (existing.Count == 0)
            {
                MessageBox.Show("レセプト電算中間ファイルがありません。");
                return;
            }
            if (MessageBox.Show(string.Format("{0}年{1}月より前に請求したレコードを、レセプト電算中間ファイルから削除します。よろしいですか？", year, month),
                "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }

            string condition = string.Format("SEMONTH>={0}.OR.SEMONTH<10000", new DRSTsuki(year, month).KHHDMonth);
            try
            {
                foreach (string table in existing)
                {
                    string name = Path.GetFileNameWithoutExtension(table);
                    bool dbase3 = Funcs.IsDbase3DBF(table);
                    Funcs.Dbcpy(table, "tmp" + table, condition);
                    if (DrsIni.Settings.UseODBC == 1)
                    {
                        ODBCHelper odbc = new ODBCHelper(DrsIni.Settings.OdbcDrv, DrsIni.Settings.OdbcUID, DrsIni.Settings.OdbcPass);
                        odbc.Connect();
                        odbc.ALTER(table, "bak" + table);
                        odbc.ALTER("tmp" + table, table);
                        odbc.Disconnect();
                    }
                    else
                    {
                        File.Delete("bak" + table);
                        File.Move(table, "bak" + table);
                        File.Move("tmp" + table, table);
                    }
                    Funcs.Yndxmak(table, name + ".ndx", "KANJA+PAPERID+HOHDL+SIMONTH");
                    if (!dbase3 && name.EndsWith("khhd"))
                        Funcs.Yndxmak(table, name + "2.ndx", "SEMONTH+KANJA+PAPERID+HOHDL+SIMONTH");
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("レコードの削除に失敗しました。" + Environment.NewLine + ex.Message);
                return;
            }
            finally
            {
                ShowCounts();
            }
            MessageBox.Show("レセプト電算中間ファイルのレコードを削除しました。");
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
