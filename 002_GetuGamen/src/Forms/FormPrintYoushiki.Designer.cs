namespace GetuGamen.Forms
{
   partial class FormPrintYoushiki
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
         this.labelTitle = new System.Windows.Forms.Label();
         this.label1 = new System.Windows.Forms.Label();
         this.tbFromYear = new System.Windows.Forms.TextBox();
         this.label2 = new System.Windows.Forms.Label();
         this.tbFromMonth = new System.Windows.Forms.TextBox();
         this.label3 = new System.Windows.Forms.Label();
         this.tbToYear = new System.Windows.Forms.TextBox();
         this.label4 = new System.Windows.Forms.Label();
         this.tbToMonth = new System.Windows.Forms.TextBox();
         this.label5 = new System.Windows.Forms.Label();
         this.btnPrint = new System.Windows.Forms.Button();
         this.btnClose = new System.Windows.Forms.Button();
         this.labelStatus = new System.Windows.Forms.Label();
         this.SuspendLayout();
         // 
         // labelTitle
         // 
         this.labelTitle.Location = new System.Drawing.Point(12, 9);
         this.labelTitle.Name = "labelTitle";
         this.labelTitle.Size = new System.Drawing.Size(396, 32);
         this.labelTitle.TabIndex = 0;
         // 
         // label1
         // 
         this.label1.AutoSize = true;
         this.label1.Location = new System.Drawing.Point(12, 54);
         this.label1.Name = "label1";
         this.label1.Size = new System.Drawing.Size(53, 12);
         this.label1.TabIndex = 1;
         this.label1.Text = "診療年月";
         // 
         // tbFromYear
         // 
         this.tbFromYear.Location = new System.Drawing.Point(72, 50);
         this.tbFromYear.Name = "tbFromYear";
         this.tbFromYear.Size = new System.Drawing.Size(44, 19);
         this.tbFromYear.TabIndex = 2;
         // 
         // label2
         // 
         this.label2.AutoSize = true;
         this.label2.Location = new System.Drawing.Point(118, 54);
         this.label2.Name = "label2";
         this.label2.Size = new System.Drawing.Size(17, 12);
         this.label2.TabIndex = 3;
         this.label2.Text = "年";
         // 
         // tbFromMonth
         // 
         this.tbFromMonth.Location = new System.Drawing.Point(138, 50);
         this.tbFromMonth.Name = "tbFromMonth";
         this.tbFromMonth.Size = new System.Drawing.Size(28, 19);
         this.tbFromMonth.TabIndex = 4;
         // 
         // label3
         // 
         this.label3.AutoSize = true;
         this.label3.Location = new System.Drawing.Point(168, 54);
         this.label3.Name = "label3";
         this.label3.Size = new System.Drawing.Size(29, 12);
         this.label3.TabIndex = 5;
         this.label3.Text = "月～";
         // 
         // tbToYear
         // 
         this.tbToYear.Location = new System.Drawing.Point(200, 50);
         this.tbToYear.Name = "tbToYear";
         this.tbToYear.Size = new System.Drawing.Size(44, 19);
         this.tbToYear.TabIndex = 6;
         // 
         // label4
         // 
         this.label4.AutoSize = true;
         this.label4.Location = new System.Drawing.Point(246, 54);
         this.label4.Name = "label4";
         this.label4.Size = new System.Drawing.Size(17, 12);
         this.label4.TabIndex = 7;
         this.label4.Text = "年";
         // 
         // tbToMonth
         // 
         this.tbToMonth.Location = new System.Drawing.Point(266, 50);
         this.tbToMonth.Name = "tbToMonth";
         this.tbToMonth.Size = new System.Drawing.Size(28, 19);
         this.tbToMonth.TabIndex = 8;
         // 
         // label5
         // 
         this.label5.AutoSize = true;
         this.label5.Location = new System.Drawing.Point(296, 54);
         this.label5.Name = "label5";
         this.label5.Size = new System.Drawing.Size(53, 12);
         this.label5.TabIndex = 9;
         this.label5.Text = "月診療分";
         // 
         // btnPrint
         // 
         this.btnPrint.Location = new System.Drawing.Point(12, 84);
         this.btnPrint.Name = "btnPrint";
         this.btnPrint.Size = new System.Drawing.Size(100, 30);
         this.btnPrint.TabIndex = 10;
         this.btnPrint.Text = "印刷";
         this.btnPrint.UseVisualStyleBackColor = true;
         this.btnPrint.Click += new System.EventHandler(this.btnPrint_Click);
         // 
         // btnClose
         // 
         this.btnClose.Location = new System.Drawing.Point(308, 84);
         this.btnClose.Name = "btnClose";
         this.btnClose.Size = new System.Drawing.Size(100, 30);
         this.btnClose.TabIndex = 11;
         this.btnClose.Text = "閉じる";
         this.btnClose.UseVisualStyleBackColor = true;
         this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
         // 
         // labelStatus
         // 
         this.labelStatus.Location = new System.Drawing.Point(12, 124);
         this.labelStatus.Name = "labelStatus";
         this.labelStatus.Size = new System.Drawing.Size(396, 16);
         this.labelStatus.TabIndex = 12;
         // 
         // FormPrintYoushiki
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(420, 150);
         this.Controls.Add(this.labelTitle);
         this.Controls.Add(this.label1);
         this.Controls.Add(this.tbFromYear);
         this.Controls.Add(this.label2);
         this.Controls.Add(this.tbFromMonth);
         this.Controls.Add(this.label3);
         this.Controls.Add(this.tbToYear);
         this.Controls.Add(this.label4);
         this.Controls.Add(this.tbToMonth);
         this.Controls.Add(this.label5);
         this.Controls.Add(this.btnPrint);
         this.Controls.Add(this.btnClose);
         this.Controls.Add(this.labelStatus);
         this.Font = new System.Drawing.Font("MS UI Gothic", 9F);
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Name = "FormPrintYoushiki";
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelTitle;
      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.TextBox tbFromYear;
      private System.Windows.Forms.Label label2;
      private System.Windows.Forms.TextBox tbFromMonth;
      private System.Windows.Forms.Label label3;
      private System.Windows.Forms.TextBox tbToYear;
      private System.Windows.Forms.Label label4;
      private System.Windows.Forms.TextBox tbToMonth;
      private System.Windows.Forms.Label label5;
      private System.Windows.Forms.Button btnPrint;
      private System.Windows.Forms.Button btnClose;
      private System.Windows.Forms.Label labelStatus;
   }
}
