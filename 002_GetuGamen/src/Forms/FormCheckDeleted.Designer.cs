namespace GetuGamen.Forms
{
   partial class FormCheckDeleted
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
         this.labelInfo = new System.Windows.Forms.Label();
         this.dgvList = new System.Windows.Forms.DataGridView();
         this.colSelect = new System.Windows.Forms.DataGridViewCheckBoxColumn();
         this.colPidnum = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colPname = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colPaper = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colHoban = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colLastCalc = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.btnDelete = new System.Windows.Forms.Button();
         this.btnClose = new System.Windows.Forms.Button();
         ((System.ComponentModel.ISupportInitialize)(this.dgvList)).BeginInit();
         this.SuspendLayout();
         // 
         // labelInfo
         // 
         this.labelInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.labelInfo.Location = new System.Drawing.Point(12, 9);
         this.labelInfo.Name = "labelInfo";
         this.labelInfo.Size = new System.Drawing.Size(676, 36);
         this.labelInfo.TabIndex = 0;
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
            this.colSelect,
            this.colPidnum,
            this.colPname,
            this.colPaper,
            this.colHoban,
            this.colLastCalc});
         this.dgvList.Location = new System.Drawing.Point(12, 48);
         this.dgvList.Name = "dgvList";
         this.dgvList.RowHeadersVisible = false;
         this.dgvList.RowTemplate.Height = 21;
         this.dgvList.Size = new System.Drawing.Size(676, 300);
         this.dgvList.TabIndex = 1;
         // 
         // colSelect
         // 
         this.colSelect.HeaderText = "削除";
         this.colSelect.Name = "colSelect";
         this.colSelect.Width = 40;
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
         this.colPaper.Width = 150;
         // 
         // colHoban
         // 
         this.colHoban.HeaderText = "保険者番号";
         this.colHoban.Name = "colHoban";
         this.colHoban.ReadOnly = true;
         this.colHoban.Width = 100;
         // 
         // colLastCalc
         // 
         this.colLastCalc.HeaderText = "最終計算日時";
         this.colLastCalc.Name = "colLastCalc";
         this.colLastCalc.ReadOnly = true;
         this.colLastCalc.Width = 140;
         // 
         // btnDelete
         // 
         this.btnDelete.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
         this.btnDelete.Location = new System.Drawing.Point(12, 358);
         this.btnDelete.Name = "btnDelete";
         this.btnDelete.Size = new System.Drawing.Size(200, 30);
         this.btnDelete.TabIndex = 2;
         this.btnDelete.Text = "計算結果を削除";
         this.btnDelete.UseVisualStyleBackColor = true;
         this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
         // 
         // btnClose
         // 
         this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
         this.btnClose.Location = new System.Drawing.Point(588, 358);
         this.btnClose.Name = "btnClose";
         this.btnClose.Size = new System.Drawing.Size(100, 30);
         this.btnClose.TabIndex = 3;
         this.btnClose.Text = "閉じる";
         this.btnClose.UseVisualStyleBackColor = true;
         this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
         // 
         // FormCheckDeleted
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(700, 400);
         this.Controls.Add(this.labelInfo);
         this.Controls.Add(this.dgvList);
         this.Controls.Add(this.btnDelete);
         this.Controls.Add(this.btnClose);
         this.Font = new System.Drawing.Font("MS UI Gothic", 9F);
         this.Name = "FormCheckDeleted";
         this.Text = "レセプト計算結果削除もれ確認";
         ((System.ComponentModel.ISupportInitialize)(this.dgvList)).EndInit();
         this.ResumeLayout(false);
      }

      private System.Windows.Forms.Label labelInfo;
      private System.Windows.Forms.DataGridView dgvList;
      private System.Windows.Forms.DataGridViewCheckBoxColumn colSelect;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPidnum;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPname;
      private System.Windows.Forms.DataGridViewTextBoxColumn colPaper;
      private System.Windows.Forms.DataGridViewTextBoxColumn colHoban;
      private System.Windows.Forms.DataGridViewTextBoxColumn colLastCalc;
      private System.Windows.Forms.Button btnDelete;
      private System.Windows.Forms.Button btnClose;
   }
}
