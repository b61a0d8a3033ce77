namespace GetuGamen.Forms
{
   partial class GetuMain
   {
      private System.ComponentModel.IContainer components = null;

      protected override void Dispose(bool disposing)
      {
         if (disposing && (components != null))
         {
            components.Dispose();
         }
         base.Dispose(disposing);
      }

      private void InitializeComponent()
      {
         this.tabMain = new System.Windows.Forms.TabControl();
         this.tabFDMO = new System.Windows.Forms.TabPage();
         this.ucFDMO = new UCYoushiList();
         this.tabHenrei = new System.Windows.Forms.TabPage();
         this.label1 = new System.Windows.Forms.Label();
         this.label23 = new System.Windows.Forms.Label();
         this.tbHenrei = new System.Windows.Forms.TextBox();
         this.btnDelete = new System.Windows.Forms.Button();
         this.bthHenrei = new System.Windows.Forms.Button();
         this.dgvHenrei = new System.Windows.Forms.DataGridView();
         this.tabKami = new System.Windows.Forms.TabPage();
         this.ucKami = new UCYoushiList();
         this.tabSoukatu = new System.Windows.Forms.TabPage();
         this.ucSoukatsu = new UCSoukatsu();
         this.tabSoukatuCustomize = new System.Windows.Forms.TabPage();
         this.groupBox1 = new System.Windows.Forms.GroupBox();
         this.label3 = new System.Windows.Forms.Label();
         this.btnStartSoukh = new System.Windows.Forms.Button();
         this.label4 = new System.Windows.Forms.Label();
         this.labelSoukatuTaisho = new System.Windows.Forms.Label();
         this.tbYearSoukatu = new System.Windows.Forms.TextBox();
         this.label5 = new System.Windows.Forms.Label();
         this.tbMonthSoukatu = new System.Windows.Forms.TextBox();
         this.tabNyuinSeikyu = new System.Windows.Forms.TabPage();
         this.ucKanjyaSeikyusho = new UCKanjyaSeikyusho();
         this.menuStrip1 = new System.Windows.Forms.MenuStrip();
         this.メニューToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
         this.miStartCalc = new System.Windows.Forms.ToolStripMenuItem();
         this.miFDMO = new System.Windows.Forms.ToolStripMenuItem();
         this.miMakeFD = new System.Windows.Forms.ToolStripMenuItem();
         this.tsHenrei = new System.Windows.Forms.ToolStripMenuItem();
         this.miClear = new System.Windows.Forms.ToolStripMenuItem();
         this.miSaiShiwake = new System.Windows.Forms.ToolStripMenuItem();
         this.miMitei = new System.Windows.Forms.ToolStripMenuItem();
         this.miKanjaList = new System.Windows.Forms.ToolStripMenuItem();
         this.miKensuuShougou = new System.Windows.Forms.ToolStripMenuItem();
         this.miKensuuCheck = new System.Windows.Forms.ToolStripMenuItem();
         this.miDelete = new System.Windows.Forms.ToolStripMenuItem();
         this.miJouken = new System.Windows.Forms.ToolStripMenuItem();
         this.miPrint = new System.Windows.Forms.ToolStripMenuItem();
         this.miEnablePrint = new System.Windows.Forms.ToolStripMenuItem();
         this.miDisablePrint = new System.Windows.Forms.ToolStripMenuItem();
         this.miPDFPrint = new System.Windows.Forms.ToolStripMenuItem();
         this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
         this.miPrintConfig = new System.Windows.Forms.ToolStripMenuItem();
         this.miHokenTxt = new System.Windows.Forms.ToolStripMenuItem();
         this.miViewEachYoushi = new System.Windows.Forms.ToolStripMenuItem();
         this.miReadBatchFile = new System.Windows.Forms.ToolStripMenuItem();
         this.miCopyBatchList = new System.Windows.Forms.ToolStripMenuItem();
         this.tsSkipRecept = new System.Windows.Forms.ToolStripMenuItem();
         this.miNaiyouHyouji = new System.Windows.Forms.ToolStripMenuItem();
         this.miErrorCheck = new System.Windows.Forms.ToolStripMenuItem();
         this.miDeleteKhms = new System.Windows.Forms.ToolStripMenuItem();
         this.miCheckDeleted = new System.Windows.Forms.ToolStripMenuItem();
         this.mi14Settings = new System.Windows.Forms.ToolStripMenuItem();
         this.miPrint31 = new System.Windows.Forms.ToolStripMenuItem();
         this.miPrint40 = new System.Windows.Forms.ToolStripMenuItem();
         this.miDPCData = new System.Windows.Forms.ToolStripMenuItem();
         this.miEnd = new System.Windows.Forms.ToolStripMenuItem();
         this.HelpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
         this.tabMain.SuspendLayout();
         this.tabFDMO.SuspendLayout();
         this.tabHenrei.SuspendLayout();
         ((System.ComponentModel.ISupportInitialize)(this.dgvHenrei)).BeginInit();
         this.tabKami.SuspendLayout();
         this.tabSoukatu.SuspendLayout();
         this.tabSoukatuCustomize.SuspendLayout();
         this.groupBox1.SuspendLayout();
         this.tabNyuinSeikyu.SuspendLayout();
         this.menuStrip1.SuspendLayout();
         this.SuspendLayout();
         // 
         // tabMain
         // 
         this.tabMain.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.tabMain.Controls.Add(this.tabFDMO);
         this.tabMain.Controls.Add(this.tabHenrei);
         this.tabMain.Controls.Add(this.tabKami);
         this.tabMain.Controls.Add(this.tabSoukatu);
         this.tabMain.Controls.Add(this.tabSoukatuCustomize);
         this.tabMain.Controls.Add(this.tabNyuinSeikyu);
         this.tabMain.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.tabMain.Location = new System.Drawing.Point(5, 27);
         this.tabMain.Name = "tabMain";
         this.tabMain.SelectedIndex = 0;
         this.tabMain.Size = new System.Drawing.Size(770, 533);
         this.tabMain.TabIndex = 0;
         this.tabMain.SelectedIndexChanged += new System.EventHandler(this.tabMain_SelectedIndexChanged);
         // 
         // tabFDMO
         // 
         this.tabFDMO.AutoScroll = true;
         this.tabFDMO.Controls.Add(this.ucFDMO);
         this.tabFDMO.Location = new System.Drawing.Point(4, 26);
         this.tabFDMO.Name = "tabFDMO";
         this.tabFDMO.Padding = new System.Windows.Forms.Padding(3);
         this.tabFDMO.Size = new System.Drawing.Size(762, 503);
         this.tabFDMO.TabIndex = 0;
         this.tabFDMO.Text = "レセ電";
         this.tabFDMO.UseVisualStyleBackColor = true;
         // 
         // ucFDMO
         // 
         this.ucFDMO.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.ucFDMO.AutoScroll = true;
         this.ucFDMO.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
         this.ucFDMO.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.ucFDMO.Is14OutExcel = false;
         this.ucFDMO.Location = new System.Drawing.Point(0, 0);
         this.ucFDMO.Margin = new System.Windows.Forms.Padding(4);
         this.ucFDMO.MinimumSize = new System.Drawing.Size(740, 800);
         this.ucFDMO.Name = "ucFDMO";
         this.ucFDMO.Size = new System.Drawing.Size(740, 800);
         this.ucFDMO.TabIndex = 0;
         this.ucFDMO.YoushiCheckFlag = false;
         // 
         // tabHenrei
         // 
         this.tabHenrei.Controls.Add(this.label1);
         this.tabHenrei.Controls.Add(this.label23);
         this.tabHenrei.Controls.Add(this.tbHenrei);
         this.tabHenrei.Controls.Add(this.btnDelete);
         this.tabHenrei.Controls.Add(this.bthHenrei);
         this.tabHenrei.Controls.Add(this.dgvHenrei);
         this.tabHenrei.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.tabHenrei.Location = new System.Drawing.Point(4, 26);
         this.tabHenrei.Name = "tabHenrei";
         this.tabHenrei.Size = new System.Drawing.Size(762, 503);
         this.tabHenrei.TabIndex = 4;
         this.tabHenrei.Text = "返戻ファイル読み込み";
         this.tabHenrei.UseVisualStyleBackColor = true;
         // 
         // label1
         // 
         this.label1.AutoSize = true;
         this.label1.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.label1.Location = new System.Drawing.Point(106, 87);
         this.label1.Name = "label1";
         this.label1.Size = new System.Drawing.Size(473, 16);
         this.label1.TabIndex = 4;
         this.label1.Text = "行を選択して「削除」ボタンを押すと、読み込み済みのデータを削除します。";
         // 
         // label23
         // 
         this.label23.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.label23.Location = new System.Drawing.Point(3, 2);
         this.label23.Name = "label23";
         this.label23.Size = new System.Drawing.Size(702, 48);
         this.label23.TabIndex = 3;
         this.label23.Text = "返戻ファイル(.HENファイル、.SAHファイル)を読み込みます。テキストボックスにファイル名を入力して「読み込み」を押してください。ファイル名を入力しないで「読み込み」ボタンを押すとファイルの場所を指定するダイアログ（ファイルオープンダイアログ）が表示されます。";
         // 
         // tbHenrei
         // 
         this.tbHenrei.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.tbHenrei.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.tbHenrei.Location = new System.Drawing.Point(106, 55);
         this.tbHenrei.Name = "tbHenrei";
         this.tbHenrei.Size = new System.Drawing.Size(653, 23);
         this.tbHenrei.TabIndex = 2;
         // 
         // btnDelete
         // 
         this.btnDelete.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.btnDelete.Location = new System.Drawing.Point(6, 82);
         this.btnDelete.Name = "btnDelete";
         this.btnDelete.Size = new System.Drawing.Size(94, 26);
         this.btnDelete.TabIndex = 1;
         this.btnDelete.Text = "削除";
         this.btnDelete.UseVisualStyleBackColor = true;
         this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
         // 
         // bthHenrei
         // 
         this.bthHenrei.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.bthHenrei.Location = new System.Drawing.Point(6, 53);
         this.bthHenrei.Name = "bthHenrei";
         this.bthHenrei.Size = new System.Drawing.Size(94, 26);
         this.bthHenrei.TabIndex = 1;
         this.bthHenrei.Text = "読み込み";
         this.bthHenrei.UseVisualStyleBackColor = true;
         this.bthHenrei.Click += new System.EventHandler(this.bthHenrei_Click);
         // 
         // dgvHenrei
         // 
         this.dgvHenrei.AllowUserToAddRows = false;
         this.dgvHenrei.AllowUserToDeleteRows = false;
         this.dgvHenrei.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.dgvHenrei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
         this.dgvHenrei.Location = new System.Drawing.Point(6, 112);
         this.dgvHenrei.Name = "dgvHenrei";
         this.dgvHenrei.RowTemplate.Height = 21;
         this.dgvHenrei.Size = new System.Drawing.Size(753, 385);
         this.dgvHenrei.TabIndex = 0;
         this.dgvHenrei.Sorted += new System.EventHandler(this.dgvHenrei_Sorted);
         // 
         // tabKami
         // 
         this.tabKami.AutoScroll = true;
         this.tabKami.Controls.Add(this.ucKami);
         this.tabKami.Location = new System.Drawing.Point(4, 26);
         this.tabKami.Name = "tabKami";
         this.tabKami.Padding = new System.Windows.Forms.Padding(3);
         this.tabKami.Size = new System.Drawing.Size(762, 503);
         this.tabKami.TabIndex = 1;
         this.tabKami.Text = "紙レセプト";
         this.tabKami.UseVisualStyleBackColor = true;
         // 
         // ucKami
         // 
         this.ucKami.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.ucKami.AutoScroll = true;
         this.ucKami.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
         this.ucKami.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.ucKami.Is14OutExcel = false;
         this.ucKami.Location = new System.Drawing.Point(0, 0);
         this.ucKami.Margin = new System.Windows.Forms.Padding(4);
         this.ucKami.MinimumSize = new System.Drawing.Size(740, 800);
         this.ucKami.Name = "ucKami";
         this.ucKami.Size = new System.Drawing.Size(740, 800);
         this.ucKami.TabIndex = 1;
         this.ucKami.YoushiCheckFlag = false;
         // 
         // tabSoukatu
         // 
         this.tabSoukatu.Controls.Add(this.ucSoukatsu);
         this.tabSoukatu.Location = new System.Drawing.Point(4, 26);
         this.tabSoukatu.Name = "tabSoukatu";
         this.tabSoukatu.Padding = new System.Windows.Forms.Padding(3);
         this.tabSoukatu.Size = new System.Drawing.Size(762, 503);
         this.tabSoukatu.TabIndex = 3;
         this.tabSoukatu.Text = "診療報酬請求書";
         this.tabSoukatu.UseVisualStyleBackColor = true;
         // 
         // ucSoukatsu
         // 
         this.ucSoukatsu.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.ucSoukatsu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
         this.ucSoukatsu.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.ucSoukatsu.Location = new System.Drawing.Point(0, 7);
         this.ucSoukatsu.Margin = new System.Windows.Forms.Padding(4);
         this.ucSoukatsu.Name = "ucSoukatsu";
         this.ucSoukatsu.Size = new System.Drawing.Size(758, 496);
         this.ucSoukatsu.TabIndex = 0;
         // 
         // tabSoukatuCustomize
         // 
         this.tabSoukatuCustomize.Controls.Add(this.groupBox1);
         this.tabSoukatuCustomize.Location = new System.Drawing.Point(4, 26);
         this.tabSoukatuCustomize.Name = "tabSoukatuCustomize";
         this.tabSoukatuCustomize.Size = new System.Drawing.Size(762, 503);
         this.tabSoukatuCustomize.TabIndex = 5;
         this.tabSoukatuCustomize.Text = "診療報酬請求書";
         this.tabSoukatuCustomize.UseVisualStyleBackColor = true;
         // 
         // groupBox1
         // 
         this.groupBox1.Controls.Add(this.label3);
         this.groupBox1.Controls.Add(this.btnStartSoukh);
         this.groupBox1.Controls.Add(this.label4);
         this.groupBox1.Controls.Add(this.labelSoukatuTaisho);
         this.groupBox1.Controls.Add(this.tbYearSoukatu);
         this.groupBox1.Controls.Add(this.label5);
         this.groupBox1.Controls.Add(this.tbMonthSoukatu);
         this.groupBox1.Location = new System.Drawing.Point(4, 4);
         this.groupBox1.Margin = new System.Windows.Forms.Padding(4);
         this.groupBox1.Name = "groupBox1";
         this.groupBox1.Padding = new System.Windows.Forms.Padding(4);
         this.groupBox1.Size = new System.Drawing.Size(712, 110);
         this.groupBox1.TabIndex = 43;
         this.groupBox1.TabStop = false;
         this.groupBox1.Text = "請求対象";
         // 
         // label3
         // 
         this.label3.AutoSize = true;
         this.label3.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.label3.Location = new System.Drawing.Point(11, 26);
         this.label3.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
         this.label3.Name = "label3";
         this.label3.Size = new System.Drawing.Size(40, 16);
         this.label3.TabIndex = 30;
         this.label3.Text = "西暦";
         // 
         // btnStartSoukh
         // 
         this.btnStartSoukh.Location = new System.Drawing.Point(14, 53);
         this.btnStartSoukh.Name = "btnStartSoukh";
         this.btnStartSoukh.Size = new System.Drawing.Size(171, 45);
         this.btnStartSoukh.TabIndex = 0;
         this.btnStartSoukh.Text = "出力開始";
         this.btnStartSoukh.UseVisualStyleBackColor = true;
         this.btnStartSoukh.Click += new System.EventHandler(this.btnStartSoukh_Click);
         // 
         // label4
         // 
         this.label4.AutoSize = true;
         this.label4.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.label4.Location = new System.Drawing.Point(189, 26);
         this.label4.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
         this.label4.Name = "label4";
         this.label4.Size = new System.Drawing.Size(24, 16);
         this.label4.TabIndex = 29;
         this.label4.Text = "月";
         // 
         // labelSoukatuTaisho
         // 
         this.labelSoukatuTaisho.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.labelSoukatuTaisho.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.labelSoukatuTaisho.Location = new System.Drawing.Point(221, 26);
         this.labelSoukatuTaisho.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
         this.labelSoukatuTaisho.Name = "labelSoukatuTaisho";
         this.labelSoukatuTaisho.Size = new System.Drawing.Size(483, 47);
         this.labelSoukatuTaisho.TabIndex = 36;
         this.labelSoukatuTaisho.Text = "2009年12月10日までに提出するレセプトについて請求する場合には、2009年11月と指定してください。\r\n";
         // 
         // tbYearSoukatu
         // 
         this.tbYearSoukatu.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.tbYearSoukatu.Location = new System.Drawing.Point(59, 23);
         this.tbYearSoukatu.Margin = new System.Windows.Forms.Padding(4);
         this.tbYearSoukatu.Name = "tbYearSoukatu";
         this.tbYearSoukatu.Size = new System.Drawing.Size(54, 23);
         this.tbYearSoukatu.TabIndex = 26;
         // 
         // label5
         // 
         this.label5.AutoSize = true;
         this.label5.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.label5.Location = new System.Drawing.Point(121, 26);
         this.label5.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
         this.label5.Name = "label5";
         this.label5.Size = new System.Drawing.Size(24, 16);
         this.label5.TabIndex = 27;
         this.label5.Text = "年";
         // 
         // tbMonthSoukatu
         // 
         this.tbMonthSoukatu.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.tbMonthSoukatu.Location = new System.Drawing.Point(153, 23);
         this.tbMonthSoukatu.Margin = new System.Windows.Forms.Padding(4);
         this.tbMonthSoukatu.Name = "tbMonthSoukatu";
         this.tbMonthSoukatu.Size = new System.Drawing.Size(28, 23);
         this.tbMonthSoukatu.TabIndex = 28;
         // 
         // tabNyuinSeikyu
         // 
         this.tabNyuinSeikyu.AutoScroll = true;
         this.tabNyuinSeikyu.Controls.Add(this.ucKanjyaSeikyusho);
         this.tabNyuinSeikyu.Location = new System.Drawing.Point(4, 26);
         this.tabNyuinSeikyu.Name = "tabNyuinSeikyu";
         this.tabNyuinSeikyu.Padding = new System.Windows.Forms.Padding(3);
         this.tabNyuinSeikyu.Size = new System.Drawing.Size(762, 503);
         this.tabNyuinSeikyu.TabIndex = 2;
         this.tabNyuinSeikyu.Text = "患者請求書";
         this.tabNyuinSeikyu.UseVisualStyleBackColor = true;
         // 
         // ucKanjyaSeikyusho
         // 
         this.ucKanjyaSeikyusho.End = null;
         this.ucKanjyaSeikyusho.Font = new System.Drawing.Font("MS UI Gothic", 12F);
         this.ucKanjyaSeikyusho.Location = new System.Drawing.Point(0, 7);
         this.ucKanjyaSeikyusho.Margin = new System.Windows.Forms.Padding(4);
         this.ucKanjyaSeikyusho.Name = "ucKanjyaSeikyusho";
         this.ucKanjyaSeikyusho.Size = new System.Drawing.Size(716, 800);
         this.ucKanjyaSeikyusho.Start = null;
         this.ucKanjyaSeikyusho.TabIndex = 0;
         // 
         // menuStrip1
         // 
         this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.メニューToolStripMenuItem,
            this.HelpToolStripMenuItem});
         this.menuStrip1.Location = new System.Drawing.Point(0, 0);
         this.menuStrip1.Name = "menuStrip1";
         this.menuStrip1.Size = new System.Drawing.Size(784, 24);
         this.menuStrip1.TabIndex = 10;
         this.menuStrip1.Text = "menuStrip1";
         // 
         // メニューToolStripMenuItem
         // 
         this.メニューToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miStartCalc,
            this.miFDMO,
            this.miMakeFD,
            this.tsHenrei,
            this.miClear,
            this.miSaiShiwake,
            this.miMitei,
            this.miKanjaList,
            this.miKensuuShougou,
            this.miKensuuCheck,
            this.miDelete,
            this.miJouken,
            this.miPrint,
            this.miHokenTxt,
            this.miViewEachYoushi,
            this.miReadBatchFile,
            this.miCopyBatchList,
            this.tsSkipRecept,
            this.miNaiyouHyouji,
            this.miErrorCheck,
            this.miDeleteKhms,
            this.miCheckDeleted,
            this.mi14Settings,
            this.miPrint31,
            this.miPrint40,
            this.miDPCData,
            this.miEnd});
         this.メニューToolStripMenuItem.Name = "メニューToolStripMenuItem";
         this.メニューToolStripMenuItem.Size = new System.Drawing.Size(52, 20);
         this.メニューToolStripMenuItem.Text = "メニュー";
         // 
         // miStartCalc
         // 
         this.miStartCalc.Enabled = false;
         this.miStartCalc.Name = "miStartCalc";
         this.miStartCalc.Size = new System.Drawing.Size(310, 22);
         this.miStartCalc.Text = "レセプト計算";
         this.miStartCalc.Click += new System.EventHandler(this.miStartCalc_Click);
         // 
         // miFDMO
         // 
         this.miFDMO.Enabled = false;
         this.miFDMO.Name = "miFDMO";
         this.miFDMO.Size = new System.Drawing.Size(310, 22);
         this.miFDMO.Text = "FDMO書き込み";
         this.miFDMO.Click += new System.EventHandler(this.miFDMO_Click);
         // 
         // miMakeFD
         // 
         this.miMakeFD.Name = "miMakeFD";
         this.miMakeFD.Size = new System.Drawing.Size(310, 22);
         this.miMakeFD.Text = "用紙仕訳をスキップしてレセプト電算ファイルを作成";
         this.miMakeFD.Click += new System.EventHandler(this.miMakeFD_Click);
         // 
         // tsHenrei
         // 
         this.tsHenrei.Name = "tsHenrei";
         this.tsHenrei.Size = new System.Drawing.Size(310, 22);
         this.tsHenrei.Text = "返戻ファイル読み込み";
         this.tsHenrei.Click += new System.EventHandler(this.tsHenrei_Click);
         // 
         // miClear
         // 
         this.miClear.Name = "miClear";
         this.miClear.Size = new System.Drawing.Size(310, 22);
         this.miClear.Text = "クリア";
         this.miClear.Click += new System.EventHandler(this.miClear_Click);
         // 
         // miSaiShiwake
         // 
         this.miSaiShiwake.Name = "miSaiShiwake";
         this.miSaiShiwake.Size = new System.Drawing.Size(310, 22);
         this.miSaiShiwake.Text = "レセプト件数の再集計";
         this.miSaiShiwake.Click += new System.EventHandler(this.miSaiShiwake_Click);
         // 
         // miMitei
         // 
         this.miMitei.Enabled = false;
         this.miMitei.Name = "miMitei";
         this.miMitei.Size = new System.Drawing.Size(310, 22);
         this.miMitei.Text = "請求月未定レセプト一覧";
         this.miMitei.Click += new System.EventHandler(this.請求月未定レセプト一覧ToolStripMenuItem_Click);
         // 
         // miKanjaList
         // 
         this.miKanjaList.Enabled = false;
         this.miKanjaList.Name = "miKanjaList";
         this.miKanjaList.Size = new System.Drawing.Size(310, 22);
         this.miKanjaList.Text = "患者一覧";
         this.miKanjaList.Click += new System.EventHandler(this.miKanjaList_Click);
         // 
         // miKensuuShougou
         // 
         this.miKensuuShougou.Enabled = false;
         this.miKensuuShougou.Name = "miKensuuShougou";
         this.miKensuuShougou.Size = new System.Drawing.Size(310, 22);
         this.miKensuuShougou.Text = "件数照合";
         this.miKensuuShougou.Click += new System.EventHandler(this.miKensuuShougou_Click);
         // 
         // miKensuuCheck
         // 
         this.miKensuuCheck.Enabled = false;
         this.miKensuuCheck.Name = "miKensuuCheck";
         this.miKensuuCheck.Size = new System.Drawing.Size(310, 22);
         this.miKensuuCheck.Text = "件数チェック";
         this.miKensuuCheck.Visible = false;
         this.miKensuuCheck.Click += new System.EventHandler(this.miKensuuCheck_Click);
         // 
         // miDelete
         // 
         this.miDelete.Enabled = false;
         this.miDelete.Name = "miDelete";
         this.miDelete.Size = new System.Drawing.Size(310, 22);
         this.miDelete.Text = "計算結果削除";
         this.miDelete.Click += new System.EventHandler(this.miDelete_Click);
         // 
         // miJouken
         // 
         this.miJouken.Name = "miJouken";
         this.miJouken.Size = new System.Drawing.Size(310, 22);
         this.miJouken.Text = "条件設定";
         this.miJouken.Click += new System.EventHandler(this.miJouken_Click);
         // 
         // miPrint
         // 
         this.miPrint.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miEnablePrint,
            this.miDisablePrint,
            this.miPDFPrint,
            this.toolStripSeparator1,
            this.miPrintConfig});
         this.miPrint.Name = "miPrint";
         this.miPrint.Size = new System.Drawing.Size(310, 22);
         this.miPrint.Text = "印刷設定";
         // 
         // miEnablePrint
         // 
         this.miEnablePrint.Checked = true;
         this.miEnablePrint.CheckState = System.Windows.Forms.CheckState.Checked;
         this.miEnablePrint.Name = "miEnablePrint";
         this.miEnablePrint.Size = new System.Drawing.Size(133, 22);
         this.miEnablePrint.Text = "印刷を行う";
         this.miEnablePrint.CheckedChanged += new System.EventHandler(this.miEnablePrint_CheckedChanged);
         this.miEnablePrint.Click += new System.EventHandler(this.miEnablePrint_Click);
         // 
         // miDisablePrint
         // 
         this.miDisablePrint.Name = "miDisablePrint";
         this.miDisablePrint.Size = new System.Drawing.Size(133, 22);
         this.miDisablePrint.Text = "ファイル出力";
         this.miDisablePrint.CheckedChanged += new System.EventHandler(this.miDisablePrint_CheckedChanged);
         this.miDisablePrint.Click += new System.EventHandler(this.miDisablePrint_Click);
         // 
         // miPDFPrint
         // 
         this.miPDFPrint.Name = "miPDFPrint";
         this.miPDFPrint.Size = new System.Drawing.Size(133, 22);
         this.miPDFPrint.Text = "PDF出力";
         this.miPDFPrint.CheckedChanged += new System.EventHandler(this.miPDFPrint_CheckedChanged);
         this.miPDFPrint.Click += new System.EventHandler(this.miPDFPrint_Click);
         // 
         // toolStripSeparator1
         // 
         this.toolStripSeparator1.Name = "toolStripSeparator1";
         this.toolStripSeparator1.Size = new System.Drawing.Size(130, 6);
         // 
         // miPrintConfig
         // 
         this.miPrintConfig.Name = "miPrintConfig";
         this.miPrintConfig.Size = new System.Drawing.Size(133, 22);
         this.miPrintConfig.Text = "プリンタ設定";
         this.miPrintConfig.Click += new System.EventHandler(this.miPrintConfig_Click);
         // 
         // miHokenTxt
         // 
         this.miHokenTxt.CheckOnClick = true;
         this.miHokenTxt.Name = "miHokenTxt";
         this.miHokenTxt.Size = new System.Drawing.Size(310, 22);
         this.miHokenTxt.Text = "点数計算時の内部情報をhoken.txtに出力する";
         this.miHokenTxt.Click += new System.EventHandler(this.miHokenTxt_Click);
         // 
         // miViewEachYoushi
         // 
         this.miViewEachYoushi.CheckOnClick = true;
         this.miViewEachYoushi.Name = "miViewEachYoushi";
         this.miViewEachYoushi.Size = new System.Drawing.Size(310, 22);
         this.miViewEachYoushi.Text = "レセプト種類を用紙ごとに表示";
         this.miViewEachYoushi.Click += new System.EventHandler(this.miViewEachYoushi_Click);
         // 
         // miReadBatchFile
         // 
         this.miReadBatchFile.Name = "miReadBatchFile";
         this.miReadBatchFile.Size = new System.Drawing.Size(310, 22);
         this.miReadBatchFile.Text = "ファイルから患者リスト読み込み";
         this.miReadBatchFile.Click += new System.EventHandler(this.miReadBatchFile_Click);
         // 
         // miCopyBatchList
         // 
         this.miCopyBatchList.Enabled = false;
         this.miCopyBatchList.Name = "miCopyBatchList";
         this.miCopyBatchList.Size = new System.Drawing.Size(310, 22);
         this.miCopyBatchList.Text = "患者リストを貼付け";
         this.miCopyBatchList.Visible = false;
         this.miCopyBatchList.Click += new System.EventHandler(this.miCopyBatchList_Click);
         // 
         // tsSkipRecept
         // 
         this.tsSkipRecept.CheckOnClick = true;
         this.tsSkipRecept.Name = "tsSkipRecept";
         this.tsSkipRecept.Size = new System.Drawing.Size(310, 22);
         this.tsSkipRecept.Text = "レセプトを指定枚数スキップする";
         this.tsSkipRecept.CheckedChanged += new System.EventHandler(this.tsSkipRecept_CheckedChanged);
         // 
         // miNaiyouHyouji
         // 
         this.miNaiyouHyouji.Name = "miNaiyouHyouji";
         this.miNaiyouHyouji.Size = new System.Drawing.Size(310, 22);
         this.miNaiyouHyouji.Text = "請求データ内容表示";
         this.miNaiyouHyouji.Click += new System.EventHandler(this.miNaiyouHyouji_Click);
         // 
         // miErrorCheck
         // 
         this.miErrorCheck.Name = "miErrorCheck";
         this.miErrorCheck.Size = new System.Drawing.Size(310, 22);
         this.miErrorCheck.Text = "電算ファイルエラーチェック";
         this.miErrorCheck.Click += new System.EventHandler(this.miErrorCheck_Click);
         // 
         // miDeleteKhms
         // 
         this.miDeleteKhms.Name = "miDeleteKhms";
         this.miDeleteKhms.Size = new System.Drawing.Size(310, 22);
         this.miDeleteKhms.Text = "レセプト電算中間ファイルのレコード削除";
         this.miDeleteKhms.Click += new System.EventHandler(this.miDeleteKhms_Click);
         // 
         // miCheckDeleted
         // 
         this.miCheckDeleted.Name = "miCheckDeleted";
         this.miCheckDeleted.Size = new System.Drawing.Size(310, 22);
         this.miCheckDeleted.Text = "レセプト計算結果削除もれ確認";
         this.miCheckDeleted.Click += new System.EventHandler(this.miCheckDeleted_Click);
         // 
         // mi14Settings
         // 
         this.mi14Settings.Name = "mi14Settings";
         this.mi14Settings.Size = new System.Drawing.Size(310, 22);
         this.mi14Settings.Text = "様式14の施設住所を編集";
         this.mi14Settings.Click += new System.EventHandler(this.mi14Settings_Click);
         // 
         // miPrint31
         // 
         this.miPrint31.Name = "miPrint31";
         this.miPrint31.Size = new System.Drawing.Size(310, 22);
         this.miPrint31.Text = "様式31（精神科デイケア等）帳票を印刷";
         this.miPrint31.Click += new System.EventHandler(this.miPrint31_Click);
         // 
         // miPrint40
         // 
         this.miPrint40.Name = "miPrint40";
         this.miPrint40.Size = new System.Drawing.Size(310, 22);
         this.miPrint40.Text = "様式40（向精神薬）帳票を印刷";
         this.miPrint40.Click += new System.EventHandler(this.miPrint40_Click);
         // 
         // miDPCData
         // 
         this.miDPCData.Name = "miDPCData";
         this.miDPCData.Size = new System.Drawing.Size(310, 22);
         this.miDPCData.Text = "データ提出用ファイル(EFファイルKファイル)作成";
         this.miDPCData.Click += new System.EventHandler(this.miDPCData_Click);
         // 
         // miEnd
         // 
         this.miEnd.Name = "miEnd";
         this.miEnd.Size = new System.Drawing.Size(310, 22);
         this.miEnd.Text = "終了";
         this.miEnd.Click += new System.EventHandler(this.miEnd_Click);
         // 
         // HelpToolStripMenuItem
         // 
         this.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem";
         this.HelpToolStripMenuItem.Size = new System.Drawing.Size(48, 20);
         this.HelpToolStripMenuItem.Text = "ヘルプ";
         this.HelpToolStripMenuItem.Click += new System.EventHandler(this.HelpToolStripMenuItem_Click);
         // 
         // GetuMain
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(784, 562);
         this.Controls.Add(this.tabMain);
         this.Controls.Add(this.menuStrip1);
         this.MainMenuStrip = this.menuStrip1;
         this.Name = "GetuMain";
         this.Text = "月末計算";
         this.Shown += new System.EventHandler(this.GetuMain_Shown);
         this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.GetuMain_FormClosing);
         this.tabMain.ResumeLayout(false);
         this.tabFDMO.ResumeLayout(false);
         this.tabHenrei.ResumeLayout(false);
         this.tabHenrei.PerformLayout();
         ((System.ComponentModel.ISupportInitialize)(this.dgvHenrei)).EndInit();
         this.tabKami.ResumeLayout(false);
         this.tabSoukatu.ResumeLayout(false);
         this.tabSoukatuCustomize.ResumeLayout(false);
         this.groupBox1.ResumeLayout(false);
         this.groupBox1.PerformLayout();
         this.tabNyuinSeikyu.ResumeLayout(false);
         this.menuStrip1.ResumeLayout(false);
         this.menuStrip1.PerformLayout();
         this.ResumeLayout(false);
         this.PerformLayout();

      }

      private System.Windows.Forms.TabControl tabMain;
      private System.Windows.Forms.TabPage tabFDMO;
      private System.Windows.Forms.TabPage tabKami;
      private UCYoushiList ucFDMO;
      private UCYoushiList ucKami;
      private System.Windows.Forms.MenuStrip menuStrip1;
      private System.Windows.Forms.ToolStripMenuItem メニューToolStripMenuItem;
      private System.Windows.Forms.ToolStripMenuItem miStartCalc;
      private System.Windows.Forms.ToolStripMenuItem miFDMO;
      private System.Windows.Forms.ToolStripMenuItem miKanjaList;
      private System.Windows.Forms.ToolStripMenuItem miKensuuCheck;
      private System.Windows.Forms.ToolStripMenuItem miDelete;
      private System.Windows.Forms.ToolStripMenuItem miEnd;
      private System.Windows.Forms.ToolStripMenuItem HelpToolStripMenuItem;
      private System.Windows.Forms.ToolStripMenuItem miPrint;
      private System.Windows.Forms.ToolStripMenuItem miEnablePrint;
      private System.Windows.Forms.ToolStripMenuItem miDisablePrint;
      private System.Windows.Forms.ToolStripMenuItem miPrintConfig;
      private System.Windows.Forms.ToolStripMenuItem miReadBatchFile;
      private System.Windows.Forms.ToolStripMenuItem miCopyBatchList;
      private System.Windows.Forms.ToolStripMenuItem miClear;
      private System.Windows.Forms.ToolStripMenuItem miSaiShiwake;
      private System.Windows.Forms.TabPage tabNyuinSeikyu;
      private System.Windows.Forms.TabPage tabSoukatu;
      private System.Windows.Forms.ToolStripMenuItem tsHenrei;
      private System.Windows.Forms.ToolStripMenuItem miJouken;
      private System.Windows.Forms.ToolStripMenuItem miHokenTxt;
      private System.Windows.Forms.ToolStripMenuItem miMitei;
      private System.Windows.Forms.ToolStripMenuItem miKensuuShougou;
      private System.Windows.Forms.ToolStripMenuItem miMakeFD;
      private System.Windows.Forms.ToolStripMenuItem miViewEachYoushi;
      private System.Windows.Forms.ToolStripMenuItem tsSkipRecept;
      private System.Windows.Forms.TabPage tabHenrei;
      private System.Windows.Forms.DataGridView dgvHenrei;
      private System.Windows.Forms.Button bthHenrei;
      private System.Windows.Forms.TextBox tbHenrei;
      private System.Windows.Forms.Label label23;
      private System.Windows.Forms.ToolStripMenuItem miNaiyouHyouji;
      private System.Windows.Forms.ToolStripMenuItem miErrorCheck;
      private System.Windows.Forms.ToolStripMenuItem miDeleteKhms;
      private UCSoukatsu ucSoukatsu;
      private System.Windows.Forms.TabPage tabSoukatuCustomize;
      private System.Windows.Forms.Button btnStartSoukh;
      private System.Windows.Forms.GroupBox groupBox1;
      private System.Windows.Forms.Label label3;
      private System.Windows.Forms.Label label4;
      public System.Windows.Forms.Label labelSoukatuTaisho;
      private System.Windows.Forms.TextBox tbYearSoukatu;
      private System.Windows.Forms.Label label5;
      private System.Windows.Forms.TextBox tbMonthSoukatu;
      private UCKanjyaSeikyusho ucKanjyaSeikyusho;
      private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
      private System.Windows.Forms.ToolStripMenuItem mi14Settings;
      private System.Windows.Forms.ToolStripMenuItem miPrint40;
      private System.Windows.Forms.ToolStripMenuItem miDPCData;
      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.Button btnDelete;
      private System.Windows.Forms.ToolStripMenuItem miPrint31;
      private System.Windows.Forms.ToolStripMenuItem miPDFPrint;
      private System.Windows.Forms.ToolStripMenuItem miCheckDeleted;
   }
}
