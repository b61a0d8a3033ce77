namespace GetuGamen.Forms
{
   partial class FormDeleteKhms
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
         this.label1 = new System.Windows.Forms.Label();
         this.tbYear = new System.Windows.Forms.TextBox();
         this.label2 = new System.Windows.Forms.Label();
         this.tbMonth = new System.Windows.Forms.TextBox();
         this.label3 = new System.Windows.Forms.Label();
         this.dgvTables = new System.Windows.Forms.DataGridView();
         this.colTable = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.colCount = new System.Windows.Forms.DataGridViewTextBoxColumn();
         this.btnDelete = new System.Windows.Forms.Button();
         this.btnClose = new System.Windows.Forms.Button();
         ((System.ComponentModel.ISupportInitialize)(this.dgvTables)).BeginInit();
         this.SuspendLayout();
         // 
         // labelInfo
         // 
         this.labelInfo.Location = new System.Drawing.Point(12, 9);
         this.labelInfo.Name = "labelInfo";
         this.labelInfo.Size = new System.Drawing.Size(456, 48);
         this.labelInfo.TabIndex = 0;
         this.labelInfo.Text = "レセプト電算中間ファイルから、指定した請求年月より前に請求したレコードを削除し、インデックスを作り直します。" +
            "請求年月が未定のレコードは残ります。";
         // 
         // label1
         // 
         this.label1.AutoSize = true;
         this.label1.Location = new System.Drawing.Point(12, 68);
         this.label1.Name = "label1";
         this.label1.Size = new System.Drawing.Size(53, 12);
         this.label1.TabIndex = 1;
         this.label1.Text = "請求年月";
         // 
         // tbYear
         // 
         this.tbYear.Location = new System.Drawing.Point(72, 64);
         this.tbYear.Name = "tbYear";
         this.tbYear.Size = new System.Drawing.Size(48, 19);
         this.tbYear.TabIndex = 2;
         // 
         // label2
         // 
         this.label2.AutoSize = true;
         this.label2.Location = new System.Drawing.Point(124, 68);
         this.label2.Name = "label2";
         this.label2.Size = new System.Drawing.Size(17, 12);
         this.label2.TabIndex = 3;
         this.label2.Text = "年";
         // 
         // tbMonth
         // 
         this.tbMonth.Location = new System.Drawing.Point(144, 64);
         this.tbMonth.Name = "tbMonth";
         this.tbMonth.Size = new System.Drawing.Size(28, 19);
         this.tbMonth.TabIndex = 4;
         // 
         // label3
         // 
         this.label3.AutoSize = true;
         this.label3.Location = new System.Drawing.Point(176, 68);
         this.label3.Name = "label3";
         this.label3.Size = new System.Drawing.Size(209, 12);
         this.label3.TabIndex = 5;
         this.label3.Text = "月より前に請求したレコードを削除";
         // 
         // dgvTables
         // 
         this.dgvTables.AllowUserToAddRows = false;
         this.dgvTables.AllowUserToDeleteRows = false;
         this.dgvTables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
         this.dgvTables.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colTable,
            this.colCount});
         this.dgvTables.Location = new System.Drawing.Point(12, 96);
         this.dgvTables.Name = "dgvTables";
         this.dgvTables.ReadOnly = true;
         this.dgvTables.RowHeadersVisible = false;
         this.dgvTables.RowTemplate.Height = 21;
         this.dgvTables.Size = new System.Drawing.Size(456, 130);
         this.dgvTables.TabIndex = 6;
         // 
         // colTable
         // 
         this.colTable.HeaderText = "中間ファイル";
         this.colTable.Name = "colTable";
         this.colTable.ReadOnly = true;
         this.colTable.Width = 200;
         // 
         // colCount
         // 
         this.colCount.HeaderText = "レコード数";
         this.colCount.Name = "colCount";
         this.colCount.ReadOnly = true;
         this.colCount.Width = 100;
         // 
         // btnDelete
         // 
         this.btnDelete.Location = new System.Drawing.Point(12, 238);
         this.btnDelete.Name = "btnDelete";
         this.btnDelete.Size = new System.Drawing.Size(120, 30);
         this.btnDelete.TabIndex = 7;
         this.btnDelete.Text = "削除";
         this.btnDelete.UseVisualStyleBackColor = true;
         this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
         // 
         // btnClose
         // 
         this.btnClose.Location = new System.Drawing.Point(368, 238);
         this.btnClose.Name = "btnClose";
         this.btnClose.Size = new System.Drawing.Size(100, 30);
         this.btnClose.TabIndex = 8;
         this.btnClose.Text = "閉じる";
         this.btnClose.UseVisualStyleBackColor = true;
         this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
         // 
         // FormDeleteKhms
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(480, 280);
         this.Controls.Add(this.labelInfo);
         this.Controls.Add(this.label1);
         this.Controls.Add(this.tbYear);
         this.Controls.Add(this.label2);
         this.Controls.Add(this.tbMonth);
         this.Controls.Add(this.label3);
         this.Controls.Add(this.dgvTables);
         this.Controls.Add(this.btnDelete);
         this.Controls.Add(this.btnClose);
         this.Font = new System.Drawing.Font("MS UI Gothic", 9F);
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Name = "FormDeleteKhms";
         this.Text = "レセプト電算中間ファイルのレコード削除";
         ((System.ComponentModel.ISupportInitialize)(this.dgvTables)).EndInit();
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelInfo;
      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.TextBox tbYear;
      private System.Windows.Forms.Label label2;
      private System.Windows.Forms.TextBox tbMonth;
      private System.Windows.Forms.Label label3;
      private System.Windows.Forms.DataGridView dgvTables;
      private System.Windows.Forms.DataGridViewTextBoxColumn colTable;
      private System.Windows.Forms.DataGridViewTextBoxColumn colCount;
      private System.Windows.Forms.Button btnDelete;
      private System.Windows.Forms.Button btnClose;
   }
}
