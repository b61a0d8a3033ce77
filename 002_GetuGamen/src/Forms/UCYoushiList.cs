#define DPC

using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Text;

using System.Windows.Forms;
using System.Data;

using System.Threading;


namespace GetuGamen.Forms
{
    public partial class UCYoushiList : UserControl
    {
        private const int COL_YOUSHI_SELECT = 0;
        private const int COL_YOUSHI_NAME = 1;
        private const int COL_YOUSHI_KENSUU = 2;
        private const int COL_YOUSHI_HENKOU = 4;
        private const int COL_YOUSHI_NOTCALC = 5;

        private const int COL_YOUSHI_RESULT = 3;
        private const int COL_YOUSHI_LASTCALC = 6;

        private InsatsuJouken ij = new InsatsuJouken();

        private JoukenShitei jouken = new JoukenShitei();


        public UCYoushiList()
        {
            InitializeComponent();
        }

        internal DRSTsuki SeikyuNengetsu
        {
            get
            {
                int iYear, iMonth;
                if (!int.TryParse(this.tbYear.Text, out iYear) || !int.TryParse(this.tbMonth.Text, out iMonth))
                {
                    return DRSTsuki.MITEI_TSUKI;
                }
                return new DRSTsuki(iYear, iMonth).PrevMonth();
            }
            set
            {
                this.tbYear.Text = value.NextMonth().Year.ToString();
                this.tbMonth.Text = value.NextMonth().Month.ToString();

            }
        }

        public void Init()
        {
            foreach (DataGridViewColumn col in this.dgvInput.Columns)
            {
                col.HeaderCell.Style.WrapMode = DataGridViewTriState.False;
            }

            ViewAll();
            {
                {
                    DRSTsuki now = new DRSTsuki(DateTime.Now.Year, DateTime.Now.Month);
                    if (DateTime.Now.Day <= 10)
                    {
                        this.SeikyuNengetsu = now.PrevMonth();
                    }
                    else
                    {
                        this.SeikyuNengetsu = now;
                    }
                    if (Funcs.UseSeikyuNextMonth)
                    {
                        this.labelTaisho.Text = string.Format(
                            "({0}年{1}月診療分と月送り分) {2}年{3}月10日までに提出するレセプトを計算する場合には、{4}年{5}月と指定してください。",
                            this.SeikyuNengetsu.Year, this.SeikyuNengetsu.Month,
                            this.SeikyuNengetsu.NextMonth().Year, this.SeikyuNengetsu.NextMonth().Month,
                            this.SeikyuNengetsu.NextMonth().Year, this.SeikyuNengetsu.NextMonth().Month);
                    }
                    else
                    {
                        this.labelTaisho.Text = string.Format(
                            "{0}年{1}月10日までに提出するレセプトを計算する場合には、{2}年{3}月と指定してください。",
                            this.SeikyuNengetsu.NextMonth().Year, this.SeikyuNengetsu.NextMonth().Month,
                            this.SeikyuNengetsu.Year, this.SeikyuNengetsu.Month);
                    }
                    ucKanjaKobetu.Init(SeikyuNengetsu, mainWindow);
                }
            }

        }

        Mode mode;


        public enum Mode
        {
            FDMO,
            KAMI,
        }
        public void SetMode(Mode mode)
        {
            this.mode = mode;
            if (mode == Mode.FDMO)
            {
                this.ColumnPaper.HeaderText = "レセプト種類";
                this.ucKanjaKobetu.SetMode(mode);
            }
            else if (mode == Mode.KAMI)
            {
                this.btnFDMOFukusha.Text = "複写レセプト印刷";
                this.labelFDMO.Text = "レセプト種類、患者個別の中で、チェックを入れたレセプトを複写レセプトとして印刷します。";
                this.btnStartCalc.Text = "レセプト印刷";
                this.labelStartCalc.Text = this.labelStartCalc.Text.Replace("計算", "印刷");
                this.labelShurui.Text = "用紙種類";

                int kakutyou = this.dgvInput.Size.Height;

                if (mainWindow != null)
                    mainWindow.ExtendUCKami(kakutyou);

                this.dgvInput.Size = new Size(this.dgvInput.Size.Width, this.dgvInput.Size.Height + kakutyou);
                this.ucKanjaKobetu.Location = new Point(this.ucKanjaKobetu.Location.X, this.ucKanjaKobetu.Location.Y + kakutyou);
                this.grpCalcStatus.Size = new Size(this.grpCalcStatus.Width, this.grpCalcStatus.Height + kakutyou);

                this.ucKanjaKobetu.SetMode(mode);
            }
            MakeYoushiSet();
            ViewAll();

        }

        GetuMain mainWindow;

        public void SetMainWindow(GetuMain main)
        {
            mainWindow = main;
        }

        private void ViewAll()
        {
            // 選択情報の取得
            bool[] bSelectArr = new bool[dgvInput.Rows.Count];
            for (int i = 0; i < dgvInput.Rows.Count; ++i)
            {
                bool bSelect = false;
                if (dgvInput[COL_YOUSHI_SELECT, i].Value != null)
                {
                    bSelect = (bool)dgvInput[COL_YOUSHI_SELECT, i].Value;
                }
                bSelectArr[i] = bSelect;
            }

            // クリア
            dgvInput.Rows.Clear();

            // 表示
            if (this.mode == Mode.KAMI || bYoushiShiteiMode)
            {
                for (int i = 0; i < aYoushiItem.Count; ++i)
                {
                    View1Line(i);

                    if (bSelectArr.Length > i && bSelectArr[i])
                    {
                    }
                }
            }
            else if (this.mode == Mode.FDMO)
            {
                for (int i = 0; i < aYoushiSet.Count; ++i)
                {
                    View1LineFDMO(i);
                    if (bSelectArr.Length > i && bSelectArr[i])
                    {
                    }
                }
            }
        }


        private void View1Line(Int32 index)
        {
            if (aYoushiItem.Count <= index)
            {
                return;
            }
            YoushiItem yi = aYoushiItem[index];
            if (index >= dgvInput.Rows.Count)
            {
                dgvInput.Rows.Add(index - dgvInput.Rows.Count + 1);
            }
            dgvInput.Rows[index].Tag = yi;
            dgvInput.Rows[index].Cells[COL_YOUSHI_NAME].Value = yi.PaperName;
            if (this.bAfterShiwake)
            {
                dgvInput.Rows[index].Cells[COL_YOUSHI_KENSUU].Value = yi.Kensuu.ToString();

                if (this.mode == Mode.FDMO)
                {
                    int kensuu = yi.KeisanzumiKensuuDensan;
                    string strKensuu = kensuu.ToString();

                    if (yi.KeisanzumiTsukiokuriDensan > 0)
                    {
                        strKensuu += "(" + yi.KeisanzumiTsukiokuriDensan + ")";
                    }
                    dgvInput.Rows[index].Cells[COL_YOUSHI_RESULT].Value = strKensuu;
                    dgvInput.Rows[index].Cells[COL_YOUSHI_HENKOU].Value = yi.HenkouKensuuDensan.ToString();
                    int kensuuMishori = yi.MishoriKensuuDensan;
                    string strKensuuMishori = kensuuMishori.ToString();
                    if (yi.MishoriKensuuOnlyKami > 0)
                    {
                        strKensuuMishori += "(" + yi.MishoriKensuuOnlyKami + ")";
                    }
                    dgvInput.Rows[index].Cells[COL_YOUSHI_NOTCALC].Value = strKensuuMishori;
                }
                else if (this.mode == Mode.KAMI)
                {
                    int kensuuKami = yi.KeisanzumiKensuuKami;
                    string strKensuuKami = kensuuKami.ToString();
                    if (yi.KeisanzumiTsukiokuriKami > 0)
                    {
                        strKensuuKami += "(" + yi.KeisanzumiTsukiokuriKami + ")";
                    }

                    dgvInput.Rows[index].Cells[COL_YOUSHI_RESULT].Value = strKensuuKami;
                    dgvInput.Rows[index].Cells[COL_YOUSHI_HENKOU].Value = yi.HenkouKensuuKami.ToString();
                    dgvInput.Rows[index].Cells[COL_YOUSHI_NOTCALC].Value = yi.MishoriKensuuKami.ToString();
                }

                DateTime lastCalcDate = yi.GetLastCalcDate(this.mode == Mode.FDMO);
                if (lastCalcDate.Ticks != 0)
                {
                    dgvInput.Rows[index].Cells[COL_YOUSHI_LASTCALC].Value = lastCalcDate.ToString();
                }
                else
                {
                    dgvInput.Rows[index].Cells[COL_YOUSHI_LASTCALC].Value = null;
                }
            }
        }

        private void View1LineFDMO(Int32 index)
        {
            if (aYoushiSet.Count <= index)
            {
                return;
            }
            YoushiSet yset = aYoushiSet[index];
            if (index >= dgvInput.Rows.Count)
            {
                dgvInput.Rows.Add(index - dgvInput.Rows.Count + 1);
            }
            dgvInput.Rows[index].Tag = yset;
            dgvInput.Rows[index].Cells[COL_YOUSHI_NAME].Value = yset.SetName;
            if (this.bAfterShiwake)
            {
                dgvInput.Rows[index].Cells[COL_YOUSHI_KENSUU].Value = yset.Kensuu.ToString();

                int kensuu = yset.KeisanzumiKensuuDensan;
                string strKensuu = kensuu.ToString();
                if (yset.KeisanzumiTsukiokuri > 0)
                {
                    strKensuu += "(" + yset.KeisanzumiTsukiokuri + ")";
                }

                dgvInput.Rows[index].Cells[COL_YOUSHI_RESULT].Value = strKensuu;
                dgvInput.Rows[index].Cells[COL_YOUSHI_HENKOU].Value = yset.HenkouKensuuDensan.ToString();
                int kensuuMishori = yset.MishoriKensuuDensan;
                string strKensuuMishori = kensuuMishori.ToString();
                if (yset.MishoriKensuuOnlyKami > 0)
                {
                    strKensuuMishori += "(" + yset.MishoriKensuuOnlyKami + ")";
                }
                dgvInput.Rows[index].Cells[COL_YOUSHI_NOTCALC].Value = strKensuuMishori;


                DateTime lastCalcDate = yset.GetLastCalcDate(this.mode == Mode.FDMO);
                if (lastCalcDate.Ticks != 0)
                {
                    dgvInput.Rows[index].Cells[COL_YOUSHI_LASTCALC].Value = lastCalcDate.ToString();
                }
                else
                {
                    dgvInput.Rows[index].Cells[COL_YOUSHI_LASTCALC].Value = null;
                }
            }
        }

        private void InitRows()
        {
            aYoushiItem.Clear();
            aYoushiSet.Clear();
            this.ucKanjaKobetu.Clear();
            this.bYoushiCheckFlag = false;
            ViewAll();
        }

        /// <summary>
        /// hnmaiで患者リストを作成します
        /// </summary>
        public static void MakeKanjaListWithHnmain()
        {
            string strCmd = "hnmai832.exe";
            string strOption = "getu.tmp /L:create,no_display:" + PersonListFileName;

            ProcessStartInfo psInfo = new ProcessStartInfo(strCmd, strOption);
            Process process = new Process();
            process.StartInfo = psInfo;

            try
            {
                process.Start();
                process.WaitForExit();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + ex.StackTrace);
            }
        }


        public void Shiwake()
        {
            if (this.SeikyuNengetsu == DRSTsuki.MITEI_TSUKI)
            {
                MessageBox.Show("請求月に年、月を入力してください。");
                return;
            }

            Funcs.G_ps.WriteLogLine("---------------");
            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " Shiwake Start");

            bAfterShiwake = true;
            InitRows();
            GetuTmp gt = new GetuTmp();
            gt.MakeGetuTmp(SeikyuNengetsu, null, 0, GetuTmp.HnmainMode.HajimeKara, null);

            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " StartHnmain before");
            Funcs.StartHnmain(bOutHokenTxt);
            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " StartHnmain after");

            List<YoushiItem> aYoushi = gt.ReadGetuTmpMaisuu(SeikyuNengetsu);
            int i;
            for (i = 0; i < aYoushi.Count; ++i)
            {
                aYoushiItem.Insert(i, aYoushi[i]);
            }
            ViewAll();
            Funcs.G_ps.ProcessStart("用紙仕分け後の処理");
            Funcs.G_ps.ProcessStart("MakeKanjaListWithHnmain");

            #region hnmaiで計算したレセプトを集計し、plist.txtを作成する

            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " MakeKanjaListWithHnmain before");
            MakeKanjaListWithHnmain();
            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " MakeKanjaListWithHnmain after");
            Funcs.G_ps.ProcessEnd("MakeKanjaListWithHnmain");

            #endregion

            // plist.txtを読み込み、用紙リストを作成する

            FormWaitProgress.Show(this.ParentForm);
            FormWaitProgress.SetMessage("計算済みレセプトを集計しています。\n\n用紙リスト作成中");

            Funcs.G_ps.ProcessStart("GetYoushiList");
            PersonList pl = new PersonListReader(PersonListFileName, this.SeikyuNengetsu);
            aYoushi = pl.GetYoushiList();

            Funcs.G_ps.ProcessEnd("GetYoushiList");

            Funcs.G_ps.ProcessStart("InitRows");

            InitRows();

            Funcs.G_ps.ProcessEnd("InitRows");

            for (i = 0; i < aYoushi.Count; ++i)
            {
                aYoushiItem.Add(aYoushi[i]);

                #region 山梨専用処理

                if (mode == Mode.FDMO)
                {
                    if (FileTable.GetInstance().KenBango == 19)
                    {
                        List<int> aPID = new List<int>();
                        aPID.AddRange(Funcs.GetPaperIdList(YoushiKind.KOKUHO_YAMANASHI));
                        aPID.AddRange(Funcs.GetPaperIdList(YoushiKind.SHAHO_YAMANASHI));
                        if (aPID.Contains(aYoushi[i].PaperId))
                        {
                            YoushiItem yi = (YoushiItem)aYoushi[i].Clone();
                            yi.IsYamanashiFukusha = true;
                            aYoushiItem.Add(yi);
                        }
                    }
                }

                #endregion
            }
            FormWaitProgress.SetMessage("計算済みレセプトを集計しています。\n\n計算済み件数集計中");

            Funcs.G_ps.ProcessStart("CheckKeisanzumi");
            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " CheckKeisanzumi before");
            CheckKeisanzumi();
            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " CheckKeisanzumi after");
            Funcs.G_ps.ProcessEnd("CheckKeisanzumi");

            Funcs.G_ps.ProcessStart("MakeYoushiSet");
            MakeYoushiSet();
            Funcs.G_ps.ProcessEnd("MakeYoushiSet");

            Funcs.G_ps.ProcessStart("ViewAll");

            ViewAll();
            Funcs.G_ps.ProcessEnd("ViewAll");

            // すべて選択
            foreach (DataGridViewRow row in this.dgvInput.Rows)
            {
                row.Cells[COL_YOUSHI_SELECT].Value = true;
            }

            EnableControls(true);
            SetLastShiwakeStr(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"));

            FormWaitProgress.SetMessage("計算済みレセプトを集計しています。\n\n月遅れ・月送りレセプトのリスト作成中");
            Funcs.G_ps.ProcessStart("AutoListUpKanja");
            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " AutoListUpKanja before");
            this.ucKanjaKobetu.AutoListUpKanja();
            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " AutoListUpKanja end");
            Funcs.G_ps.ProcessEnd("AutoListUpKanja");

            Funcs.G_ps.ProcessEnd("用紙仕分け後の処理");
            Funcs.G_ps.WriteLogLine(DateTime.Now.ToString() + " Shiwake end");
            Funcs.G_ps.WriteLog();

            FormWaitProgress.Stop();
        }

        private ReceptElement[] CheckTougetsuKamiOnlyList()
        {
            YoushiItem[] aYoushi = GetPaperList3();
            List<ReceptElement> aR = new List<ReceptElement>();
            foreach (YoushiItem yi in aYoushi)
            {
                for (int i = 0; i < yi.Recepts.Length; ++i)
                {
                    ReceptElement re = yi.Recepts[i];
                    if (re.KeisanzumiSeisan && !re.KeisanzumiDensan && !re.Is0TenSeisan)
                    {
                        if (re.PaperId != 107 && re.PaperId != 108)
                        {
                            aR.Add(re);
                        }
                    }
                }
            }
            return aR.ToArray();
        }

        private int[] AddKanjaKobetuPaperID(int[] in_pidarr, ReceptElement[] aKobetu)
        {
            List<int> lPidarr = new List<int>(in_pidarr);
            List<ReceptElement> lKobetu = new List<ReceptElement>(aKobetu);
            Funcs.CheckKeisanzumiInDensanDbf(lKobetu, "khhd", true);
            foreach (ReceptElement re in lKobetu)
            {
                if (re.PaperId != 0)
                {
                    if (!lPidarr.Contains(re.PaperId))
                    {
                        lPidarr.Add(re.PaperId);
                    }
                }
            }
            return lPidarr.ToArray();
        }


        private int[] FindHokaYoushiHenkouPaperID(YoushiKind kind)
        {
            List<int> lPidarr = new List<int>();

            int[] organizationPaperId = Funcs.GetPaperIdList(kind);

            for (int i = 0; i < dgvInput.Rows.Count; ++i)
            {
                SeikyuItem si = (SeikyuItem)dgvInput.Rows[i].Tag;

                foreach (ReceptElement re in si.Recepts)
                {
                    if (re.PaperIdAfterFutanKeisan != 0 && re.PaperId != re.PaperIdAfterFutanKeisan)
                    {
                        PaperNameTable pnt = PaperNameTable.GetPaperNameTable(re.PaperIdAfterFutanKeisan, re.ShinryoTsuki);
                        if (pnt != null)
                        {
                            foreach (int kennpohPid in organizationPaperId)
                            {
                                if (kennpohPid == pnt.SamePaperId)
                                {
                                    if (!lPidarr.Contains(re.PaperIdAfterFutanKeisan))
                                    {
                                        lPidarr.Add(re.PaperIdAfterFutanKeisan);
                                    }
                                }
                            }
                        }
                    }
                }
            }
            return lPidarr.ToArray();

        }


        private void SetLastShiwakeStr(string strNichiji)
        {
            this.labelShiwakeTime.Text = "最終仕分け日時：" + strNichiji;
        }


        private void ChangeDpcToKenkohoken(YoushiItem yi, ReceptElement re)
        {
            YoushiKind newKind = re.Kind == YoushiKind.KOKUHO_KOUKI_DPC ? YoushiKind.KOKUHO_KOUKI : YoushiKind.SHAHO;
            re.Kind = newKind;
            yi.RemoveRecept(re);

            YoushiItem yiDpc;
            if (aYoushiSet.Count == 0)
            {
                // 用紙セットが作られないうちに呼ばれた時用の処理
                yiDpc = null;
                foreach (YoushiItem yiPreDpc in aYoushiItem)
                {
                    if (yiPreDpc.Kind == newKind && yiPreDpc.PaperName == "DPC出来高算定")
                    {
                        yiDpc = yiPreDpc;
                        break;
                    }
                }
                if (yiDpc == null)
                {
                    yiDpc = new YoushiItem("DPC出来高算定");
                    aYoushiItem.Add(yiDpc);
                }
                yiDpc.AddRecept(re);
            }
            else
            {
                foreach (YoushiSet yset in aYoushiSet)
                {
                    if (yset.Kind == newKind)
                    {
                        yiDpc = yset.FindYoushiItem(yi.PaperId);
                        if (yiDpc == null)
                        {
                            yiDpc = new YoushiItem("DPC出来高算定");
                            aYoushiItem.Add(yiDpc);
                            yiDpc.AddRecept(re);
                            yset.AddYoushiItem(new List<YoushiItem> { yiDpc });
                            break;
                        }
                        yiDpc.AddRecept(re);
                        break;
                    }
                }

            }
        }



        private void CheckKeisanzumi()
        {
            List<ReceptElement> lre = new List<ReceptElement>();
            foreach (YoushiItem yi in aYoushiItem)
            {
                lre.AddRange(yi.Recepts);
            }

            Funcs.CheckKeisanzumiInSeisanDbf_Tougetsu(lre, this.SeikyuNengetsu);
            Funcs.CheckKeisanzumiInDensanDbf(lre);

            #region DPC出来高の場合、保険者の出来高に変更する
            if (this.mode == Mode.FDMO)
            {
                for (int i = 0; i < aYoushiItem.Count; ++i)
                {
                    YoushiItem yi = aYoushiItem[i];
                    if (yi.Kind == YoushiKind.KOKUHO_KOUKI_DPC || yi.Kind == YoushiKind.SHAHO_DPC)
                    {
                        // 紙では計算済みで電算では計算していないもの
                        lre.Clear();
                        for (int j = 0; j < yi.Recepts.Length; ++j)
                        {
                            if (!yi.Recepts[j].KeisanzumiDensan && yi.Recepts[j].KeisanzumiSeisan)
                            {
                                yi.Recepts[j].DPCToKenkoHoken = true;
                                lre.Add(yi.Recepts[j]);
                            }
                        }

                        // 対象レセプトあり
                        if (lre.Count > 0)
                        {
                            Funcs.CheckKeisanzumiInDensanDbf(lre);

                            for (int j = 0; j < lre.Count; ++j)
                            {
                                // 出来高に変更
                                if (lre[j].KeisanzumiDensan)
                                {
                                    ChangeDpcToKenkohoken(yi, lre[j]);
                                }
                            }
                        }
                    }
                }
            }
            #endregion
        }

        private void EnableControls(bool b)
        {
            this.btnClear.Enabled = b;
            this.btnShiwake.Enabled = !b;
            this.tbYear.Enabled = !b;
            this.tbMonth.Enabled = !b;
            this.dgvInput.Enabled = b;
            this.btnFDMOFukusha.Enabled = b;
            if (mainWindow != null)
            {
                mainWindow.EnableControls(b);
            }
        }

        private void MakeYoushiSet()
        {
            aYoushiSet.Clear();
            foreach (YoushiKind kind in Enum.GetValues(typeof(YoushiKind)))
            {
                switch (kind)
                {
                    case YoushiKind.OTHER:
                    case YoushiKind.SHUSSAN_IKUJI:
                        continue;
                    default:
                        break;
                }

                if (DrsIni.Settings.YAKKYOKU == 1)
                {
                    if (kind == YoushiKind.TOKUTEI_KENSHIN)
                    {
                        continue;
                    }
                }

                if (DrsIni.Settings.UseReceDNShahoChokusetsu == 0)
                {
                    if (kind == YoushiKind.SHAHO_CHOKUSETSU_SEIKYU)
                    {
                        continue;
                    }
                }

                if (DrsIni.Settings.UseRousaiRecedn == 0)
                {
                    if (kind == YoushiKind.ROUSAI_RECEDN)
                    {
                        continue;
                    }
                }
                if (DrsIni.Settings.UseRousaiAfterRecedn == 0)
                {
                    if (kind == YoushiKind.ROUSAI_AFTER)
                    {
                        continue;
                    }
                }
                if (DrsIni.Settings.UseKaigo == 0)
                {
                    if (kind == YoushiKind.KAIGO)
                    {
                        continue;
                    }
                }
#if DPC
                if (DrsIni.Settings.IsNyuinAri == 0 || DrsIni.Settings.IsDPC == 0)
                {
                    if (kind == YoushiKind.KOKUHO_KOUKI_DPC || kind == YoushiKind.SHAHO_DPC)
                    {
                        continue;
                    }
                }
#else
                if (kind == YoushiKind.KOKUHO_KOUKI_DPC || kind == YoushiKind.SHAHO_DPC)
                {
                    continue;
                }
#endif
                if (DrsIni.Settings.UseTokuteiKenshin == 0)
                {
                    if (kind == YoushiKind.TOKUTEI_KENSHIN)
                    {
                        continue;
                    }
                }

                if (FileTable.GetInstance().KenBango != 19)
                {
                    if (kind == YoushiKind.KOKUHO_YAMANASHI || kind == YoushiKind.SHAHO_YAMANASHI)
                    {
                        continue;
                    }
                }

                YoushiSet yset = new YoushiSet(kind);
                yset.AddYoushiItem(aYoushiItem);
                aYoushiSet.Add(yset);
            }
        }

        private void ClearAndSetFocus(DataGridView dgv, int[] clearColIndexes, int focusColIndex, int rowIndex)
        {
            // 指定列のクリア
            foreach (int clearColIndex in clearColIndexes)
            {
                dgv[clearColIndex, rowIndex].Value = null;
            }

            //新しく追加された行を選択する
            dgv[focusColIndex, rowIndex].Selected = true;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            if (mainWindow != null)
            {
                this.mainWindow.Close();
            }
        }

        private IEnumerable<YoushiSet> GetPaperList2()
        {
            dgvInput.EndEdit();
            List<YoushiSet> aPaperSout = new List<YoushiSet>();
            for (int i = 0; i < dgvInput.Rows.Count; ++i)
            {
                bool bSelect = false;
                if (dgvInput[COL_YOUSHI_SELECT, i].Value != null)
                {
                    bSelect = (bool)dgvInput[COL_YOUSHI_SELECT, i].Value;
                }
                if (!bSelect)
                {
                    continue;
                }
                if (bYoushiShiteiMode || this.mode == Mode.KAMI)
                {
                    YoushiItem paperItem = (YoushiItem)dgvInput.Rows[i].Tag;

                    YoushiKind kind = Funcs.GetYoushiKind(paperItem.PaperId, PaperNameTable.DefaultTsuki);
                    switch (kind)
                    {
                        case YoushiKind.KOKUHO_KOUKI:
                        case YoushiKind.KOKUHO_KOUKI_DPC:
                        case YoushiKind.SHAHO:
                        case YoushiKind.SHAHO_DPC:
                        case YoushiKind.SHAHO_CHOKUSETSU_SEIKYU:
                        case YoushiKind.KOKUHO_YAMANASHI:
                        case YoushiKind.SHAHO_YAMANASHI:
                            //該当する場合は処理を続ける
                            break;
                        default:
                            //その他の場合処理を行わない
                            continue;
                    }

                    List<YoushiItem> lpi = new List<YoushiItem>();
                    lpi.Add(paperItem);

                    bool bSameKind = false;
                    foreach (YoushiSet yset in aPaperSout)
                    {
                        if (yset.Kind == kind)
                        {
                            yset.AddYoushiItem(lpi);
                            bSameKind = true;
                            break;
                        }
                    }
                    if (!bSameKind)
                    {
                        YoushiSet newYset = new YoushiSet(kind);
                        newYset.AddYoushiItem(lpi);
                        aPaperSout.Add(newYset);
                    }
                }
                else
                {
                    YoushiSet yset = (YoushiSet)dgvInput.Rows[i].Tag;
                    aPaperSout.Add(yset);
                }
            }
            return aPaperSout.ToArray();
        }



        private YoushiItem[] GetPaperList3()
        {
            dgvInput.EndEdit();
            List<YoushiItem> aYoushiItem = new List<YoushiItem>();
            for (int i = 0; i < dgvInput.Rows.Count; ++i)
            {
                if (dgvInput[COL_YOUSHI_SELECT, i].Value != null)
                {
                    bool bSelect = (bool)dgvInput[COL_YOUSHI_SELECT, i].Value;
                }
                SeikyuItem paperSout = (SeikyuItem)dgvInput.Rows[i].Tag;
                aYoushiItem.AddRange(paperSout.YoushiItems);
            }
            return aYoushiItem.ToArray();
        }


        public void ViewKanjaList()
        {
            YoushiItem[] aYoushiItem = this.GetPaperList3();
            FormPersonList fpl = new FormPersonList(SeikyuNengetsu, aYoushiItem, this.ucKanjaKobetu.GetTougetuIgaiElement(), this.mode);
            fpl.Show();
        }



        public int[] MikeisanPidnumList()
        {
            YoushiItem[] aYoushiItem = this.GetPaperList3();
            List<int> lNum = new List<int>();
            foreach (YoushiItem yi in aYoushiItem)
            {
                foreach (ReceptElement re in yi.Recepts)
                {
                    if (!re.KeisanzumiSeisan || !re.KeisanzumiDensan)
                    {
                        lNum.Add(re.Pidnum);
                    }
                }
            }
            return lNum.ToArray();
        }

        private void GetPaperList(out int[] aPaperId, out int[] aRecekubun, bool bYamanashi)
        {
            dgvInput.EndEdit();
            List<int> aPapers = new List<int>();
            List<int> aRecekubun_ = new List<int>();
            List<YoushiItem> aYoushiItem = new List<YoushiItem>();
            for (int i = 0; i < dgvInput.Rows.Count; ++i)
            {
                bool bSelect = false;
                if (dgvInput[COL_YOUSHI_SELECT, i].Value != null)
                {
                    bSelect = (bool)dgvInput[COL_YOUSHI_SELECT, i].Value;
                }
                if (!bSelect)
                {
                    continue;
                }
                SeikyuItem paperSout = (SeikyuItem)dgvInput.Rows[i].Tag;

                if (paperSout.YoushiItems.GetLength(0) > 0
                    && bYamanashi == paperSout.YoushiItems[0].IsYamanashiFukusha)
                {
                    aYoushiItem.AddRange(paperSout.YoushiItems);
                }
            }
            foreach (YoushiItem pi in aYoushiItem)
            {

                int[] kubuns = pi.RecekubunList;
                for (int j = 0; j < kubuns.GetLength(0); ++j)
                {
                    aPapers.Add(pi.PaperId);
                    aRecekubun_.Add(kubuns[j]);
                }
            }
            aPaperId = aPapers.ToArray();
            aRecekubun = aRecekubun_.ToArray();
        }


        public void StartCalc(bool isFukusha)
        {
            Funcs.InitGetu832Err();
            int[] aPaperId;
            int[] aRecekubun;
            GetPaperList(out aPaperId, out aRecekubun, false);
            int[] aPaperId_yama;
            int[] aRecekubun_yama;
            GetPaperList(out aPaperId_yama, out aRecekubun_yama, true);

            IEnumerable<ReceptElement> notSelectedList = this.ucKanjaKobetu.GetKanjaListNotSelected();
            List<int> aNotSelectedPid = new List<int>();
            foreach (ReceptElement re in notSelectedList)
            {
                if (re.ShinryoTsuki != this.SeikyuNengetsu)
                {
                    continue;
                }
                if (re.Method == ReceptOutMethod.TSUKI_OKURI || re.Method == ReceptOutMethod.SABUN)
                {
                    for (int i = 0; i < dgvInput.Rows.Count; ++i)
                    {
                        if (dgvInput[COL_YOUSHI_SELECT, i].Value != null && (bool)dgvInput[COL_YOUSHI_SELECT, i].Value)
                        {
                            SeikyuItem si = (SeikyuItem)dgvInput.Rows[i].Tag;
                            if (si.CheckOverWrite(re))
                            {
                                aNotSelectedPid.Add(re.Pidnum);
                            }
                        }
                    }
                }
            }

            string strNotSelectLst = null;
            foreach (int pid in aNotSelectedPid)
            {
                if (strNotSelectLst != null)
                {
                    strNotSelectLst += ",";
                }
                strNotSelectLst += pid.ToString();
            }
            if (aNotSelectedPid.Count > 0 && this.cbSaihakkou.Checked)
            {
                if (MessageBox.Show("月送り、差分請求の患者" + strNotSelectLst + "番が患者個別で選択されていません。\nこのままレセプト計算すると、計算結果が削除されますがよろしいですか？"
                    , "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                    == DialogResult.No)
                {
                    return;
                }
            }


            #region 用紙を計算する
            int iCntRece = 0;
            if (aPaperId.GetLength(0) > 0)
            {
                iCntRece += StartCalcSub(aPaperId, aRecekubun, isFukusha, false);
            }
            if (aPaperId_yama.GetLength(0) > 0)
            {
                iCntRece += StartCalcSub(aPaperId_yama, aRecekubun_yama, isFukusha, true);
            }
            if (aPaperId.GetLength(0) > 0 || aPaperId_yama.GetLength(0) > 0)
            {
                if (iCntRece == 0)
                {
                    MessageBox.Show("指定した条件に一致するレセプトが存在しません。");
                    return;
                }
            }
            #endregion

            #region KanzaShiteiのレセプトを計算する
            List<ReceptElement> aKanjaList = new List<ReceptElement>(ucKanjaKobetu.GetKanjaList(true));
            StartCalcKanjaShitei(aKanjaList, isFukusha);
            if (aPaperId.GetLength(0) == 0 && aPaperId_yama.GetLength(0) == 0 && aKanjaList.Count == 0)
            {
                MessageBox.Show("出力する用紙、患者を選択してください。");
                return;
            }
            #endregion

            List<YoushiSet> aPaperSout = new List<YoushiSet>(GetPaperList2());
            // 計算したレセプトの件数を更新する
            this.UpdateReceptKensuu();

            ucKanjaKobetu.Clear();
            ucKanjaKobetu.AutoListUpKanja();

            Funcs.ShowGetu832Err();

            CheckRenkiAri(aPaperSout);
        }

        /// <summary>
        /// 連記ありメッセージ
        /// </summary>
        /// <param name="yset"></param>
        private void CheckRenkiAri(List<YoushiSet> yset)
        {
            if (DrsIni.Settings.NoShowRenkiMsg == 1) { return; }

            foreach (YoushiSet ys in yset)
            {
                foreach (ReceptElement re in ys.Recepts)
                {
                    if (re.RenkiAri)
                    {
                        FormRenkiMsg msg = new FormRenkiMsg();
                        msg.ShowDialog();
                        msg.Dispose();
                        break;
                    }
                }
            }
        }

        public int StartCalcSub(int[] aPaperId, int[] aRecekubun, bool isFukusha, bool bYamanashi)
        {
            GetuTmp gt = new GetuTmp();
            int iRetCnt = 0;

            if (!jouken.IsNull())
            {
                List<YoushiSet> aPaper = new List<YoushiSet>(GetPaperList2());
                List<ReceptElement> lr = new List<ReceptElement>();
                for (int i = 0; i < aPaper.Count; ++i)
                {
                    if (bYamanashi)
                    {
                        if (aPaper[i].Kind != YoushiKind.KOKUHO_YAMANASHI
                            && aPaper[i].Kind != YoushiKind.SHAHO_YAMANASHI)
                        {
                            continue;
                        }
                    }
                    else
                    {
                        if (aPaper[i].Kind == YoushiKind.KOKUHO_YAMANASHI
                            || aPaper[i].Kind == YoushiKind.SHAHO_YAMANASHI)
                        {
                            continue;
                        }
                    }
                    lr.AddRange(aPaper[i].Recepts);
                }
                ReceptElement[] oldElement = jouken.SelectRecept(lr.ToArray());

                if (oldElement.GetLength(0) == 0)
                {
                    return 0;
                }

                List<int> aPidList = new List<int>();
                for (int i = 0; i < oldElement.GetLength(0); ++i)
                {
                    if (!aPidList.Contains(oldElement[i].Pidnum))
                    {
                        aPidList.Add(oldElement[i].Pidnum);
                    }
                }
                gt.MakeGetuTmp(this.SeikyuNengetsu, null, 0, GetuTmp.HnmainMode.ChokusetuShitei, aPidList);
                Funcs.StartHnmain(bOutHokenTxt);
                iRetCnt = oldElement.GetLength(0);
            }
            else
            {
                if (DrsIni.Settings.ShiwakeBeforeTougetu == 1 || bNdxIsKanjaShitei || bNdxIsSoukatu || bNdxIsSeikyusyo)
                {
                    GetuTmp gt2 = new GetuTmp();
                    gt2.MakeGetuTmp(this.SeikyuNengetsu, null, 0, GetuTmp.HnmainMode.HajimeKara, null);
                    Funcs.StartHnmain(bOutHokenTxt);
                    bNdxIsKanjaShitei = false;
                    bNdxIsSoukatu = false;
                    bNdxIsSeikyusyo = false;
                }
                gt.MakePaperIdList(aPaperId, aRecekubun);
                iRetCnt = 1;
            }

            GetuOption option = new GetuOption();
            option.IsFDMO = (this.mode == Mode.FDMO);
            option.IsFukusha = isFukusha;
            if (bYamanashi)
            {
                option.IsFukusha = true;
            }
            option.Jouken = ij;
            option.OutHokenTxt = bOutHokenTxt;
            option.HnMainMode = GetuTmp.HnmainMode.HajimeKara;
            option.SkipKakutei = !this.cbSaihakkou.Checked;
            option.SkipRecept = bSkipRecept;
            if (this.SeikyuNengetsu.YYYYMM >= 201604)
            {
                option.Youshiki40Mode = 2;
            }
            Funcs.StartGetu(ReceptOutMethod.TOUGETSU, option);

            Funcs.StoreGetu832Err();
            return iRetCnt;
        }

        public void UpdateReceptKensuu()
        {
            CheckKeisanzumi();
            ViewAll();
        }



        private void btnStartCalc_Click(object sender, EventArgs e)
        {
            Funcs.WriteDrsDiag(DRSDIAG.BTN_CALC_START);
            StartCalc(false);
            Funcs.WriteDrsDiag(DRSDIAG.BTN_CALC_END);
        }

        private void StartCalcKanjaShitei(List<ReceptElement> aKanjaList, bool isFukusha)
        {
            if (aKanjaList.Count > 0)
            {
                ReceptElement prevElement = aKanjaList[0];
                List<ReceptElement> personList = new List<ReceptElement>();
                foreach (ReceptElement re in aKanjaList)
                {
                    if (!(prevElement.SeikyuTsuki.Equals(re.SeikyuTsuki))
                        || !prevElement.ShinryoTsuki.Equals(re.ShinryoTsuki)
                        || prevElement.Method != re.Method
                        || prevElement.PaperId != re.PaperId
                        || prevElement.IsYamanashiFukusha != re.IsYamanashiFukusha
                        || (DrsIni.Settings.YAKKYOKU == 1 && prevElement.Hosp != re.Hosp))
                    {

                        StartCalcKanjaShiteiSub(prevElement, personList, aKanjaList, isFukusha);
                        Funcs.StoreGetu832Err();
                        personList.Clear();
                    }
                    prevElement = re;
                    if (!personList.Contains(re))
                    {
                        personList.Add(re);
                    }
                }
                StartCalcKanjaShiteiSub(prevElement, personList, aKanjaList, isFukusha);
                bNdxIsKanjaShitei = true;

                this.ucKanjaKobetu.Clear();
                this.ucKanjaKobetu.AutoListUpKanja();

                Funcs.StoreGetu832Err();
            }
        }
        bool bNdxIsKanjaShitei = false;
        bool bNdxIsSoukatu = false;
        bool bNdxIsSeikyusyo = false;
        bool bOutHokenTxt = false;

        private void StartCalcKanjaShiteiSub(ReceptElement prevElement, List<ReceptElement> personList, List<ReceptElement> aKanjaList, bool isFukusha)
        {
            GetuTmp gt = new GetuTmp();
            List<int> aPidList = new List<int>();
            foreach (ReceptElement re in personList)
            {
                if (!aPidList.Contains(re.Pidnum))
                {
                    aPidList.Add(re.Pidnum);
                }
            }

            gt.MakeGetuTmp(prevElement.ShinryoTsuki, prevElement.SeikyuTsuki, prevElement.Method, GetuTmp.HnmainMode.ChokusetuShitei, aPidList);
            Funcs.StartHnmain(bOutHokenTxt);
            if (prevElement.PaperId != 0)
            {
                gt.MakePaperIdList(new int[] { prevElement.PaperId }, null);
            }
            if (prevElement.ShuhoHdl != 0)
            {
                gt.MakeHohdlList(personList.ToArray());
            }
            if (prevElement.MultiRece && DrsIni.Settings.YAKKYOKU == 1)
            {
                gt.MakeCHosp(personList.ToArray());
            }
            GetuOption option = new GetuOption();
            option.IsFDMO = (this.mode == Mode.FDMO);
            option.IsFukusha = isFukusha;
            option.Jouken = ij;
            option.OutHokenTxt = bOutHokenTxt;
            option.HnMainMode = GetuTmp.HnmainMode.ChokusetuShitei;
            option.SkipKakutei = !this.cbSaihakkou.Checked;
            if (prevElement.IsYamanashiFukusha)
            {
                option.IsFukusha = true;
            }
            Funcs.StartGetu(prevElement.Method, option);

            #region 山梨専用処理
            if (this.mode == Mode.FDMO && FileTable.GetInstance().KenBango == 19 && prevElement.PaperId == 0)
            {
                List<int> aPID = new List<int>();
                aPID.AddRange(Funcs.GetPaperIdList(YoushiKind.KOKUHO_YAMANASHI));
                aPID.AddRange(Funcs.GetPaperIdList(YoushiKind.SHAHO_YAMANASHI));

                List<YoushiItem> lYi = gt.ReadGetuTmpMaisuu(this.SeikyuNengetsu);
                bool bFukushaCalced = false;
                foreach (YoushiItem yi in lYi)
                {
                    if (aPID.Contains(yi.PaperId) && yi.Kensuu > 0)
                    {
                        bFukushaCalced = true;
                    }
                }
                if (bFukushaCalced)
                {
                    option.IsFukusha = true;
                    Funcs.StartGetu(prevElement.Method, option);
                }
            }
            #endregion
        }




        private ReceptElement[] GetAllElement()
        {
            dgvInput.EndEdit();
            List<ReceptElement> lr = new List<ReceptElement>();
            for (int i = 0; i < dgvInput.Rows.Count; ++i)
            {
                bool bSelect = false;
                if (dgvInput[COL_YOUSHI_SELECT, i].Value != null)
                {
                    bSelect = (bool)dgvInput[COL_YOUSHI_SELECT, i].Value;
                }
                if (!bSelect)
                {
                    continue;
                }
                SeikyuItem paperSout = (SeikyuItem)dgvInput.Rows[i].Tag;
                lr.AddRange(paperSout.Recepts);
            }
            lr.AddRange(this.ucKanjaKobetu.GetAllElement());
            return lr.ToArray();
        }

        public void DeleteKeisanKekka()
        {
            ReceptElement[] aRe = GetAllElement();
            if (aRe.GetLength(0) == 0)
            {
                MessageBox.Show("削除する対象となる用紙、患者を選択してください。");
                return;
            }

            string strMsg = string.Format("選択した用紙、患者の{0}年{1}月請求分の月末計算結果を削除します。よろしいですか？",
                this.SeikyuNengetsu.NextMonth().Year, this.SeikyuNengetsu.NextMonth().Month);
            if (MessageBox.Show(strMsg,
                "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }

            MngRdtObject mro = null;
            try
            {
                mro = new MngRdtObject();
            }
            catch
            {
                MessageBox.Show("MngRdt.exeの起動に失敗しました。月末計算結果は削除されませんでした。");
                return;
            }

            using (mro)
            {
                try
                {
                    foreach (ReceptElement re in aRe)
                    {
                        try
                        {
                            mro.DeleteKHDBFWPaperId2(re.Pidnum, re.ShinryoTsuki.StartComeh / 256, re.PaperId);
                        }
                        catch
                        {
                            mro.DeleteKHDBFWPaperId(re.Pidnum, re.ShinryoTsuki.StartComeh / 256, re.PaperId);
                        }
                        mro.DeleteSeisanDBF(re.Pidnum, re.ShinryoTsuki.StartComeh / 256, re.PaperId);
                        int i;
                        for (i = 1; i <= 5; ++i)
                        {
                            int num = mro.DeleteRDTRecord(re.Pidnum, re.ShinryoTsuki.StartComeh, re.ShinryoTsuki.EndComeh, 2);
                            if (num != -1)
                            {
                                break;
                            }
                            Thread.Sleep(200);
                        }
                        if (i > 5)
                        {
                            MessageBox.Show("RDTの削除に失敗しました。");
                        }
                    }
                }
                catch
                {
                    MessageBox.Show("月末計算結果削除に失敗しました。mngrdt.exeのバージョンが古い可能性があります。2009/12/08以降のバージョンを使用しているか確認してください。");
                    return;
                }
            }
            MessageBox.Show("月末計算結果削除が完了しました。");
            this.UpdateReceptKensuu();
            this.ucKanjaKobetu.Clear();
            this.ucKanjaKobetu.AutoListUpKanja();
        }



        public ReceptElement[] SelectElements(ReceptElement[] inElement, YoushiKind kind)
        {
            List<ReceptElement> aReturn = new List<ReceptElement>();
            foreach (ReceptElement re in inElement)
            {
                if (re.Kind == kind)
                {
                    aReturn.Add(re);
                }
            }
            return aReturn.ToArray();
        }

        public ReceptElement[] SelectElements(ReceptElement[] inElement, YoushiKind kind, ReceptOutMethod method)
        {
            List<ReceptElement> aReturn = new List<ReceptElement>();
            foreach (ReceptElement re in inElement)
            {
                if (re.Kind == kind && re.Method == method)
                {
                    aReturn.Add(re);
                }
            }
            return aReturn.ToArray();
        }

        public ReceptElement[] SelectElements(ReceptElement[] inElement, YoushiKind kind, List<ReceptOutMethod> aMethod)
        {
            List<ReceptElement> aReturn = new List<ReceptElement>();
            foreach (ReceptElement re in inElement)
            {
                if (re.Kind == kind && aMethod.Contains(re.Method))
                {
                    aReturn.Add(re);
                }
            }
            return aReturn.ToArray();
        }

        private void CheckBefore201003Rece(ReceptElement[] aRe)
        {
            if (DrsIni.Settings.ReceDN_format_dbase3 == 1)
            {
                return;
            }
            foreach (ReceptElement re in aRe)
            {
                if (re.KeisanzumiSeisan && re.KeisanzumiDensan)
                {
                    if (re.ShinryoTsuki.Year < 2010
                        || re.ShinryoTsuki.Year == 2010 && re.ShinryoTsuki.Month <= 3
                            && (re.SeikyuTsuki.Year > 2010 || re.SeikyuTsuki.Year == 2010 && re.SeikyuTsuki.Month >= 4))
                    {
                        MessageBox.Show("患者番号" + re.Pidnum + "の" + re.Method.ToString() + "レセプトは電算ファイルに出力されません。");
                    }
                }
            }
        }



        private ReceptElement[] SelectKamiOnlyElements(ReceptElement[] aRe)
        {
            List<ReceptElement> aReturn = new List<ReceptElement>();
            foreach (ReceptElement re in aRe)
            {
                if (re.KeisanzumiSeisan && !re.KeisanzumiDensan)
                {
                    aReturn.Add(re);
                }
            }
            return aReturn.ToArray();

        }

        /// <summary>
        /// 電算ファイル出力指示
        /// 紙には出力しない
        /// </summary>
        public void OutFDMO()
        {
            List<YoushiSet> aPaperSout = new List<YoushiSet>(GetPaperList2());
            List<ReceptElement> aKanjaList = new List<ReceptElement>(ucKanjaKobetu.GetKanjaList(true));

            this.CheckBefore201003Rece(aKanjaList.ToArray());

            List<YoushiKind> lKindNoItemMethod = new List<YoushiKind>();

            Funcs.CheckKeisanzumiInSeisanDbf(aKanjaList);
            Funcs.CheckKeisanzumiInDensanDbf(aKanjaList);

            #region 用紙が選択されていないのにレセプトが選択されてる場合のチェック
            foreach (ReceptElement re in aKanjaList)
            {
                if (re.Method == ReceptOutMethod.TSUKI_OKURE || re.Method == ReceptOutMethod.TOUGETSU)
                {
                    YoushiSet yset = null;
                    for (int j = 0; j < aPaperSout.Count; ++j)
                    {
                        if (aPaperSout[j].Kind == re.Kind)
                        {
                            yset = aPaperSout[j];
                            break;
                        }
                    }

                    if (yset == null && re.Kind == YoushiKind.KAIGO && re.Method != ReceptOutMethod.TOUGETSU)
                    {
                        yset = new YoushiSet(YoushiKind.KAIGO);
                        aPaperSout.Add(yset);
                    }
                    if (yset != null && yset.YoushiItems.Length == 0 && re.Method == ReceptOutMethod.TOUGETSU)
                    {
                        yset = null;
                    }
                    if (yset == null)
                    {
                        lKindNoItemMethod.Add(re.Kind);
                    }
                }
            }
            #endregion

            #region 用紙が選択されていないのにレセプトが選択されてる場合のエラー表示
            if (lKindNoItemMethod.Count != 0)
            {
                StringBuilder sb = new StringBuilder();
                sb.Append(@"当月分又は月遅れの患者が選択されていますが、レセプト種類が選択されていません。");
                for (int i = 0; i < lKindNoItemMethod.Count; ++i)
                {
                    sb.AppendLine().Append(Funcs.GetKindName(lKindNoItemMethod[i]));
                }
                MessageBox.Show(sb.ToString());
                return;
            }
            #endregion


            #region 用紙が選択されていないのにレセプトが選択されてる場合の記録作成
            Dictionary<YoushiKind, List<ReceptElement>> dicReceptOnlyList = new Dictionary<YoushiKind, List<ReceptElement>>();
            foreach (ReceptElement re in aKanjaList)
            {
                if (re.Method == ReceptOutMethod.SABUN || re.Method == ReceptOutMethod.HENREI_SABUN)
                {
                    YoushiSet yset = null;
                    for (int j = 0; j < aPaperSout.Count; ++j)
                    {
                        if (aPaperSout[j].Kind == re.Kind)
                        {
                            yset = aPaperSout[j];
                            break;
                        }
                    }

                    if (yset == null)
                    {
                        if (!dicReceptOnlyList.ContainsKey(re.Kind))
                        {
                            dicReceptOnlyList.Add(re.Kind, new List<ReceptElement>());
                        }
                        dicReceptOnlyList[re.Kind].Add(re);
                    }
                }
            }
            #endregion

            if (this.bYoushiShiteiMode)
            {
                foreach (YoushiSet yset in aPaperSout)
                {
                    for (int i = 0; i < dgvInput.Rows.Count; ++i)
                    {
                        bool bSelect = false;
                        if (dgvInput[COL_YOUSHI_SELECT, i].Value != null)
                        {
                            bSelect = (bool)dgvInput[COL_YOUSHI_SELECT, i].Value;
                        }
                        if (!bSelect)
                        {
                            YoushiItem yi = (YoushiItem)dgvInput.Rows[i].Tag;
                            if (yi != null)
                            {
                                YoushiKind kind = Funcs.GetYoushiKind(yi.PaperId, PaperNameTable.DefaultTsuki);
                                if (kind == yset.Kind)
                                {
                                    MessageBox.Show(Funcs.GetKindName(kind) + "で選択されていない用紙があります。一部の用紙のみの電算ファイル出力はできません。全ての用紙を選択するか、選択を解除してください。");
                                    return;
                                }
                            }
                        }
                    }
                }
            }


            foreach (YoushiSet yset in aPaperSout)
            {
                OutFDMO(yset, aKanjaList.ToArray());
            }

            foreach (KeyValuePair<YoushiKind, List<ReceptElement>> kvp in dicReceptOnlyList)
            {
                YoushiSet yset = new YoushiSet(kvp.Key);
                OutFDMO(yset, kvp.Value.ToArray());
            }
        }


        private void OutFDMO(YoushiSet youshiSet, ReceptElement[] aKanjaList)
        {
            List<ReceptOutMethod> lOutMethod = new List<ReceptOutMethod>();
            foreach (ReceptOutMethod rom in ReceptOutMethod.METHODS)
            {
                if (rom == ReceptOutMethod.SABUN || rom == ReceptOutMethod.HENREI_SABUN)
                {
                    continue;
                }
                lOutMethod.Add(rom);
            }

            List<ReceptOutMethod> lOutMethodSabun = new List<ReceptOutMethod>();
            lOutMethodSabun.Add(ReceptOutMethod.SABUN);
            lOutMethodSabun.Add(ReceptOutMethod.HENREI_SABUN);

            ReceptElement[] reNonSabun = this.SelectElements(aKanjaList, youshiSet.Kind, lOutMethod);
            ReceptElement[] reSabun = this.SelectElements(aKanjaList, youshiSet.Kind, lOutMethodSabun);

            if (reNonSabun.Length == 0 && reSabun.Length == 0 && youshiSet.KeisanzumiKensuuDensan == 0)
            {
                if (youshiSet.Kind == YoushiKind.SHAHO && DrsIni.Settings.UseReceDNShahoChokusetsu == 1 && FindHokaYoushiHenkouPaperID(YoushiKind.SHAHO).Length > 0)
                {
                    // チェックを行わないで良い
                }
                else if (youshiSet.Kind == YoushiKind.SHAHO_CHOKUSETSU_SEIKYU && DrsIni.Settings.UseReceDNShahoChokusetsu == 1 && FindHokaYoushiHenkouPaperID(YoushiKind.SHAHO_CHOKUSETSU_SEIKYU).Length > 0)
                {
                    // チェックを行わないで良い

                }
                else
                {
                    MessageBox.Show(youshiSet.SetName + ":電算ファイル出力対象の患者が存在しません。");
                    return;
                }
            }
            if (youshiSet.MishoriKensuuDensan > 0)
            {
                DialogResult result = MessageBox.Show(youshiSet.SetName + ":未計算のレセプトが存在します。当該レセプトは電算ファイルに出力されません。", "警告", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation);
                if (result == DialogResult.Cancel)
                {
                    return;
                }
            }

            ReceptElement[] kami = this.SelectKamiOnlyElements(reNonSabun);
            if (kami.Length > 0)
            {
                StringBuilder kamiPenum = new StringBuilder();
                for (int i = 0; i < kami.Length; ++i)
                {
                    kamiPenum.AppendLine().Append(kami[i].Pidnum).Append(" ").Append(kami[i].Pname);
                }
                DialogResult result = MessageBox.Show(youshiSet.SetName + ":次の患者は紙レセプトとして計算済みなので電算出力されません。電算で請求する場合には計算しなおして下さい。" + Environment.NewLine + kamiPenum.ToString(), "警告", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation);
                if (result == DialogResult.Cancel)
                {
                    return;
                }
            }

            if (reSabun.Length > 0 && youshiSet.KeisanzumiKensuuDensan != 0)
            {
                StringBuilder sabun = new StringBuilder();
                for (int i = 0; i < reSabun.Length; ++i)
                {
                    sabun.AppendLine().Append(reSabun[i].Pidnum).Append(" ").Append(reSabun[i].Pname);
                }
                DialogResult result = MessageBox.Show(youshiSet.SetName + ":次の差分請求の患者が選択されていますが、レセプト種類欄で" + youshiSet.SetName + "のレセプトが選択されています。このまま電算レセプト出力すると、差分請求レセプトが全件レセプトに含まれて出力されます。差分請求レセプトのみを出力したい場合は、" + youshiSet.SetName + "のチェックを外してください。" + Environment.NewLine + sabun.ToString(), "警告", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation);
                if (result == DialogResult.Cancel)
                {
                    return;
                }
            }

            // 特定健診
            if (youshiSet.Kind == YoushiKind.TOKUTEI_KENSHIN)
            {
                MessageBox.Show("このバージョンでは特定健診XMLファイルを出力することができません。特定健診XMLファイルの出力は、レセプト電算化出力を使ってください。");
                return;
            }

            // 出産育児は出力しない
            if (youshiSet.Kind == YoushiKind.SHUSSAN_IKUJI)
            {
                MessageBox.Show(youshiSet.SetName + "の電算ファイル出力には、現在対応していません。他のプログラムを使用して出力してください。");
                return;
            }

#if !K5
            CheckSelectedPerson(reNonSabun, youshiSet.Kind, this.SeikyuNengetsu);
#endif

            if (!CheckNotSelectedPerson(youshiSet, this.SeikyuNengetsu))
            {
                return;
            }

            FormOutRecdn fo;
            if (reNonSabun.Length > 0 || youshiSet.KeisanzumiKensuuDensan != 0)
            {
                if (youshiSet.Kind == YoushiKind.KAIGO)
                {
                    List<DRSTsuki> aTsuki = new List<DRSTsuki>();
                    foreach (ReceptElement re in youshiSet.Recepts)
                    {
                        if (!aTsuki.Contains(re.ShinryoTsuki))
                        {
                            aTsuki.Add(re.ShinryoTsuki);
                        }
                    }
                    foreach (ReceptElement re in reNonSabun)
                    {
                        if (!aTsuki.Contains(re.ShinryoTsuki))
                        {
                            aTsuki.Add(re.ShinryoTsuki);
                        }
                    }
                    fo = new FormOutRecdn(aTsuki, this.SeikyuNengetsu.NextMonth(), null, youshiSet.Kind, null, false);
                    fo.SetParentForm(this.mainWindow);
                    fo.ShowDialog();
                    fo.Dispose();
                }
                else
                {
                    fo = new FormOutRecdn(null, this.SeikyuNengetsu.NextMonth(), null, youshiSet.Kind, null, false);
                    fo.SetParentForm(this.mainWindow);
                    fo.ShowDialog();
                    fo.Dispose();
                }
            }
            if (reSabun.Length > 0 && youshiSet.KeisanzumiKensuuDensan == 0)
            {
                FormOutRecdn fosabun = new FormOutRecdn(null, this.SeikyuNengetsu.NextMonth(), reSabun, youshiSet.Kind, null, true);
                fosabun.SetParentForm(this.mainWindow);
                fosabun.ShowDialog();
                fosabun.Dispose();
            }
        }

        public bool CheckNotSelectedPerson(YoushiSet yset, DRSTsuki seikyuTsuki)
        {
            StringBuilder sb = new StringBuilder();
            if (yset.Kind != YoushiKind.KAIGO)
            {
                IEnumerable<ReceptElement> kobetuNotSelected = this.ucKanjaKobetu.GetKanjaListNotSelected();

                foreach (ReceptElement re in kobetuNotSelected)
                {
                    if (re.KeisanzumiDensan && re.Kind == yset.Kind && re.SeikyuTsuki == seikyuTsuki)
                    {
                        if (re.Method == ReceptOutMethod.TSUKI_OKURE
                            || re.Method == ReceptOutMethod.TOUGETSU
                            || re.Method == ReceptOutMethod.SABUN
                            || re.Method == ReceptOutMethod.HENREI
                            || re.Method == ReceptOutMethod.HENREI_SABUN
                            )
                        {
                            sb.AppendLine().Append(re.Pidnum).Append(" ").Append(re.Pname);
                        }
                    }
                }
            }
            else
            {
                IEnumerable<ReceptElement> kobetuSelected = this.ucKanjaKobetu.GetKanjaList(true);
                IEnumerable<ReceptElement> kobetuNotSelected = this.ucKanjaKobetu.GetKanjaListNotSelected();

                List<DRSTsuki> aTsuki = new List<DRSTsuki>();
                if (yset.KeisanzumiKensuuDensan != 0)
                {
                    aTsuki.Add(yset.Recepts[0].ShinryoTsuki);
                }
                foreach (ReceptElement re in kobetuSelected)
                {
                    if (re.SeikyuTsuki != seikyuTsuki)
                    {
                        continue;
                    }
                    if (re.KeisanzumiDensan && re.Kind == yset.Kind)
                    {
                        if (re.Method == ReceptOutMethod.TSUKI_OKURE || re.Method == ReceptOutMethod.TOUGETSU)
                        {
                            if (!aTsuki.Contains(re.ShinryoTsuki))
                            {
                                aTsuki.Add(re.ShinryoTsuki);
                            }
                        }
                    }
                }


                foreach (ReceptElement re in kobetuNotSelected)
                {
                    if (re.SeikyuTsuki != seikyuTsuki)
                    {
                        continue;
                    }
                    if (re.KeisanzumiDensan && re.Kind == yset.Kind)
                    {
                        if (re.Method == ReceptOutMethod.TSUKI_OKURE || re.Method == ReceptOutMethod.TOUGETSU)
                        {
                            if (aTsuki.Contains(re.ShinryoTsuki))
                            {
                                sb.AppendLine().Append(re.ShinryoTsuki.StrSeireki).Append(" ").Append(re.Pidnum).Append(" ").Append(re.Pname);
                            }
                        }
                    }
                }
            }

            if (sb.Length > 0)
            {
                MessageBox.Show(Funcs.GetKindName(yset.Kind) + "のレセプトが選択されていますが、当月分・月遅れ・返戻再請求で選択されていない患者が存在します。選択して再度「電算ファイル書き込み」ボタンを押してください。" + sb.ToString());
                return false;
            }
            return true;
        }

        private void CheckSelectedPerson(ReceptElement[] aPerson, YoushiKind kind, DRSTsuki seikyuTsuki)
        {
            bool bMsgShow = false;
            StringBuilder sb = new StringBuilder();
            foreach (ReceptElement re in aPerson)
            {
                if (re.Kind == kind && re.SeikyuTsuki != seikyuTsuki && re.KeisanzumiDensan)
                {
                    sb.AppendLine().Append(re.Pidnum).Append(" ").Append(re.Pname);
                    bMsgShow = true;
                }
            }
            if (bMsgShow)
            {
                MessageBox.Show("請求年月が異なるため、電算出力されません。請求年月を変更してから出力してください。" + sb.ToString());
            }
        }

        private void btnFDMO_Click(object sender, EventArgs e)
        {
            Funcs.WriteDrsDiag(DRSDIAG.BTN_FD_MO_START);
            if (this.mode == Mode.FDMO)
            {
                OutFDMO();
            }
            else if (this.mode == Mode.KAMI)
            {
                StartCalc(true);
            }
            Funcs.WriteDrsDiag(DRSDIAG.BTN_FD_MO_END);
        }

        public void ClearShiwake()
        {
            Funcs.WriteDrsDiag(DRSDIAG.BTN_FD_MO_END);
            if (MessageBox.Show("レセプト集計結果を削除します。もう一度レセプト計算する場合は、請求年月を指定して「OK」ボタンを押す必要があります。よろしいですか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }
            this.InitRows();
            this.SetLastShiwakeStr("");
            this.EnableControls(false);
            Funcs.WriteDrsDiag(DRSDIAG.BTN_SHIWAKE_CLEAR_END);
        }

        private void btnShiwake_Click(object sender, EventArgs e)
        {
            Funcs.WriteDrsDiag(DRSDIAG.BTN_SHIWAKE_START);
            Shiwake();
            Funcs.WriteDrsDiag(DRSDIAG.BTN_SHIWAKE_END);
        }

        private void btnClear_Click(object sender, EventArgs e)
        {
            this.ClearShiwake();
        }

        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            Funcs.WriteDrsDiag(DRSDIAG.BTN_ALL_SELECT);
            // すべて選択
            for (int i = 0; i < dgvInput.Rows.Count; ++i)
            {
                dgvInput[COL_YOUSHI_SELECT, i].Value = true;
            }
        }

        public void SetInsatsuJouken(InsatsuJouken ij)
        {
            this.ij = ij;
            this.cbKarirece.Checked = ij.bKarirece;
        }
        public void SetHokenTxtOut(bool bOutHokenTxt)
        {
            this.bOutHokenTxt = bOutHokenTxt;
        }
        public void SetNdxIsSoukatu(bool bNdxIsSoukatu)
        {
            this.bNdxIsSoukatu = bNdxIsSoukatu;
        }
        public void SetNdxIsSeikyusyo(bool bNdxIsSeikyusyo)
        {
            this.bNdxIsSeikyusyo = bNdxIsSeikyusyo;
        }
        public void SetNdxIsKanjaShitei(bool bNdxIsKanjaShitei)
        {
            this.bNdxIsKanjaShitei = bNdxIsKanjaShitei;
        }

        private void dgvInput_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (e.ColumnIndex == COL_YOUSHI_SELECT && e.RowIndex >= 0)
            {
                bool bSelect = (bool)dgvInput[COL_YOUSHI_SELECT, e.RowIndex].Value;
                if (this.mode == Mode.FDMO && !bYoushiShiteiMode)
                {
                    YoushiSet yset = (YoushiSet)dgvInput.Rows[e.RowIndex].Tag;
                    ucKanjaKobetu.CheckByYoushiKind(yset.Kind, bSelect);
                }
            }
        }

        private void dgvInput_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.ColumnIndex == COL_YOUSHI_SELECT && e.RowIndex >= 0)
            {
                dgvInput.EndEdit();
            }
        }

        public void SetFormSeikyuMitei(FormSeikyuMitei fsm)
        {
            this.fsm = fsm;
            this.ucKanjaKobetu.fsm = fsm;
        }

        private void btnDeselectAll_Click(object sender, EventArgs e)
        {
            Funcs.WriteDrsDiag(DRSDIAG.BTN_ALL_UNSELECT);
            // すべて非選択
            for (int i = 0; i < dgvInput.Rows.Count; ++i)
            {
                dgvInput[COL_YOUSHI_SELECT, i].Value = false;
            }
        }


        private bool SetCurrentMonth()
        {
            if (SeikyuNengetsu != DRSTsuki.MITEI_TSUKI)
            {
                PaperNameTable.DefaultTsuki = SeikyuNengetsu;
                ucKanjaKobetu.SetKeisanTsuki(SeikyuNengetsu);
                return true;
            }
            return false;
        }

        private void tbYear_TextChanged(object sender, EventArgs e)
        {
            SetCurrentMonth();
        }

        private void tbMonth_TextChanged(object sender, EventArgs e)
        {
            SetCurrentMonth();
        }

        private void tbYear_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                this.tbMonth.Select();
            }
        }

        private void tbMonth_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                this.btnShiwake.Select();
            }
        }

        bool bYoushiShiteiMode = false;
        public void SetYoushiShiteiMode(bool bYoushiShitei)
        {
            this.bYoushiShiteiMode = bYoushiShitei;
            ViewAll();

            foreach (DataGridViewRow dvr in this.dgvInput.Rows)
            {
                dvr.Cells[COL_YOUSHI_SELECT].Value = true;
            }
        }

        bool bSkipRecept = false;
        public void SetSkipReceptMode(bool bSkipRecept)
        {
            this.bSkipRecept = bSkipRecept;
        }





        private void cbKarirece_CheckedChanged(object sender, EventArgs e)
        {
            if (this.cbKarirece.Checked)
            {
                Funcs.WriteDrsDiag(DRSDIAG.CHECK_KARI_ON);
            }
            else
            {
                Funcs.WriteDrsDiag(DRSDIAG.CHECK_KARI_OFF);
            }
            this.cbKarirece.Font = new Font(this.cbKarirece.Font.FontFamily, this.cbKarirece.Font.Size, cbKarirece.Checked ? FontStyle.Bold : FontStyle.Regular);
            this.ij.bKarirece = this.cbKarirece.Checked;
            GetuMain.IJ.bKarirece = this.cbKarirece.Checked;
            ttKarirece.SetToolTip(this.cbKarirece, "チェックを付けると、仮レセプトを出力します。\n仮レセプトには、院外処方せんの薬剤が出力されます。\n仮レセプトでは請求できません。");
            DrsIni.Settings.SetTitle();
        }

        private void btnJyoukenShitei_Click(object sender, EventArgs e)
        {
            Funcs.WriteDrsDiag(DRSDIAG.CONDITION_SELECT_START);
            FormJoukenShitei fjs = new FormJoukenShitei(SeikyuNengetsu.YYYYMM, jouken);
            fjs.ShowDialog();
            jouken = fjs.Jouken;
            fjs.Dispose();
            Funcs.WriteDrsDiag(DRSDIAG.CONDITION_SELECT_END);
        }

        /// <summary>
        /// 様式14出力指示
        /// </summary>
        private void btnHoumonOut_Click(object sender, EventArgs e)
        {
            Funcs.WriteDrsDiag(DRSDIAG.YOUSHIKI14_OUT_START);
            IEnumerable<YoushiSet> aPaperSout = GetPaperList2();
            YoushiItem[] aYoushiItem = GetPaperList3();
            IEnumerable<ReceptElement> aKanjaList = this.ucKanjaKobetu.GetKanjaList(true);

            HoumonShinryoLib.Main hs = new HoumonShinryoLib.Main();
            hs.UseExcel = this.b14Excel;
            hs.PrinterName = DrsIni.Settings.WinAPIPrinterName;

            if (this.b14Excel)
            {
                FormWaitProgress.Show(this.mainWindow);
            }

            int count = 0;
            foreach (YoushiSet yset in aPaperSout)
            {
                if (yset.Kind != YoushiKind.KOKUHO_KOUKI
                    && yset.Kind != YoushiKind.SHAHO)
                {
                    continue;
                }
                bool bKokuho = yset.Kind == YoushiKind.KOKUHO_KOUKI
                    || yset.Kind == YoushiKind.KOKUHO_KOUKI_DPC;
                foreach (ReceptElement re in yset.Recepts)
                {
                    if (this.b14Excel)
                    {
                        FormWaitProgress.SetMessage("様式14出力中\n\n患者番号：" + re.Pidnum);
                    }
                    bool bFind = false;
                    foreach (YoushiItem yi in aYoushiItem)
                    {
                        if (yi.Kind != YoushiKind.KOKUHO_KOUKI
                            && yi.Kind != YoushiKind.SHAHO)
                        {
                            continue;
                        }

                        if (yi.Kind != yset.Kind && yi.CheckPidnum(re.Pidnum))
                        {
                            int startDay;
                            int endDay;
                            Funcs.GetHokenKaishibi(re.Pidnum, re.ShinryoTsuki, bKokuho, out startDay, out endDay);

                            count += hs.OutputHoumonShinryoKirokushoWithDate(re.Pidnum, SeikyuNengetsu.YYYYMM, startDay, endDay);
                            bFind = true;
                            break;
                        }
                    }
                    if (!bFind)
                    {
                        count += hs.OutputHoumonShinryoKirokusho(re.Pidnum, SeikyuNengetsu.YYYYMM);
                    }
                }
            }

            foreach (ReceptElement kobetu in aKanjaList)
            {
                if (this.b14Excel)
                {
                    FormWaitProgress.SetMessage("様式14出力中\n\n患者番号：" + kobetu.Pidnum);
                }
                count += hs.OutputHoumonShinryoKirokusho(kobetu.Pidnum, kobetu.ShinryoTsuki.YYYYMM);
            }

            if (this.b14Excel)
            {
                FormWaitProgress.Stop();
            }

            if (count == 0)
            {
                MessageBox.Show("印刷対象の患者が存在しません。");
            }
            Funcs.WriteDrsDiag(DRSDIAG.YOUSHIKI14_OUT_END);
        }

        public void SetWidth(int tabSize)
        {
            if (this.CreateGraphics().DpiX == 120)
            {
                this.Width = tabSize - 18 + 240;
            }
            else
            {
                this.Width = tabSize - 18;
            }
            this.ucKanjaKobetu.SetKobetuWidth();
        }

        public bool YoushiCheckFlag
        {
            get
            {
                return bYoushiCheckFlag;
            }
            set
            {
                this.bYoushiCheckFlag = value;
            }
        }

        private void ucKanjaKobetu_Load(object sender, EventArgs e)
        {

        }

        private void cbSaihakkou_CheckedChanged(object sender, EventArgs e)
        {
            if (this.cbSaihakkou.Checked)
            {
                Funcs.WriteDrsDiag(DRSDIAG.CHECK_REPRINT_ON);
            }
            else
            {
                Funcs.WriteDrsDiag(DRSDIAG.CHECK_REPRINT_OFF);
            }
        }

        public bool Is14OutExcel
        {
            get
            {
                return b14Excel;
            }
            set
            {
                this.b14Excel = value;
            }
        }
        bool b14Excel = false;

        #region 用紙仕分けで作る保管場所
        static List<YoushiItem> aYoushiItem = new List<YoushiItem>();
        static List<YoushiSet> aYoushiSet = new List<YoushiSet>();


        bool bAfterShiwake = false;

        public static readonly String PersonListFileName = "plist.txt";

        #endregion

        #region 集計後のデータ
        bool bYoushiCheckFlag = false;  // 請求状況確認で確認を行ったか
        #endregion

        FormSeikyuMitei fsm = null;
    }
}
