/*
 * Runs the main month-end window: it restores saved window state, picks a target month from
 * today's date, and wires two list controls (one per claim-file tab) plus claim-form and
 * patient-bill panels to that month. Most menu commands act on validList, whichever list tab was
 * last selected, so switching tabs changes what each command targets. Print mode, debug output and
 * script menus come from DrsIni.Settings, and changes are written back there. Returned-claim files
 * are imported and deleted through the wrapper from Funcs.GetRecdnNetWrapper, partly by
 * reflection. On closing, the window position is saved and the database is compacted behind a wait
 * dialog.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace GetuGamen.Forms
{

   public partial class GetuMain : Form
   {

      /// <summary>
      /// Tab indexes match the order the pages are added in the designer; removing a later tab in
      /// the constructor does not shift these first three.
      /// </summary>
      private const int TABIDX_FDMO = 0;
      private const int TABIDX_KAMI = 2;
      private const int TABIDX_HENREI = 1;
      private const int TABIDX_SHINRYOSEIKYU = 3;
      private const int TABIDX_KANJASEIKYU = 4;

      /// <summary>
      /// Print conditions shared by every instance; only miJouken_Click replaces them, then pushes
      /// them to both lists.
      /// </summary>
      private static InsatsuJouken _ij = new InsatsuJouken();
      /// <summary>
      /// Mirrors the last EnableControls value so tab switching can decide whether the FDMO menu
      /// item is shown.
      /// </summary>
      private bool bAfterShiwake = false;
      /// <summary>
      /// True for the whole constructor so that setting print menu checks there does not pop up the
      /// tab reminder in OutShuukeisakiMsg.
      /// </summary>
      private bool bInitializing;
      /// <summary>
      /// Target month fixed at start-up: the current month, or the previous one while the day is 10
      /// or less.
      /// </summary>
      private DRSTsuki tukiNow;
      /// <summary>
      /// List control that menu commands act on; starts as ucFDMO and follows the FDMO and paper
      /// tabs.
      /// </summary>
      private UCYoushiList validList;

      public static InsatsuJouken IJ
      {
         get
         {
            return _ij;
         }
         private set
         {
            _ij = value;
         }
      }

      /// <summary>
      /// Appends a timestamped line to a log file in the current directory, but only when DbgOut is
      /// non-zero; the writer is opened and closed on each call.
      /// </summary>
      public static void LogOut(string line)
      {
         if (DrsIni.Settings.DbgOut == 0) return;

         System.IO.StreamWriter w = new System.IO.StreamWriter(
            @"GetuGamenDbg.log", true);
         w.WriteLine(DateTime.Now.ToString() + " " + line);
         w.Close();
      }
      public GetuMain(string[] args)
      {
         LogOut("GetuGamen.exe start");
         // メイン月末計算トップ画面

         bInitializing = true;

         InitializeComponent();

         LogOut("GetuMain() 1");

         // WindowPos is written by GetuMain_FormClosing as "X Y W H"; for example "100 50 800 600"
         // places the window at 100,50 sized 800x600.
         if (DrsIni.Settings.WindowPos != "")
         {
            string[] ss = DrsIni.Settings.WindowPos.Split(new char[] { ' ' });
            if (ss.Length >= 4)
            {
               Point pos = new Point(int.Parse(ss[0]), int.Parse(ss[1]));
               // A position outside 0..4999 on either axis is ignored and the default start
               // position is kept.
               if (pos.X >= 0 && pos.X < 5000 && pos.Y >= 0 && pos.Y < 5000)
               {
                  StartPosition = FormStartPosition.Manual;
                  Location = new Point(int.Parse(ss[0]), int.Parse(ss[1]));
                  Size = new Size(int.Parse(ss[2]), int.Parse(ss[3]));
               }
            }
         }

         LogOut("GetuMain() 2");

         // Each list gets the form, its mode and then Init, in that order, before the first is
         // used.
         ucFDMO.SetMainWindow(this);

         LogOut("GetuMain() 3");

         ucFDMO.SetMode(UCYoushiList.Mode.FDMO);

         LogOut("GetuMain() 4");

         ucFDMO.Init();

         LogOut("GetuMain() 5");

         ucKami.SetMainWindow(this);

         LogOut("GetuMain() 6");

         ucKami.SetMode(UCYoushiList.Mode.KAMI);

         LogOut("GetuMain() 7");

         ucKami.Init();

         LogOut("GetuMain() 8");

         // Must be set before NotExistPastKhms below, which reads validList.SeikyuNengetsu.
         validList = ucFDMO;
         DateTime kokon = DateTime.Now;

         tukiNow = new DRSTsuki(kokon.Year, kokon.Month);
         // On the 10th the target is still last month; from the 11th it is this month.
         if (kokon.Day <= 10)
            tukiNow = tukiNow.PrevMonth();

         LogOut("GetuMain() 9");

         // The patient bill range covers the whole target month, from day 1 to the last day given
         // by DaysInMonth.
         ucKanjyaSeikyusho.Start = new DateTime?(new DateTime(tukiNow.Year, tukiNow.Month, 1));
         ucKanjyaSeikyusho.End = new DateTime?(new DateTime(tukiNow.Year, tukiNow.Month, DateTime.DaysInMonth(tukiNow.Year, tukiNow.Month)));
         ucKanjyaSeikyusho.SetGetuMain(this);

         LogOut("GetuMain() 10");

         ucSoukatsu.Init(this, tukiNow.Year, tukiNow.Month);

         LogOut("GetuMain() 11");

         // The claim-form tab asks for the billing month, which is one month after the target
         // month.
         tbYearSoukatu.Text = tukiNow.NextMonth().Year.ToString();

         LogOut("GetuMain() 12");

         tbMonthSoukatu.Text = tukiNow.NextMonth().Month.ToString();

         LogOut("GetuMain() 13");

         LogOut("GetuMain() 14");

         // The notice is skipped for good when no past intermediate files exist, since there is
         // nothing to compare against; otherwise the user can tick the dialog to stop it.
         if (Funcs.UseSeikyuNextMonth && DrsIni.Settings.NoShowSeikyuMsg == 0)
         {
            if (NotExistPastKhms())
            {
               DrsIni.Settings.NoShowSeikyuMsg = 1;
            }
            else
            {
               // The example months are built from tukiNow so the text matches the months the user
               // is working with.
               string msg = string.Format("このバージョンの月末計算プログラムから、「請求年月」の考え方を変えました。" +
                  "{0}年{1}月10日までに提出するレセプトの「請求年月」は{0}年{1}月、です。", tukiNow.NextMonth().Year, tukiNow.NextMonth().Month);
               string rei1 = string.Format(
                  "\n\n例1）{0}年{1}月診療分を{2}年{3}月5日に提出する場合、そのレセプトの請求年月は{2}年{3}月、です。", tukiNow.Year, tukiNow.Month, tukiNow.NextMonth().Year, tukiNow.NextMonth().Month);
               msg = msg + rei1 + string.Format(
                  "\n\n例2）{0}年{1}月診療分を返戻され、それを{2}年{3}月診療分と一緒に{4}年{5}月5日に再度提出する場合、返戻再請求レセプトの請求年月は{4}年{5}月、" +
                  "です。", tukiNow.PrevMonth().Year, tukiNow.PrevMonth().Month, tukiNow.Year, tukiNow.Month, tukiNow.NextMonth().Year, tukiNow.NextMonth().Month);
               FormSeikyuChangeMsg fm = new FormSeikyuChangeMsg(msg);
               fm.ShowDialog();
               if (fm.IsChecked())
               {
                  DrsIni.Settings.NoShowSeikyuMsg = 1;
               }
               fm.Dispose();
            }
         }
         LogOut("GetuMain() 14");

         // Second notice uses the same rule: suppressed when no past files exist, or once the user
         // ticks the dialog.
         if (DrsIni.Settings.NoShowSeikyuMsg2 == 0)
         {
            if (NotExistPastKhms())
            {
               DrsIni.Settings.NoShowSeikyuMsg2 = 1;
            }
            else
            {
               string msg2 =
                  @"このバージョンの月末計算プログラムから、「レセ電」「紙レセプト」タブでは計算対象年月ではなく請求年月を入力するように変更になりました。" + Environment.NewLine +
                  "また、「診療報酬請求書」タブで入力する請求年月が他のタブとずれていたのを変更しました。";
               FormSeikyuChangeMsg fm2 = new FormSeikyuChangeMsg(msg2);
               fm2.ShowDialog();
               if (fm2.IsChecked())
               {
                  DrsIni.Settings.NoShowSeikyuMsg2 = 1;
               }
               fm2.Dispose();
            }
         }

         LogOut("GetuMain() 15");

         // A value of -1 means the setting is absent; Yes stores 1, No stores 0, and Cancel leaves
         // -1 so the prompt returns next start.
         if (DrsIni.Settings.UseKaigo == 1 && DrsIni.Settings.KaigoRecednGetuGamen == -1)
         {
            string kaigoMsg = "drs.iniの[getu]KaigoRecednGetuGamen=1の設定が無いので、新月末計算プログラムでは、電算ファイルの作成ができません。設定を変更しますか？" +
               "\r\n設定を変更した場合、従来の介護用電算ファイル作成プログラムでは使用できなくなります。" +
               "\r\n設定を変更せず、このメッセージを再表示しない場合は、いいえを選んで下さい。" +
               "\r\n設定を変更せず、このメッセージを再表示する場合は、キャンセルを選んで下さい。";
            DialogResult drs = MessageBox.Show(kaigoMsg, "警告", MessageBoxButtons.YesNoCancel);
            if (drs == DialogResult.Yes)
            {
               DrsIni.Settings.KaigoRecednGetuGamen = 1;
            }
            if (drs == DialogResult.No)
            {
               DrsIni.Settings.KaigoRecednGetuGamen = 0;
            }
         }
         LogOut("GetuMain() 16");

         DrsIni.Settings.MainForm = this;
         DrsIni.Settings.SetTitle();

         LogOut("GetuMain() 17");

         // PDF output wins over the print flag; setting a check here fires the matching
         // CheckedChanged handler, which makes the other two items unchecked.
         if (DrsIni.Settings.OutputPrintJobToPDF == 1)
         {
            this.miPDFPrint.Checked = true;
         }
         else if (DrsIni.Settings.PrintRecept == 0)
         {
            this.miDisablePrint.Checked = true;
         }
         else if (DrsIni.Settings.PrintRecept == 1)
         {
            this.miEnablePrint.Checked = true;
         }
         LogOut("GetuMain() 18");

         // Command-line switches override the stored mode: an argument starting with /Z turns
         // printing on, one starting with /P switches to file output; if both appear, /P is
         // applied last.
         foreach (string arg in args)
         {
            if (arg.StartsWith("/Z"))
            {
               this.miEnablePrint.Checked = true;
            }
            if (arg.StartsWith("/P"))
            {
               this.miDisablePrint.Checked = true;
            }
         }

         LogOut("GetuMain() 19");

         // Each script entry is comma-separated: display name, wait flag, then the command; for
         // example "Backup,1,backup.bat" adds a "Backup" item that waits for the command to end.
         if (DrsIni.Settings.Scripts.Count != 0)
         {
            ToolStripMenuItem tsi = new ToolStripMenuItem(DrsIni.Settings.ScriptMenu);
            for (int i = 0; i < DrsIni.Settings.Scripts.Count; i++)
            {
               string[] fields = DrsIni.Settings.Scripts[i].Split(new char[] { ',' });
               string displayName = fields[0];
               ToolStripMenuItem tsiTmp = new ToolStripMenuItem(displayName);
               tsiTmp.Click += new EventHandler(tsi_Click);
               tsiTmp.Tag = fields;
               tsi.DropDownItems.Add(tsiTmp);
            }

            menuStrip1.Items.Add(tsi);
         }

         LogOut("GetuMain() 20");

         this.tabMain.SuspendLayout();

         LogOut("GetuMain() 21");

         // Only one of the two claim-form tabs is kept, depending on UseSoukatuCustomize.
         if (DrsIni.Settings.UseSoukatuCustomize != 0)
         {
            this.tabMain.TabPages.Remove(this.tabSoukatu);
            if (Funcs.UseSeikyuNextMonth)
            {
               // Label text depends on whether billing uses next month's date; both forms are
               // built from tukiNow.
               labelSoukatuTaisho.Text = string.Format("({0}年{1}月診療分と月送り分) {2}年{3}月10日までに提出するレセプトを計算する場合には、{4}年{5}月と指定してください。",
                  tukiNow.Year, tukiNow.Month, tukiNow.NextMonth().Year, tukiNow.NextMonth().Month, tukiNow.NextMonth().Year, tukiNow.NextMonth().Month);
            }
            else
            {
               labelSoukatuTaisho.Text = string.Format("{0}年{1}月10日までに提出するレセプトについて請求する場合には、{2}年{3}月と指定してください。",
                  tukiNow.NextMonth().Year, tukiNow.NextMonth().Month, tukiNow.Year, tukiNow.Month);
            }
         }
         else
         {
            this.tabMain.TabPages.Remove(this.tabSoukatuCustomize);
         }

         LogOut("GetuMain() 22");

         this.tabMain.ResumeLayout();

         LogOut("GetuMain() 23");

         // The menu entry for the returned-claim file is hidden; the returned-claim tab is used
         // instead.
         this.tsHenrei.Visible = false;
         this.tbHenrei.Text = DrsIni.Settings.HenreiFilePath;

         // In this mode the patient bill tab is removed and both claim-form tabs are relabelled.
         if (DrsIni.Settings.YAKKYOKU == 1)
         {
            this.tabMain.Controls.Remove(tabNyuinSeikyu);

            this.tabSoukatu.Text = "調剤報酬請求書";
            this.tabSoukatuCustomize.Text = "調剤報酬請求書";
         }

         LogOut("GetuMain() 24");

         this.bInitializing = false;

         LogOut("GetuMain() 25");

      }

      /// <summary>
      /// 過去のレセプト電算中間ファイルが存在しない場合に true を返す
      /// </summary>
      public bool NotExistPastKhms()
      {
         // A return of 0 from OpenDB is treated as the file being found: it is closed and false is
         // returned.
         PantbObject pnt = new PantbObject();
         if (pnt.OpenDB("khms.dbf", "") == 0)
         {
            pnt.CloseDB();
            return false;
         }

         // Checks the billing month and the two months before it; the name uses two-digit year and
         // month, so year 2031 month 1 gives khms3101.dbf.
         DRSTsuki getu = validList.SeikyuNengetsu;
         const int prevTorokuIchiMonth = 3;
         for (int i = 0; i < prevTorokuIchiMonth; i++)
         {
            string khms = string.Format("khms{0:D2}{1:D2}.dbf", getu.Year % 100, getu.Month);
            if (pnt.OpenDB(khms, "") == 0)
            {
               pnt.CloseDB();
               return false;
            }
            getu = getu.PrevMonth();
         }
         return true;
      }

      /// <summary>
      /// 返戻ファイル読み込み
      /// </summary>
      public void InitHenrei()
      {
         // Both wrapper methods are looked up by name at run time; if either is missing, a message
         // is shown and the grid keeps its old contents.
         DataTable dt = new DataTable();
         RecDnNetWrapper rec = Funcs.GetRecdnNetWrapper();

         Type type = rec.Type;

         System.Reflection.MethodInfo miTmp = type.GetMethod("SetSEMonth");
         if (miTmp != null)
         {
            // The wrapper is told the billing month of the active list before the data is read.
            miTmp.Invoke(rec.Object, new object[] { validList.SeikyuNengetsu.KHHDMonth });
         }
         else
         {
            MessageBox.Show("Recdn2kh.exeのバージョンが古いため、返戻ファイル読み込み機能が使用できません。2011/10/25以降のバージョンを使用してください。");
            return;
         }

         miTmp = type.GetMethod("ReadHenreiDbf");
         if (miTmp != null)
         {
            dt = (DataTable)miTmp.Invoke(rec.Object, new object[] { });
         }
         else
         {
            MessageBox.Show("Recdn2kh.exeのバージョンが古いため、返戻ファイル読み込み機能が使用できません。2011/10/25以降のバージョンを使用してください。");
            return;
         }

         dgvHenrei.DataSource = dt;
         // Column widths assume the returned table has at least seven columns.
         dgvHenrei.Columns[0].Width = 75;
         dgvHenrei.Columns[1].Width = 150;
         dgvHenrei.Columns[6].Width = 200;
      }

      private void tsi_Click(object sender, EventArgs args)
      {
         ToolStripMenuItem tsi = (ToolStripMenuItem)sender;
         string[] fields = (string[])tsi.Tag;

         // The wait flag must parse as an integer; only 1 makes the click block until the started
         // process exits.
         bool wait = int.Parse(fields[1]) == 1;

         Process process = Process.Start(fields[2]);
         if (wait)
         {
            // 終了まで待つ
            process.WaitForExit();
         }

      }

      /// <summary>
      /// Called with true once sorting has produced results; the FDMO item is only enabled while
      /// its tab is selected.
      /// </summary>
      public void EnableControls(bool b)
      {
         this.miStartCalc.Enabled = b;
         if (tabMain.SelectedIndex == TABIDX_FDMO)
            this.miFDMO.Enabled = b;
         this.miKanjaList.Enabled = b;
         this.miKensuuCheck.Enabled = b;
         this.miDelete.Enabled = b;
         this.miCopyBatchList.Enabled = b;
         this.miMitei.Enabled = b;
         this.miKensuuShougou.Enabled = b;
         this.bAfterShiwake = b;
      }

      private void btnCancel_Click(object sender, System.EventArgs e)
      {
         this.Close();
      }

      private void tabMain_SelectedIndexChanged(object sender, System.EventArgs e)
      {
         // The FDMO item shows only on the FDMO tab and after EnableControls(true); selecting the
         // returned-claim tab leaves validList on the previous list and reloads the grid.
         this.miFDMO.Visible = (this.bAfterShiwake && this.tabMain.SelectedIndex == TABIDX_FDMO);
         this.miStartCalc.Text = this.tabMain.SelectedIndex == TABIDX_FDMO ? "レセプト計算" : "レセプト印刷";
         if (this.tabMain.SelectedIndex == TABIDX_FDMO)
         {
            this.validList = ucFDMO;
         }
         if (this.tabMain.SelectedIndex == TABIDX_KAMI)
         {
            this.validList = ucKami;
         }
         if (this.tabMain.SelectedIndex == TABIDX_HENREI)
         {
            InitHenrei();
         }
     }

      private void miEnd_Click(object sender, System.EventArgs e)
      {
         Close();
      }

      private void HelpToolStripMenuItem_Click(object sender, System.EventArgs e)
      {
         // Help is opened modeless with the active list's billing month.
         FormHelp fh = new FormHelp(validList.SeikyuNengetsu);
         fh.Show();
      }

      /// <summary>
      /// 紙レセプトの一覧の高さを広げる
      /// </summary>
      /// <param name="sizeToExtend"></param>
      public void ExtendUCKami(int sizeToExtend)
      {
         ucKami.Size = new System.Drawing.Size(ucKami.Size.Width, ucKami.Size.Height + sizeToExtend);
      }

      private void miPrintConfig_Click(object sender, System.EventArgs e)
      {
         PrintDialog pd = new PrintDialog();
         // PDF mode and normal printing keep separate stored printer names; the current name
         // preselects the dialog and whatever the dialog ends with is saved back.
         if (this.miPDFPrint.Checked)
         {
            if (DrsIni.Settings.PDFPrinterName != "")
            {
               pd.PrinterSettings.PrinterName = DrsIni.Settings.PDFPrinterName;
            }
            pd.ShowDialog();
            DrsIni.Settings.PDFPrinterName = pd.PrinterSettings.PrinterName;
         }
         else
         {
            if (DrsIni.Settings.WinAPIPrinterName != "")
            {
               pd.PrinterSettings.PrinterName = DrsIni.Settings.WinAPIPrinterName;
            }
            pd.ShowDialog();
            DrsIni.Settings.WinAPIPrinterName = pd.PrinterSettings.PrinterName;
         }
         pd.Dispose();
      }

      private void OutShuukeisakiMsg()
      {
         // Suppressed during construction; afterwards tells the user which tab the output will be
         // counted under and which tab to use for the other kind.
         if (this.bInitializing) return;
         bool irecedn = validList == ucFDMO;
         string msg = string.Format(
            @"現在、{0}タブが選択されています。この後、出力したレセプト・請求書には、{1}として集計されます。もし、{2}で請求する場合には、{3}タブを選択してから、レセプト計算を実行してください。",
            irecedn ? "レセ電" : "紙レセプト",
            irecedn ? "レセ電" : "紙レセプト",
            irecedn ? "紙レセプト" : "レセ電",
            irecedn ? "紙レセプト" : "レセ電"
         );
         System.Windows.Forms.MessageBox.Show(msg);
      }

      /// <summary>
      /// The three print items behave like radio buttons: each handler acts only when its item
      /// becomes checked and clears the other two, whose handlers then do nothing.
      /// </summary>
      private void miEnablePrint_CheckedChanged(object sender, System.EventArgs e)
      {
         if (this.miEnablePrint.Checked)
         {
            this.miDisablePrint.Checked = false;
            this.miPDFPrint.Checked = false;
            // Always stores 1 here, because this branch runs only when the item is checked.
            DrsIni.Settings.PrintRecept = this.miEnablePrint.Checked ? 1 : 0;
            DrsIni.Settings.OutputPrintJobToPDF = 0;
            if (this.tabMain.SelectedIndex == TABIDX_FDMO || this.tabMain.SelectedIndex == TABIDX_KAMI)
            {
               OutShuukeisakiMsg();
            }
         }
      }

      private void miDisablePrint_CheckedChanged(object sender, System.EventArgs e)
      {
         if (this.miDisablePrint.Checked)
         {
            this.miEnablePrint.Checked = false;
            this.miPDFPrint.Checked = false;
            // Stores 0, since miEnablePrint was cleared just above.
            DrsIni.Settings.PrintRecept = this.miEnablePrint.Checked ? 1 : 0;
            DrsIni.Settings.OutputPrintJobToPDF = 0;

            // Only the active list is switched to file output for the form-14 data.
            validList.Is14OutExcel = miDisablePrint.Checked;
         }
      }

      private void miPDFPrint_CheckedChanged(object sender, System.EventArgs e)
      {
         if (this.miPDFPrint.Checked)
         {
            this.miDisablePrint.Checked = false;
            this.miEnablePrint.Checked = false;
            // PrintRecept is left unchanged, so the previous print choice is still stored
            // alongside the PDF flag.
            DrsIni.Settings.OutputPrintJobToPDF = 1;
         }
      }

      private void miReadBatchFile_Click(object sender, System.EventArgs e)
      {
         System.Windows.Forms.OpenFileDialog of = new System.Windows.Forms.OpenFileDialog();
         of.Title = "読み込むファイルを指定してください。";
         of.RestoreDirectory = true;
         if (of.ShowDialog() == System.Windows.Forms.DialogResult.OK)
         {
            System.IO.StreamReader sr = new System.IO.StreamReader(of.OpenFile());
            string line;
            string list = "";
            // Each line, the last included, is followed by "\n"; lines A and B give "A\nB\n".
            while ((line = sr.ReadLine()) != null)
            {

               list += line + "\n";
            }
            sr.Close();
            this.validList.ucKanjaKobetu.PopupKanjaBatch(list);
         }
         of.Dispose();
      }

      private void miCopyBatchList_Click(object sender, System.EventArgs e)
      {
         this.validList.ucKanjaKobetu.PastePersonList();
      }


      private void miStartCalc_Click(object sender, System.EventArgs e)
      {
         // These commands all forward to the active list, so the result depends on which tab was
         // last selected.
         this.validList.StartCalc(false);
      }

      private void miClear_Click(object sender, System.EventArgs e)
      {
         this.validList.ClearShiwake();
      }


      private void miFDMO_Click(object sender, System.EventArgs e)
      {
         this.validList.OutFDMO();
      }

      private void miDelete_Click(object sender, System.EventArgs e)
      {
         this.validList.DeleteKeisanKekka();
      }

      private void miSaiShiwake_Click(object sender, System.EventArgs e)
      {
         this.validList.Shiwake();
      }

      private void miKensuuCheck_Click(object sender, System.EventArgs e)
      {
         this.validList.UpdateReceptKensuu();
      }

      private void miKanjaList_Click(object sender, System.EventArgs e)
      {
         this.validList.ViewKanjaList();
      }

      private void tsHenrei_Click(object sender, System.EventArgs e)
      {
         Funcs.GetRecdnNetWrapper().ShowHenreiFile(this.validList.SeikyuNengetsu.KHHDMonth);
      }

      private void miJouken_Click(object sender, EventArgs e)
      {
         // The settings are read back however the dialog was closed, then given to both lists and
         // the title is refreshed.
         FormInsatsuJouken jouken = new FormInsatsuJouken(IJ);
         jouken.ShowDialog();
         IJ = jouken.GetSettings();
         jouken.Dispose();
         ucKami.SetInsatsuJouken(IJ);
         ucFDMO.SetInsatsuJouken(IJ);
         DrsIni.Settings.SetTitle();
      }

      private void miHokenTxt_Click(object sender, EventArgs e)
      {
         // CheckOnClick has already toggled the check when Click fires, so the new state is sent
         // to both lists and the shared calculation log flag.
         ucKami.SetHokenTxtOut(miHokenTxt.Checked);
         ucFDMO.SetHokenTxtOut(miHokenTxt.Checked);
         Funcs.G_ps.OutLog = miHokenTxt.Checked;
      }

      private void 請求月未定レセプト一覧ToolStripMenuItem_Click(object sender, EventArgs e)
      {
         // The form is modeless and registered with the active list so the list can use it later.
         FormSeikyuMitei fm = new FormSeikyuMitei(validList.SeikyuNengetsu);
         fm.Show();
         validList.SetFormSeikyuMitei(fm);

      }

      private void miKensuuShougou_Click(object sender, EventArgs e)
      {
         GetuOption gOpt = new GetuOption();
         // Runs the month-end process in matching mode for the current month method.
         gOpt.ShougouMode = true;

         Funcs.StartGetu(ReceptOutMethod.TOUGETSU, gOpt);
      }

      private void GetuMain_FormClosing(object sender, FormClosingEventArgs e)
      {
         LogOut("GetuMain_FormClosing 1");

         // Saved as "X Y W H", the format the constructor parses.
         string wp = string.Format("{0} {1} {2} {3}", Location.X, Location.Y, Size.Width, Size.Height);
         DrsIni.Settings.WindowPos = wp;

         LogOut("GetuMain_FormClosing 2");

         try
         {
            LogOut("GetuMain_FormClosing 3");
            // The wait dialog is shown before compaction and stopped in finally, so it closes even
            // when compaction throws; a failure is reported but does not cancel closing.
            FormWaitProgress.Show(this);

            LogOut("GetuMain_FormClosing 4");
            FormWaitProgress.SetMessage("データベースの最適化を行なっています。" + Environment.NewLine + "終了までお待ちください。");

            LogOut("GetuMain_FormClosing 5");
            RecDnNetWrapper rec = Funcs.GetRecdnNetWrapper();

            LogOut("GetuMain_FormClosing 6");
            rec.CompactMdb();

            LogOut("GetuMain_FormClosing 7");
         }
         catch (Exception ex)
         {
            LogOut("GetuMain_FormClosing 7_2");
            MessageBox.Show("データベースの最適化に失敗しました。" + Environment.NewLine + ex.Message);
         }
         finally
         {
            LogOut("GetuMain_FormClosing 8");
            FormWaitProgress.Stop();

            LogOut("GetuMain_FormClosing 9");
         }
      }

      private void miMakeFD_Click(object sender, EventArgs e)
      {
         FormMakeFD fm = new FormMakeFD(this, validList.SeikyuNengetsu);
         fm.ShowDialog();
         fm.Dispose();
      }

      private void miViewEachYoushi_Click(object sender, EventArgs e)
      {
         // Only the FDMO list gets this per-form display mode.
         this.ucFDMO.SetYoushiShiteiMode(this.miViewEachYoushi.Checked);
      }

      private void tsSkipRecept_CheckedChanged(object sender, EventArgs e)
      {
         this.validList.SetSkipReceptMode(tsSkipRecept.Checked);
      }

      private void bthHenrei_Click(object sender, EventArgs e)
      {
         Funcs.WriteDrsDiag(123);
         // With an empty box, the file dialog fills it in; if the user cancels, the box stays
         // empty and nothing is imported.
         if (this.tbHenrei.Text == null || this.tbHenrei.Text == "")
         {

            OpenFileDialog openFileDialog1 = new OpenFileDialog();
            openFileDialog1.FileName = "";
            openFileDialog1.Title = "返戻ファイルを開く";


            // The default file filter differs between the two facility types set by YAKKYOKU.
            if (DrsIni.Settings.YAKKYOKU == 1)
            {
               openFileDialog1.Filter = "返戻ファイル (RECEIPTY.HEN, RECEIPTY.SAH)|RECEIPTY.HEN;RECEIPTY.SAH" +
               "|すべてのファイル(*.*)|*.*";
            }
            else
            {
               openFileDialog1.Filter = "返戻ファイル (RECEIPTC.HEN, RECEIPTC.SAH)|RECEIPTC.HEN;RECEIPTC.SAH" +
            "|すべてのファイル(*.*)|*.*";
            }
            // The working directory is saved and restored around the dialog, as OpenFileDialog can
            // change it and other code opens files by relative name.
            string curDir = System.IO.Directory.GetCurrentDirectory();
            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
               this.tbHenrei.Text = openFileDialog1.FileName;
            }
            System.IO.Directory.SetCurrentDirectory(curDir);
            openFileDialog1.Dispose();
         }

         if (this.tbHenrei.Text != null && this.tbHenrei.Text != "")
         {
            // Only names ending in .hen or .sah, in any case, are imported.
            if (this.tbHenrei.Text.EndsWith(".hen", StringComparison.CurrentCultureIgnoreCase) ||
               this.tbHenrei.Text.EndsWith(".sah", StringComparison.CurrentCultureIgnoreCase))
            {

               RecDnNetWrapper rec = Funcs.GetRecdnNetWrapper();

               Type type = rec.Type;

               System.Reflection.MethodInfo miTmp = type.GetMethod("ImportHENFile");
               if (miTmp != null)
               {
                  // Exceptions from the import are discarded; the path is still saved and the grid
                  // reloaded, so the grid shows what was actually stored.
                  try
                  {
                     miTmp.Invoke(rec.Object, new object[] { this.tbHenrei.Text });
                  }
                  catch
                  {
                  }
                  DrsIni.Settings.HenreiFilePath = this.tbHenrei.Text;
                  this.InitHenrei();
               }
               else
               {
                  MessageBox.Show("RecDn2kh.exeのバージョンが古いため、返戻ファイルを読み込むことができません。2011/10/25以降のバージョンを使用してください。");
               }
            }
            else
            {
               System.Windows.Forms.MessageBox.Show("ファイルを読み込めません。.HENファイル又は.SAHファイルを指定してください。"
                  ,"注意");
            }
         }
         Funcs.WriteDrsDiag(124);
      }

      private void btnDelete_Click(object sender, EventArgs e)
      {
         Funcs.WriteDrsDiag(125);
         if (dgvHenrei.SelectedRows.Count == 0)
         {
            MessageBox.Show("削除する行を選択してください。");
            return;
         }

         if (MessageBox.Show("選択した行のデータを削除します。よろしいですか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
         {
            return;
         }

         // SelectedRows holds display positions; when the grid is sorted, the table is copied in
         // that sort order so the positions point at the right rows.
         DataTable henrei = (DataTable)dgvHenrei.DataSource;
         string sortColumn = null;
         SortOrder sortOrder = dgvHenrei.SortOrder;
         if (dgvHenrei.SortedColumn != null)
         {
            sortColumn = dgvHenrei.SortedColumn.Name;
            // For a column named X sorted descending, the sort text is "X DESC".
            string sortCommand = sortColumn + " " + ((sortOrder == SortOrder.Ascending) ? "ASC" : "DESC");
            henrei.DefaultView.Sort = sortCommand;
            henrei = henrei.DefaultView.ToTable();
         }

         System.Collections.Generic.List<int> selectedRows = new System.Collections.Generic.List<int>();
         for (int i = 0; i < dgvHenrei.SelectedRows.Count; i++)
         {
            selectedRows.Add(dgvHenrei.SelectedRows[i].Index);
         }
         // The wrapper receives the row positions in ascending order.
         selectedRows.Sort();

         RecDnNetWrapper rec = Funcs.GetRecdnNetWrapper();

         rec.DeleteHenreiData(henrei, selectedRows.ToArray());

         // The sorted copy is bound back so the grid keeps showing the same order after deletion.
         if (sortColumn != null)
         {
            dgvHenrei.DataSource = henrei;
         }
      }

      private void miNaiyouHyouji_Click(object sender, EventArgs e)
      {
         RecDnNetWrapper rec = Funcs.GetRecdnNetWrapper();
         rec.ShowFDdump();
      }

      private void miErrorCheck_Click(object sender, EventArgs e)
      {
         FormErrorCheck feChk = new FormErrorCheck();
         feChk.ShowDialog();
         feChk.Dispose();
      }

      private void miDeleteKhms_Click(object sender, EventArgs e)
      {
         // Deleting intermediate records is blocked when FileTable reports a client environment.
         if (FileTable.GetInstance().IsClient())
         {
            System.Windows.Forms.MessageBox.Show("クライアント環境ではこの機能は使用できません。");
            return;
         }

         // Uses the start-up target month, not the active list's billing month.
         FormDeleteKhms fmKhms = new FormDeleteKhms(tukiNow);
         fmKhms.Show();
      }

      public void SetNdxIsKobetu(bool b)
      {
         // Both lists get the same flag so either tab sees it on its next run.
         this.ucKami.SetNdxIsKanjaShitei(true);
         this.ucFDMO.SetNdxIsKanjaShitei(true);
      }

      public void SetNdxIsSoukatu(bool b)
      {
         this.ucKami.SetNdxIsSoukatu(true);
         this.ucFDMO.SetNdxIsSoukatu(true);
      }

      public void SetNdxIsSeikyusyo(bool b)
      {
         this.ucKami.SetNdxIsSeikyusyo(true);
         this.ucFDMO.SetNdxIsSeikyusyo(true);
      }

      public bool HokenTxt
      {
         get
         {
            return this.miHokenTxt.Checked;
         }
      }
      private void btnStartSoukh_Click(object sender, EventArgs e)
      {
         int year, month;
         // Both boxes must parse as integers; otherwise the user is asked for year and month and
         // nothing runs.
         if (int.TryParse(tbYearSoukatu.Text, out year) == false ||
            int.TryParse(tbMonthSoukatu.Text, out month) == false)
         {
            MessageBox.Show("請求月に年、月を入力してください。");
            return;
         }
         else
         {
            DRSTsuki tuki = new DRSTsuki(year, month);
            // The entry is the billing month, so the calculated month is one earlier: year 2031
            // month 1 runs month 12 of 2030, used as both start and end.
            tuki = tuki.PrevMonth();
            GetuTmp gTmp = new GetuTmp();
            // The work file is built before the calculation starts, and the index flag is set
            // before StartGetu in claim-form mode.
            gTmp.MakeGetuTmp(tuki, tuki, 0, GetuTmp.HnmainMode.Soukatsu, null);
            Funcs.StartHnmain(this.HokenTxt);

            this.SetNdxIsSoukatu(true);

            GetuOption gOpt = new GetuOption();
            gOpt.HnMainMode = GetuTmp.HnmainMode.Soukatsu;
            gOpt.OutHokenTxt = HokenTxt;

            Funcs.StartGetu(ReceptOutMethod.TOUGETSU, gOpt);
         }
      }

      private void miEnablePrint_Click(object sender, EventArgs e)
      {
         // Clicking only ever checks the item; it is unchecked when another print item is chosen.
         miEnablePrint.Checked = true;
      }

      private void miDisablePrint_Click(object sender, EventArgs e)
      {
         miDisablePrint.Checked = true;
      }

      private void miPDFPrint_Click(object sender, EventArgs e)
      {
         miPDFPrint.Checked = true;
      }

      private void mi14Settings_Click(object sender, EventArgs e)
      {
         HoumonShinryoLib.IMain el = new HoumonShinryoLib.Main();

         el.ShowRegistAddress();

      }

      private void miPrint40_Click(object sender, EventArgs e)
      {
         // YYYYMM of 201604 or later uses the form taking year and month; 201603 and earlier use
         // the form taking only the year.
         if (validList.SeikyuNengetsu.YYYYMM >= 201604)
         {
            FormPrintKouseishinH28 fmKs = new FormPrintKouseishinH28(
                  validList.SeikyuNengetsu.Year, validList.SeikyuNengetsu.Month, this.HokenTxt);
            fmKs.ShowDialog();
            fmKs.Dispose();
         }
         else
         {
            FormPrintKouseishin2 fmKs = new FormPrintKouseishin2(
               validList.SeikyuNengetsu.Year, this.HokenTxt);
            fmKs.ShowDialog();
            fmKs.Dispose();
         }

      }

      private void miDPCData_Click(object sender, EventArgs e)
      {
         var frmDPC = new FormDPCData(this.validList.SeikyuNengetsu, this.HokenTxt);
         frmDPC.ShowDialog();
         frmDPC.Dispose();
      }

      private void GetuMain_Shown(object sender, EventArgs e)
      {
         // Runs once the form is first shown, so the widths reflect the size restored in the
         // constructor.
         ucFDMO.SetWidth(tabFDMO.Width);
         ucKami.SetWidth(tabKami.Width);
      }

      private void miPrint31_Click(object sender, EventArgs e)
      {
         var form = new FormPrintSeishinDayCare(this.validList.SeikyuNengetsu.Year, this.validList.SeikyuNengetsu.Month, this.HokenTxt);
         form.ShowDialog();
         form.Dispose();
      }

      private void miCheckDeleted_Click(object sender, EventArgs e)
      {
         var form = new FormCheckDeleted(this.validList.SeikyuNengetsu);
         form.ShowDialog();
         // If the form reports a deletion, the active list's counts are rebuilt.
         if (form.Deleted)
         {
            this.validList.Shiwake();
         }
         form.Dispose();
      }

      private void dgvHenrei_Sorted(object sender, EventArgs e)
      {
      }

      private void DoUpdateGovMasterDbf()
      {
         try 
         {
            string exePath = "DRSGovMasterDownloader.exe";
            string processName = "DRSGovMasterDownloader";
            // Looks for a running process by name and starts it minimised only when none is found.
            System.Diagnostics.Process[] processes = System.Diagnostics.Process.GetProcessesByName(processName);
            System.Diagnostics.Process downloaderProcess = null;
            if (processes.Length == 0) 
            {
               // ダウンローダーが起動していない場合は起動する
               downloaderProcess = new System.Diagnostics.Process();
               downloaderProcess.StartInfo.FileName = exePath;
               downloaderProcess.StartInfo.Arguments = "/min";
               downloaderProcess.Start();
            } 
            else 
            {
               downloaderProcess = processes[0];
            }

            if (downloaderProcess != null) 
            {
               // 名前付きパイプに送信
               try 
               {
                  // Connects to a local, write-only named pipe; Connect with no timeout waits
                  // until the server side is available.
                  using (System.IO.Pipes.NamedPipeClientStream pipeClient = new System.IO.Pipes.NamedPipeClientStream(".", "GovMasterDownloaderPipe", System.IO.Pipes.PipeDirection.Out)) 
                  {
                     pipeClient.Connect();
                     string message = "UpdateGovMasterDbf";
                     // The request is sent as UTF-8 bytes with no length prefix or terminator, and
                     // the pipe is closed by the using block.
                     byte[] messageBytes = System.Text.Encoding.UTF8.GetBytes(message);
                     pipeClient.Write(messageBytes, 0, messageBytes.Length);
                  }
               } 
               catch (Exception ex) 
               {
                  // Errors are only written to the console, so the caller carries on whether or
                  // not the request went through.
                  Console.WriteLine("Error interacting with downloader: " + ex.Message);
               }
            } 
            else 
            {
               Console.WriteLine("downloader could not be started.");
            }
         } 
         catch (Exception ex) 
         {
            Console.WriteLine("Error at starting govmaster downloader." + ex.Message);
         }
      }
   }
}
