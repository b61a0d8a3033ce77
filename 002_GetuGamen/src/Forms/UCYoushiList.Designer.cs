namespace GetuGamen.Forms
{
    partial class UCYoushiList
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
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            this.dgvInput = new System.Windows.Forms.DataGridView();
            this.ColumnCheck = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.ColumnPaper = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnKensuu = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnReceptResult = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnHenkou = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnNotCalculated = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.label6 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.tbMonth = new System.Windows.Forms.TextBox();
            this.tbYear = new System.Windows.Forms.TextBox();
            this.label12 = new System.Windows.Forms.Label();
            this.btnStartCalc = new System.Windows.Forms.Button();
            this.btnFDMOFukusha = new System.Windows.Forms.Button();
            this.labelTaisho = new System.Windows.Forms.Label();
            this.labelStartCalc = new System.Windows.Forms.Label();
            this.labelFDMO = new System.Windows.Forms.Label();
            this.labelShiwakeTime = new System.Windows.Forms.Label();
            this.grpCalcStatus = new System.Windows.Forms.GroupBox();
            this.ucKanjaKobetu = new UCKanjaKobetu();
            this.btnJyoukenShitei = new System.Windows.Forms.Button();
            this.btnDeselectAll = new System.Windows.Forms.Button();
            this.cbKarirece = new System.Windows.Forms.CheckBox();
            this.cbSaihakkou = new System.Windows.Forms.CheckBox();
            this.btnSelectAll = new System.Windows.Forms.Button();
            this.labelShurui = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.btnHoumonOut = new System.Windows.Forms.Button();
            this.grpKeisanTaisho = new System.Windows.Forms.GroupBox();
            this.btnClear = new System.Windows.Forms.Button();
            this.btnShiwake = new System.Windows.Forms.Button();
            this.ttKarirece = new System.Windows.Forms.ToolTip(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.dgvInput)).BeginInit();
            this.grpCalcStatus.SuspendLayout();
            this.grpKeisanTaisho.SuspendLayout();
            this.SuspendLayout();
            // 
            // dgvInput
            // 
            this.dgvInput.AllowUserToAddRows = false;
            this.dgvInput.AllowUserToDeleteRows = false;
            this.dgvInput.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvInput.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells;
            this.dgvInput.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvInput.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.ColumnCheck,
            this.ColumnPaper,
            this.ColumnKensuu,
            this.ColumnReceptResult,
            this.ColumnHenkou,
            this.ColumnNotCalculated,
            this.ColumnDate});
            this.dgvInput.Enabled = false;
            this.dgvInput.Location = new System.Drawing.Point(3, 262);
            this.dgvInput.Name = "dgvInput";
            this.dgvInput.RowHeadersVisible = false;
            this.dgvInput.RowHeadersWidth = 30;
            this.dgvInput.RowTemplate.Height = 21;
            this.dgvInput.Size = new System.Drawing.Size(704, 143);
            this.dgvInput.TabIndex = 3;
            this.dgvInput.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvInput_CellValueChanged);
            this.dgvInput.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvInput_CellContentClick);
            // 
            // ColumnCheck
            // 
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle1.NullValue = false;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.ColumnCheck.DefaultCellStyle = dataGridViewCellStyle1;
            this.ColumnCheck.FillWeight = 30F;
            this.ColumnCheck.HeaderText = "選択";
            this.ColumnCheck.Name = "ColumnCheck";
            this.ColumnCheck.Width = 42;
            // 
            // ColumnPaper
            // 
            this.ColumnPaper.FillWeight = 62.341F;
            this.ColumnPaper.HeaderText = "用紙名";
            this.ColumnPaper.Name = "ColumnPaper";
            this.ColumnPaper.ReadOnly = true;
            this.ColumnPaper.Width = 75;
            // 
            // ColumnKensuu
            // 
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.ColumnKensuu.DefaultCellStyle = dataGridViewCellStyle2;
            this.ColumnKensuu.FillWeight = 62.341F;
            this.ColumnKensuu.HeaderText = "レセプト件数";
            this.ColumnKensuu.Name = "ColumnKensuu";
            this.ColumnKensuu.ReadOnly = true;
            this.ColumnKensuu.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.ColumnKensuu.Width = 89;
            // 
            // ColumnReceptResult
            // 
            this.ColumnReceptResult.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.ColumnReceptResult.DefaultCellStyle = dataGridViewCellStyle3;
            this.ColumnReceptResult.FillWeight = 32F;
            this.ColumnReceptResult.HeaderText = "計算済み件数(内、月送り件数)";
            this.ColumnReceptResult.Name = "ColumnReceptResult";
            this.ColumnReceptResult.ReadOnly = true;
            this.ColumnReceptResult.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.ColumnReceptResult.Width = 120;
            // 
            // ColumnHenkou
            // 
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.ColumnHenkou.DefaultCellStyle = dataGridViewCellStyle4;
            this.ColumnHenkou.FillWeight = 62.341F;
            this.ColumnHenkou.HeaderText = "要再計算件数";
            this.ColumnHenkou.Name = "ColumnHenkou";
            this.ColumnHenkou.Width = 89;
            // 
            // ColumnNotCalculated
            // 
            this.ColumnNotCalculated.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.ColumnNotCalculated.DefaultCellStyle = dataGridViewCellStyle5;
            this.ColumnNotCalculated.FillWeight = 32F;
            this.ColumnNotCalculated.HeaderText = "未計算件数(内、紙レセのみ計算した件数)";
            this.ColumnNotCalculated.Name = "ColumnNotCalculated";
            this.ColumnNotCalculated.ReadOnly = true;
            this.ColumnNotCalculated.Width = 120;
            // 
            // ColumnDate
            // 
            this.ColumnDate.FillWeight = 77.92625F;
            this.ColumnDate.HeaderText = "最終計算日時";
            this.ColumnDate.Name = "ColumnDate";
            this.ColumnDate.ReadOnly = true;
            this.ColumnDate.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.ColumnDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.ColumnDate.Width = 70;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label6.Location = new System.Drawing.Point(10, 19);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(40, 16);
            this.label6.TabIndex = 15;
            this.label6.Text = "西暦";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label2.Location = new System.Drawing.Point(176, 19);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(24, 16);
            this.label2.TabIndex = 13;
            this.label2.Text = "月";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label1.Location = new System.Drawing.Point(101, 19);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(24, 16);
            this.label1.TabIndex = 10;
            this.label1.Text = "年";
            // 
            // tbMonth
            // 
            this.tbMonth.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.tbMonth.Location = new System.Drawing.Point(131, 16);
            this.tbMonth.Name = "tbMonth";
            this.tbMonth.Size = new System.Drawing.Size(39, 23);
            this.tbMonth.TabIndex = 11;
            this.tbMonth.TextChanged += new System.EventHandler(this.tbMonth_TextChanged);
            this.tbMonth.KeyDown += new System.Windows.Forms.KeyEventHandler(this.tbMonth_KeyDown);
            // 
            // tbYear
            // 
            this.tbYear.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.tbYear.Location = new System.Drawing.Point(56, 16);
            this.tbYear.Name = "tbYear";
            this.tbYear.Size = new System.Drawing.Size(39, 23);
            this.tbYear.TabIndex = 9;
            this.tbYear.TextChanged += new System.EventHandler(this.tbYear_TextChanged);
            this.tbYear.KeyDown += new System.Windows.Forms.KeyEventHandler(this.tbYear_KeyDown);
            // 
            // label12
            // 
            this.label12.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label12.Location = new System.Drawing.Point(6, 35);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(701, 65);
            this.label12.TabIndex = 24;
            this.label12.Text = "「レセプト種類」では、用紙種類ごとにレセプトを一括で計算します。「患者個別」では、計算方法（当月分、月送り、月遅れ、返戻再請求、差分請求）を選んで、患者ごとにレセプトを計算します。患者番号、診療年月（月遅れの場合のみ）、請求年月（月送りの場合のみ）を一番下の空白行に入力します。患者氏名、最終計算日時の入力は不要です。\r\n";
            // 
            // btnStartCalc
            // 
            this.btnStartCalc.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnStartCalc.Location = new System.Drawing.Point(6, 103);
            this.btnStartCalc.Name = "btnStartCalc";
            this.btnStartCalc.Size = new System.Drawing.Size(153, 33);
            this.btnStartCalc.TabIndex = 29;
            this.btnStartCalc.Text = "レセプト計算";
            this.btnStartCalc.UseVisualStyleBackColor = true;
            this.btnStartCalc.Click += new System.EventHandler(this.btnStartCalc_Click);
            // 
            // btnFDMOFukusha
            // 
            this.btnFDMOFukusha.Enabled = false;
            this.btnFDMOFukusha.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnFDMOFukusha.Location = new System.Drawing.Point(6, 142);
            this.btnFDMOFukusha.Name = "btnFDMOFukusha";
            this.btnFDMOFukusha.Size = new System.Drawing.Size(153, 33);
            this.btnFDMOFukusha.TabIndex = 30;
            this.btnFDMOFukusha.Text = "電算ファイル書き込み";
            this.btnFDMOFukusha.UseVisualStyleBackColor = true;
            this.btnFDMOFukusha.Click += new System.EventHandler(this.btnFDMO_Click);
            // 
            // labelTaisho
            // 
            this.labelTaisho.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.labelTaisho.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.labelTaisho.Location = new System.Drawing.Point(206, 19);
            this.labelTaisho.Name = "labelTaisho";
            this.labelTaisho.Size = new System.Drawing.Size(501, 35);
            this.labelTaisho.TabIndex = 35;
            this.labelTaisho.Text = "2009年12月10日までに提出するレセプトを計算する場合には、2009年11月と指定してください。\r\n";
            // 
            // labelStartCalc
            // 
            this.labelStartCalc.AutoSize = true;
            this.labelStartCalc.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.labelStartCalc.Location = new System.Drawing.Point(165, 123);
            this.labelStartCalc.Name = "labelStartCalc";
            this.labelStartCalc.Size = new System.Drawing.Size(455, 16);
            this.labelStartCalc.TabIndex = 38;
            this.labelStartCalc.Text = "レセプト種類、患者個別の中で、チェックを入れたレセプトを計算します。";
            // 
            // labelFDMO
            // 
            this.labelFDMO.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.labelFDMO.Location = new System.Drawing.Point(165, 144);
            this.labelFDMO.Name = "labelFDMO";
            this.labelFDMO.Size = new System.Drawing.Size(516, 39);
            this.labelFDMO.TabIndex = 39;
            this.labelFDMO.Text = "チェックを入れたレセプトを電算ファイルに書きこみます。計算済みのレセプトのみ、電算ファイルに書きこみます。レセプト計算が完了してから実行してください。";
            // 
            // labelShiwakeTime
            // 
            this.labelShiwakeTime.AutoSize = true;
            this.labelShiwakeTime.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.labelShiwakeTime.Location = new System.Drawing.Point(6, 19);
            this.labelShiwakeTime.Name = "labelShiwakeTime";
            this.labelShiwakeTime.Size = new System.Drawing.Size(160, 16);
            this.labelShiwakeTime.TabIndex = 40;
            this.labelShiwakeTime.Text = "レセプト件数集計日時：";
            // 
            // grpCalcStatus
            // 
            this.grpCalcStatus.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.grpCalcStatus.Controls.Add(this.ucKanjaKobetu);
            this.grpCalcStatus.Controls.Add(this.btnJyoukenShitei);
            this.grpCalcStatus.Controls.Add(this.btnDeselectAll);
            this.grpCalcStatus.Controls.Add(this.cbKarirece);
            this.grpCalcStatus.Controls.Add(this.cbSaihakkou);
            this.grpCalcStatus.Controls.Add(this.btnSelectAll);
            this.grpCalcStatus.Controls.Add(this.labelShurui);
            this.grpCalcStatus.Controls.Add(this.label3);
            this.grpCalcStatus.Controls.Add(this.labelFDMO);
            this.grpCalcStatus.Controls.Add(this.label12);
            this.grpCalcStatus.Controls.Add(this.dgvInput);
            this.grpCalcStatus.Controls.Add(this.labelStartCalc);
            this.grpCalcStatus.Controls.Add(this.btnStartCalc);
            this.grpCalcStatus.Controls.Add(this.labelShiwakeTime);
            this.grpCalcStatus.Controls.Add(this.btnHoumonOut);
            this.grpCalcStatus.Controls.Add(this.btnFDMOFukusha);
            this.grpCalcStatus.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.grpCalcStatus.Location = new System.Drawing.Point(0, 102);
            this.grpCalcStatus.Name = "grpCalcStatus";
            this.grpCalcStatus.Size = new System.Drawing.Size(713, 695);
            this.grpCalcStatus.TabIndex = 41;
            this.grpCalcStatus.TabStop = false;
            this.grpCalcStatus.Text = "計算状況";
            // 
            // ucKanjaKobetu
            // 
            this.ucKanjaKobetu.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.ucKanjaKobetu.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.ucKanjaKobetu.Location = new System.Drawing.Point(5, 412);
            this.ucKanjaKobetu.Margin = new System.Windows.Forms.Padding(4);
            this.ucKanjaKobetu.Name = "ucKanjaKobetu";
            this.ucKanjaKobetu.Size = new System.Drawing.Size(700, 276);
            this.ucKanjaKobetu.TabIndex = 44;
            this.ucKanjaKobetu.Load += new System.EventHandler(this.ucKanjaKobetu_Load);
            // 
            // btnJyoukenShitei
            // 
            this.btnJyoukenShitei.Location = new System.Drawing.Point(288, 233);
            this.btnJyoukenShitei.Name = "btnJyoukenShitei";
            this.btnJyoukenShitei.Size = new System.Drawing.Size(87, 23);
            this.btnJyoukenShitei.TabIndex = 43;
            this.btnJyoukenShitei.Text = "条件指定";
            this.btnJyoukenShitei.UseVisualStyleBackColor = true;
            this.btnJyoukenShitei.Click += new System.EventHandler(this.btnJyoukenShitei_Click);
            // 
            // btnDeselectAll
            // 
            this.btnDeselectAll.Location = new System.Drawing.Point(195, 233);
            this.btnDeselectAll.Name = "btnDeselectAll";
            this.btnDeselectAll.Size = new System.Drawing.Size(87, 23);
            this.btnDeselectAll.TabIndex = 43;
            this.btnDeselectAll.Text = "全て解除";
            this.btnDeselectAll.UseVisualStyleBackColor = true;
            this.btnDeselectAll.Click += new System.EventHandler(this.btnDeselectAll_Click);
            // 
            // cbKarirece
            // 
            this.cbKarirece.AutoSize = true;
            this.cbKarirece.Location = new System.Drawing.Point(271, 103);
            this.cbKarirece.Name = "cbKarirece";
            this.cbKarirece.Size = new System.Drawing.Size(91, 20);
            this.cbKarirece.TabIndex = 42;
            this.cbKarirece.Text = "仮レセプト";
            this.ttKarirece.SetToolTip(this.cbKarirece, "チェックを付けると、仮レセプトを出力します。\r\n仮レセプトには、院外処方せんの薬剤が出力されます。\r\n仮レセプトでは請求できません。");
            this.cbKarirece.UseVisualStyleBackColor = true;
            this.cbKarirece.CheckedChanged += new System.EventHandler(this.cbKarirece_CheckedChanged);
            // 
            // cbSaihakkou
            // 
            this.cbSaihakkou.AutoSize = true;
            this.cbSaihakkou.Checked = true;
            this.cbSaihakkou.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cbSaihakkou.Location = new System.Drawing.Point(164, 103);
            this.cbSaihakkou.Name = "cbSaihakkou";
            this.cbSaihakkou.Size = new System.Drawing.Size(101, 20);
            this.cbSaihakkou.TabIndex = 42;
            this.cbSaihakkou.Text = "再発行する";
            this.cbSaihakkou.UseVisualStyleBackColor = true;
            this.cbSaihakkou.CheckedChanged += new System.EventHandler(this.cbSaihakkou_CheckedChanged);
            // 
            // btnSelectAll
            // 
            this.btnSelectAll.Location = new System.Drawing.Point(100, 233);
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.Size = new System.Drawing.Size(89, 23);
            this.btnSelectAll.TabIndex = 41;
            this.btnSelectAll.Text = "すべて選択";
            this.btnSelectAll.UseVisualStyleBackColor = true;
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            // 
            // labelShurui
            // 
            this.labelShurui.AutoSize = true;
            this.labelShurui.Location = new System.Drawing.Point(6, 236);
            this.labelShurui.Name = "labelShurui";
            this.labelShurui.Size = new System.Drawing.Size(88, 16);
            this.labelShurui.TabIndex = 25;
            this.labelShurui.Text = "レセプト種類";
            // 
            // label3
            // 
            this.label3.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label3.Location = new System.Drawing.Point(165, 190);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(516, 18);
            this.label3.TabIndex = 39;
            this.label3.Text = "チェックを入れた用紙について、訪問診療に係る記録書（様式14）を出力します。";
            // 
            // btnHoumonOut
            // 
            this.btnHoumonOut.Font = new System.Drawing.Font("MS UI Gothic", 11F);
            this.btnHoumonOut.Location = new System.Drawing.Point(6, 181);
            this.btnHoumonOut.Name = "btnHoumonOut";
            this.btnHoumonOut.Size = new System.Drawing.Size(153, 33);
            this.btnHoumonOut.TabIndex = 30;
            this.btnHoumonOut.Text = "訪問診療記録書出力";
            this.btnHoumonOut.UseVisualStyleBackColor = true;
            this.btnHoumonOut.Click += new System.EventHandler(this.btnHoumonOut_Click);
            // 
            // grpKeisanTaisho
            // 
            this.grpKeisanTaisho.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.grpKeisanTaisho.Controls.Add(this.btnClear);
            this.grpKeisanTaisho.Controls.Add(this.btnShiwake);
            this.grpKeisanTaisho.Controls.Add(this.label6);
            this.grpKeisanTaisho.Controls.Add(this.tbYear);
            this.grpKeisanTaisho.Controls.Add(this.tbMonth);
            this.grpKeisanTaisho.Controls.Add(this.labelTaisho);
            this.grpKeisanTaisho.Controls.Add(this.label1);
            this.grpKeisanTaisho.Controls.Add(this.label2);
            this.grpKeisanTaisho.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.grpKeisanTaisho.Location = new System.Drawing.Point(0, 0);
            this.grpKeisanTaisho.Name = "grpKeisanTaisho";
            this.grpKeisanTaisho.Size = new System.Drawing.Size(713, 96);
            this.grpKeisanTaisho.TabIndex = 42;
            this.grpKeisanTaisho.TabStop = false;
            this.grpKeisanTaisho.Text = "請求年月";
            // 
            // btnClear
            // 
            this.btnClear.Enabled = false;
            this.btnClear.Location = new System.Drawing.Point(179, 59);
            this.btnClear.Name = "btnClear";
            this.btnClear.Size = new System.Drawing.Size(135, 31);
            this.btnClear.TabIndex = 42;
            this.btnClear.Text = "クリア";
            this.btnClear.UseVisualStyleBackColor = true;
            this.btnClear.Click += new System.EventHandler(this.btnClear_Click);
            // 
            // btnShiwake
            // 
            this.btnShiwake.Location = new System.Drawing.Point(13, 59);
            this.btnShiwake.Name = "btnShiwake";
            this.btnShiwake.Size = new System.Drawing.Size(135, 31);
            this.btnShiwake.TabIndex = 42;
            this.btnShiwake.Text = "OK";
            this.btnShiwake.UseVisualStyleBackColor = true;
            this.btnShiwake.Click += new System.EventHandler(this.btnShiwake_Click);
            // 
            // ttKarirece
            // 
            this.ttKarirece.AutoPopDelay = 2000;
            this.ttKarirece.InitialDelay = 250;
            this.ttKarirece.IsBalloon = true;
            this.ttKarirece.ReshowDelay = 200;
            this.ttKarirece.ShowAlways = true;
            // 
            // UCYoushiList
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.Controls.Add(this.grpKeisanTaisho);
            this.Controls.Add(this.grpCalcStatus);
            this.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Name = "UCYoushiList";
            this.Size = new System.Drawing.Size(716, 800);
            ((System.ComponentModel.ISupportInitialize)(this.dgvInput)).EndInit();
            this.grpCalcStatus.ResumeLayout(false);
            this.grpCalcStatus.PerformLayout();
            this.grpKeisanTaisho.ResumeLayout(false);
            this.grpKeisanTaisho.PerformLayout();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.DataGridView dgvInput;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox tbMonth;
        private System.Windows.Forms.TextBox tbYear;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.Button btnStartCalc;
        private System.Windows.Forms.Button btnFDMOFukusha;
        private System.Windows.Forms.Label labelTaisho;
        private System.Windows.Forms.Label labelStartCalc;
        private System.Windows.Forms.Label labelFDMO;
        private System.Windows.Forms.Label labelShiwakeTime;
        private System.Windows.Forms.GroupBox grpCalcStatus;
        private System.Windows.Forms.Label labelShurui;
        private System.Windows.Forms.GroupBox grpKeisanTaisho;
        private System.Windows.Forms.Button btnClear;
        private System.Windows.Forms.Button btnShiwake;
        private System.Windows.Forms.Button btnSelectAll;
        private System.Windows.Forms.CheckBox cbSaihakkou;
        private System.Windows.Forms.Button btnDeselectAll;
        private System.Windows.Forms.CheckBox cbKarirece;
        private System.Windows.Forms.ToolTip ttKarirece;
        private System.Windows.Forms.DataGridViewCheckBoxColumn ColumnCheck;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnPaper;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnKensuu;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnReceptResult;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnHenkou;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnNotCalculated;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnDate;
        public UCKanjaKobetu ucKanjaKobetu;
        private System.Windows.Forms.Button btnJyoukenShitei;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button btnHoumonOut;
    }
}
