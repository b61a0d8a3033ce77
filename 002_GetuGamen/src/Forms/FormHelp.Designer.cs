namespace GetuGamen.Forms
{
   partial class FormHelp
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
         this.tbHelp = new System.Windows.Forms.TextBox();
         this.btnExtract = new System.Windows.Forms.Button();
         this.btnClose = new System.Windows.Forms.Button();
         this.SuspendLayout();
         // 
         // tbHelp
         // 
         this.tbHelp.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
         this.tbHelp.Location = new System.Drawing.Point(12, 12);
         this.tbHelp.Multiline = true;
         this.tbHelp.Name = "tbHelp";
         this.tbHelp.ReadOnly = true;
         this.tbHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
         this.tbHelp.Size = new System.Drawing.Size(600, 300);
         this.tbHelp.TabIndex = 0;
         // 
         // btnExtract
         // 
         this.btnExtract.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
         this.btnExtract.Location = new System.Drawing.Point(12, 324);
         this.btnExtract.Name = "btnExtract";
         this.btnExtract.Size = new System.Drawing.Size(220, 30);
         this.btnExtract.TabIndex = 1;
         this.btnExtract.Text = "計算結果を保存（サポート用）";
         this.btnExtract.UseVisualStyleBackColor = true;
         this.btnExtract.Click += new System.EventHandler(this.btnExtract_Click);
         // 
         // btnClose
         // 
         this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
         this.btnClose.Location = new System.Drawing.Point(512, 324);
         this.btnClose.Name = "btnClose";
         this.btnClose.Size = new System.Drawing.Size(100, 30);
         this.btnClose.TabIndex = 2;
         this.btnClose.Text = "閉じる";
         this.btnClose.UseVisualStyleBackColor = true;
         this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
         // 
         // FormHelp
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(624, 366);
         this.Controls.Add(this.tbHelp);
         this.Controls.Add(this.btnExtract);
         this.Controls.Add(this.btnClose);
         this.Font = new System.Drawing.Font("MS UI Gothic", 9F);
         this.Name = "FormHelp";
         this.Text = "ヘルプ";
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.TextBox tbHelp;
      private System.Windows.Forms.Button btnExtract;
      private System.Windows.Forms.Button btnClose;
   }
}
