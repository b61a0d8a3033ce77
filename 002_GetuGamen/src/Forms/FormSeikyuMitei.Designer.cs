namespace GetuGamen.Forms
{
   partial class FormSeikyuMitei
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
         this.labelCount = new System.Windows.Forms.Label();
         this.dgvList = new System.Windows.Forms.DataGridView();
         this.colPidnum = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colPname = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colPaper = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colShinryo = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colStatus = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colLastCalc = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.btnReload = new System.Windows.Forms.Button();
         this.btnClose = new System.Windows.Forms.Button();
         ((System.ComponentModel.ISupportInitialize)(this.dgvList)).BeginInit();
         this.SuspendLayout();
         // 
         // labelCount
         // 
         this.labelCount.AutoSize = true;
         this.labelCount.Location = new System.Drawing.Point(12, 12);
         this.labelCount.Name = "labelCount";
         this.labelCount.Size = new System.Drawing.Size(0, 16);
         this.labelCount.TabIndex = 0;
         // 
         // dgvList
         // 
         this.dgvList.AllowUserToAddRows = false;
         this.dgvList.AllowUserToDeleteRows = false;
         this.dgvList.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.dgvList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
         this.dgvList.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colPidnum,
            this.colPname,
            this.colPaper,
            this.colShinryo,
            this.colStatus,
            this.colLastCalc});
         this.dgvList.Location = new System.Drawing.Point(12, 36);
         this.dgvList.Name = "dgvList";
         this.dgvList.ReadOnly = true;
         this.dgvList.RowHeadersVisible = false;
         this.dgvList.RowTemplate.Height = 21;
         this.dgvList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
         this.dgvList.Size = new System.Drawing.Size(736, 392);
         this.dgvList.TabIndex = 1;
         // 
         // colPidnum
         // 
         this.colPidnum.HeaderText = "患者番号";
         this.colPidnum.Name = "colPidnum";
         this.colPidnum.ReadOnly = true;
         this.colPidnum.Width = 80;
         // 
         // colPname
         // 
         this.colPname.HeaderText = "患者氏名";
         this.colPname.Name = "colPname";
         this.colPname.ReadOnly = true;
         this.colPname.Width = 120;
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
         this.colShinryo.ReadOnly = true;
         this.colShinryo.Width = 80;
         // 
         // colStatus
         // 
         this.colStatus.HeaderText = "計算状況";
         this.colStatus.Name = "colStatus";
         this.colStatus.ReadOnly = true;
         this.colStatus.Width = 110;
         // 
         // colLastCalc
         // 
         this.colLastCalc.HeaderText = "最終計算日時";
         this.colLastCalc.Name = "colLastCalc";
         this.colLastCalc.ReadOnly = true;
         this.colLastCalc.Width = 140;
         // 
         // btnReload
         // 
         this.btnReload.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
         this.btnReload.Location = new System.Drawing.Point(538, 438);
         this.btnReload.Name = "btnReload";
         this.btnReload.Size = new System.Drawing.Size(100, 28);
         this.btnReload.TabIndex = 2;
         this.btnReload.Text = "再表示";
         this.btnReload.UseVisualStyleBackColor = true;
         this.btnReload.Click += new System.EventHandler(this.btnReload_Click);
         // 
         // btnClose
         // 
         this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
         this.btnClose.Location = new System.Drawing.Point(648, 438);
         this.btnClose.Name = "btnClose";
         this.btnClose.Size = new System.Drawing.Size(100, 28);
         this.btnClose.TabIndex = 3;
         this.btnClose.Text = "閉じる";
         this.btnClose.UseVisualStyleBackColor = true;
         this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
         // 
         // FormSeikyuMitei
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(760, 480);
         this.Controls.Add(this.btnClose);
         this.Controls.Add(this.btnReload);
         this.Controls.Add(this.dgvList);
         this.Controls.Add(this.labelCount);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.Margin = new System.Windows.Forms.Padding(4);
         this.Name = "FormSeikyuMitei";
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
         this.Text = "請求月未定レセプト一覧";
         ((System.ComponentModel.ISupportInitialize)(this.dgvList)).EndInit();
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelCount;
      private System.Windows.Forms.DataGridView dgvList;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPidnum;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPname;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPaper;
      private System.Windows.Forms.DataGridViewTextBoxColumn colShinryo;
      private System.Windows.Forms.DataGridViewTextBoxColumn colStatus;
      private System.Windows.Forms.DataGridViewTextBoxColumn colLastCalc;
      private System.Windows.Forms.Button btnReload;
      private System.Windows.Forms.Button btnClose;
   }
}
