namespace GetuGamen.Forms
{
   partial class FormMakeFD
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
         this.labelMessage = new System.Windows.Forms.Label();
         this.label1 = new System.Windows.Forms.Label();
         this.tbYear = new System.Windows.Forms.TextBox();
         this.label2 = new System.Windows.Forms.Label();
         this.tbMonth = new System.Windows.Forms.TextBox();
         this.label3 = new System.Windows.Forms.Label();
         this.label4 = new System.Windows.Forms.Label();
         this.cbKind = new System.Windows.Forms.ComboBox();
         this.btnNext = new System.Windows.Forms.Button();
         this.btnClose = new System.Windows.Forms.Button();
         this.SuspendLayout();
         // 
         // labelMessage
         // 
         this.labelMessage.Location = new System.Drawing.Point(16, 12);
         this.labelMessage.Name = "labelMessage";
         this.labelMessage.Size = new System.Drawing.Size(440, 40);
         this.labelMessage.TabIndex = 0;
         this.labelMessage.Text = "計算済みのレセプトから、用紙仕訳をせずに電算ファイルを作成します。";
         // 
         // label1
         // 
         this.label1.AutoSize = true;
         this.label1.Location = new System.Drawing.Point(16, 64);
         this.label1.Name = "label1";
         this.label1.Size = new System.Drawing.Size(72, 16);
         this.label1.TabIndex = 1;
         this.label1.Text = "請求年月";
         // 
         // tbYear
         // 
         this.tbYear.Location = new System.Drawing.Point(128, 60);
         this.tbYear.Name = "tbYear";
         this.tbYear.Size = new System.Drawing.Size(60, 23);
         this.tbYear.TabIndex = 2;
         // 
         // label2
         // 
         this.label2.AutoSize = true;
         this.label2.Location = new System.Drawing.Point(192, 64);
         this.label2.Name = "label2";
         this.label2.Size = new System.Drawing.Size(24, 16);
         this.label2.TabIndex = 3;
         this.label2.Text = "年";
         // 
         // tbMonth
         // 
         this.tbMonth.Location = new System.Drawing.Point(220, 60);
         this.tbMonth.Name = "tbMonth";
         this.tbMonth.Size = new System.Drawing.Size(40, 23);
         this.tbMonth.TabIndex = 4;
         // 
         // label3
         // 
         this.label3.AutoSize = true;
         this.label3.Location = new System.Drawing.Point(264, 64);
         this.label3.Name = "label3";
         this.label3.Size = new System.Drawing.Size(24, 16);
         this.label3.TabIndex = 5;
         this.label3.Text = "月";
         // 
         // label4
         // 
         this.label4.AutoSize = true;
         this.label4.Location = new System.Drawing.Point(16, 100);
         this.label4.Name = "label4";
         this.label4.Size = new System.Drawing.Size(104, 16);
         this.label4.TabIndex = 6;
         this.label4.Text = "レセプト種類";
         // 
         // cbKind
         // 
         this.cbKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
         this.cbKind.Location = new System.Drawing.Point(128, 96);
         this.cbKind.Name = "cbKind";
         this.cbKind.Size = new System.Drawing.Size(220, 24);
         this.cbKind.TabIndex = 7;
         // 
         // btnNext
         // 
         this.btnNext.Location = new System.Drawing.Point(208, 140);
         this.btnNext.Name = "btnNext";
         this.btnNext.Size = new System.Drawing.Size(120, 34);
         this.btnNext.TabIndex = 8;
         this.btnNext.Text = "作成";
         this.btnNext.UseVisualStyleBackColor = true;
         this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
         // 
         // btnClose
         // 
         this.btnClose.Location = new System.Drawing.Point(336, 140);
         this.btnClose.Name = "btnClose";
         this.btnClose.Size = new System.Drawing.Size(120, 34);
         this.btnClose.TabIndex = 9;
         this.btnClose.Text = "閉じる";
         this.btnClose.UseVisualStyleBackColor = true;
         this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
         // 
         // FormMakeFD
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(472, 188);
         this.Controls.Add(this.btnClose);
         this.Controls.Add(this.btnNext);
         this.Controls.Add(this.cbKind);
         this.Controls.Add(this.label4);
         this.Controls.Add(this.label3);
         this.Controls.Add(this.tbMonth);
         this.Controls.Add(this.label2);
         this.Controls.Add(this.tbYear);
         this.Controls.Add(this.label1);
         this.Controls.Add(this.labelMessage);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Margin = new System.Windows.Forms.Padding(4);
         this.MaximizeBox = false;
         this.MinimizeBox = false;
         this.Name = "FormMakeFD";
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
         this.Text = "電算ファイル作成";
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelMessage;
      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.TextBox tbYear;
      private System.Windows.Forms.Label label2;
      private System.Windows.Forms.TextBox tbMonth;
      private System.Windows.Forms.Label label3;
      private System.Windows.Forms.Label label4;
      private System.Windows.Forms.ComboBox cbKind;
      private System.Windows.Forms.Button btnNext;
      private System.Windows.Forms.Button btnClose;
   }
}
