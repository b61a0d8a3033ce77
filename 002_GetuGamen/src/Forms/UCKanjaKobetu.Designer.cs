namespace GetuGamen.Forms
{
   partial class UCKanjaKobetu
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
         this.labelKanja = new System.Windows.Forms.Label();
         this.dgvKanja = new System.Windows.Forms.DataGridView();
         this.colCheck = new System.Windows.Forms.DataGridViewCheckBoxColumn();
         this.colMethod = new System.Windows.Forms.DataGridViewComboBoxColumn();
         this.colPidnum = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colPname = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colPaper = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colShinryo = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colSeikyu = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colLastCalc = new System.Windows.Forms.DataGridViewTextBoxColumn();
         ((System.ComponentModel.ISupportInitialize)(this.dgvKanja)).BeginInit();
         this.SuspendLayout();
         // 
         // labelKanja
         // 
         this.labelKanja.AutoSize = true;
         this.labelKanja.Location = new System.Drawing.Point(3, 3);
         this.labelKanja.Name = "labelKanja";
         this.labelKanja.Size = new System.Drawing.Size(72, 16);
         this.labelKanja.TabIndex = 0;
         this.labelKanja.Text = "患者個別";
         // 
         // dgvKanja
         // 
         this.dgvKanja.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
         this.dgvKanja.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
         this.dgvKanja.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colCheck,
            this.colMethod,
            this.colPidnum,
            this.colPname,
            this.colPaper,
            this.colShinryo,
            this.colSeikyu,
            this.colLastCalc});
         this.dgvKanja.Location = new System.Drawing.Point(3, 24);
         this.dgvKanja.Name = "dgvKanja";
         this.dgvKanja.RowHeadersWidth = 24;
         this.dgvKanja.RowTemplate.Height = 21;
         this.dgvKanja.Size = new System.Drawing.Size(694, 244);
         this.dgvKanja.TabIndex = 1;
         this.dgvKanja.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvKanja_CellContentClick);
         this.dgvKanja.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvKanja_CellValueChanged);
         // 
         // colCheck
         // 
         this.colCheck.HeaderText = "選択";
         this.colCheck.Name = "colCheck";
         this.colCheck.Width = 40;
         // 
         // colMethod
         // 
         this.colMethod.HeaderText = "計算方法";
         this.colMethod.Items.AddRange(new object[] {
            "当月分",
            "月遅れ",
            "月送り",
            "返戻",
            "差分請求"});
         this.colMethod.Name = "colMethod";
         this.colMethod.Width = 100;
         // 
         // colPidnum
         // 
         this.colPidnum.HeaderText = "患者番号";
         this.colPidnum.Name = "colPidnum";
         this.colPidnum.Width = 80;
         // 
         // colPname
         // 
         this.colPname.HeaderText = "患者氏名";
         this.colPname.Name = "colPname";
         this.colPname.ReadOnly = true;
         this.colPname.Width = 130;
         // 
         // colPaper
         // 
         this.colPaper.HeaderText = "用紙";
         this.colPaper.Name = "colPaper";
         this.colPaper.ReadOnly = true;
         this.colPaper.Width = 140;
         // 
         // colShinryo
         // 
         this.colShinryo.HeaderText = "診療年月";
         this.colShinryo.Name = "colShinryo";
         this.colShinryo.Width = 80;
         // 
         // colSeikyu
         // 
         this.colSeikyu.HeaderText = "請求年月";
         this.colSeikyu.Name = "colSeikyu";
         this.colSeikyu.Width = 80;
         // 
         // colLastCalc
         // 
         this.colLastCalc.HeaderText = "最終計算日時";
         this.colLastCalc.Name = "colLastCalc";
         this.colLastCalc.ReadOnly = true;
         this.colLastCalc.Width = 130;
         // 
         // UCKanjaKobetu
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.Controls.Add(this.dgvKanja);
         this.Controls.Add(this.labelKanja);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.Margin = new System.Windows.Forms.Padding(4);
         this.Name = "UCKanjaKobetu";
         this.Size = new System.Drawing.Size(700, 276);
         ((System.ComponentModel.ISupportInitialize)(this.dgvKanja)).EndInit();
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelKanja;
      private System.Windows.Forms.DataGridView dgvKanja;
      private System.Windows.Forms.DataGridViewCheckBoxColumn colCheck;
      private System.Windows.Forms.DataGridViewComboBoxColumn colMethod;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPidnum;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPname;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPaper;
      private System.Windows.Forms.DataGridViewTextBoxColumn colShinryo;
      private System.Windows.Forms.DataGridViewTextBoxColumn colSeikyu;
      private System.Windows.Forms.DataGridViewTextBoxColumn colLastCalc;
   }
}
