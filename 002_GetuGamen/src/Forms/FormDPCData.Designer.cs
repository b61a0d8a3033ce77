namespace GetuGamen.Forms
{
   partial class FormDPCData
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
         this.label1 = new System.Windows.Forms.Label();
         this.tbYear = new System.Windows.Forms.TextBox();
         this.label2 = new System.Windows.Forms.Label();
         this.tbMonth = new System.Windows.Forms.TextBox();
         this.label3 = new System.Windows.Forms.Label();
         this.rbNyuin = new System.Windows.Forms.RadioButton();
         this.rbGairai = new System.Windows.Forms.RadioButton();
         this.label4 = new System.Windows.Forms.Label();
         this.tbFolder = new System.Windows.Forms.TextBox();
         this.btnFolder = new System.Windows.Forms.Button();
         this.labelStatus = new System.Windows.Forms.Label();
         this.btnStart = new System.Windows.Forms.Button();
         this.btnClose = new System.Windows.Forms.Button();
         this.SuspendLayout();
         // 
         // label1
         // 
         this.label1.AutoSize = true;
         this.label1.Location = new System.Drawing.Point(16, 20);
         this.label1.Name = "label1";
         this.label1.Size = new System.Drawing.Size(72, 16);
         this.label1.TabIndex = 0;
         this.label1.Text = "診療年月";
         // 
         // tbYear
         // 
         this.tbYear.Location = new System.Drawing.Point(100, 16);
         this.tbYear.Name = "tbYear";
         this.tbYear.Size = new System.Drawing.Size(60, 23);
         this.tbYear.TabIndex = 1;
         // 
         // label2
         // 
         this.label2.AutoSize = true;
         this.label2.Location = new System.Drawing.Point(164, 20);
         this.label2.Name = "label2";
         this.label2.Size = new System.Drawing.Size(24, 16);
         this.label2.TabIndex = 2;
         this.label2.Text = "年";
         // 
         // tbMonth
         // 
         this.tbMonth.Location = new System.Drawing.Point(192, 16);
         this.tbMonth.Name = "tbMonth";
         this.tbMonth.Size = new System.Drawing.Size(40, 23);
         this.tbMonth.TabIndex = 3;
         // 
         // label3
         // 
         this.label3.AutoSize = true;
         this.label3.Location = new System.Drawing.Point(236, 20);
         this.label3.Name = "label3";
         this.label3.Size = new System.Drawing.Size(24, 16);
         this.label3.TabIndex = 4;
         this.label3.Text = "月";
         // 
         // rbNyuin
         // 
         this.rbNyuin.AutoSize = true;
         this.rbNyuin.Checked = true;
         this.rbNyuin.Location = new System.Drawing.Point(16, 52);
         this.rbNyuin.Name = "rbNyuin";
         this.rbNyuin.Size = new System.Drawing.Size(140, 20);
         this.rbNyuin.TabIndex = 5;
         this.rbNyuin.TabStop = true;
         this.rbNyuin.Text = "入院（EFn）";
         this.rbNyuin.UseVisualStyleBackColor = true;
         // 
         // rbGairai
         // 
         this.rbGairai.AutoSize = true;
         this.rbGairai.Location = new System.Drawing.Point(170, 52);
         this.rbGairai.Name = "rbGairai";
         this.rbGairai.Size = new System.Drawing.Size(140, 20);
         this.rbGairai.TabIndex = 6;
         this.rbGairai.Text = "外来（EFg）";
         this.rbGairai.UseVisualStyleBackColor = true;
         // 
         // label4
         // 
         this.label4.AutoSize = true;
         this.label4.Location = new System.Drawing.Point(16, 86);
         this.label4.Name = "label4";
         this.label4.Size = new System.Drawing.Size(120, 16);
         this.label4.TabIndex = 7;
         this.label4.Text = "出力先フォルダ";
         // 
         // tbFolder
         // 
         this.tbFolder.Location = new System.Drawing.Point(16, 108);
         this.tbFolder.Name = "tbFolder";
         this.tbFolder.Size = new System.Drawing.Size(416, 23);
         this.tbFolder.TabIndex = 8;
         // 
         // btnFolder
         // 
         this.btnFolder.Location = new System.Drawing.Point(440, 104);
         this.btnFolder.Name = "btnFolder";
         this.btnFolder.Size = new System.Drawing.Size(100, 30);
         this.btnFolder.TabIndex = 9;
         this.btnFolder.Text = "参照";
         this.btnFolder.UseVisualStyleBackColor = true;
         this.btnFolder.Click += new System.EventHandler(this.btnFolder_Click);
         // 
         // labelStatus
         // 
         this.labelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
         this.labelStatus.Location = new System.Drawing.Point(16, 144);
         this.labelStatus.Name = "labelStatus";
         this.labelStatus.Size = new System.Drawing.Size(524, 56);
         this.labelStatus.TabIndex = 10;
         // 
         // btnStart
         // 
         this.btnStart.Location = new System.Drawing.Point(292, 210);
         this.btnStart.Name = "btnStart";
         this.btnStart.Size = new System.Drawing.Size(120, 34);
         this.btnStart.TabIndex = 11;
         this.btnStart.Text = "作成";
         this.btnStart.UseVisualStyleBackColor = true;
         this.btnStart.Click += new System.EventHandler(this.btnStart_Click);
         // 
         // btnClose
         // 
         this.btnClose.Location = new System.Drawing.Point(420, 210);
         this.btnClose.Name = "btnClose";
         this.btnClose.Size = new System.Drawing.Size(120, 34);
         this.btnClose.TabIndex = 12;
         this.btnClose.Text = "閉じる";
         this.btnClose.UseVisualStyleBackColor = true;
         this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
         // 
         // FormDPCData
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(556, 258);
         this.Controls.Add(this.btnClose);
         this.Controls.Add(this.btnStart);
         this.Controls.Add(this.labelStatus);
         this.Controls.Add(this.btnFolder);
         this.Controls.Add(this.tbFolder);
         this.Controls.Add(this.label4);
         this.Controls.Add(this.rbGairai);
         this.Controls.Add(this.rbNyuin);
         this.Controls.Add(this.label3);
         this.Controls.Add(this.tbMonth);
         this.Controls.Add(this.label2);
         this.Controls.Add(this.tbYear);
         this.Controls.Add(this.label1);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Margin = new System.Windows.Forms.Padding(4);
         this.MaximizeBox = false;
         this.MinimizeBox = false;
         this.Name = "FormDPCData";
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
         this.Text = "EF/Kファイル作成";
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.TextBox tbYear;
      private System.Windows.Forms.Label label2;
      private System.Windows.Forms.TextBox tbMonth;
      private System.Windows.Forms.Label label3;
      private System.Windows.Forms.RadioButton rbNyuin;
      private System.Windows.Forms.RadioButton rbGairai;
      private System.Windows.Forms.Label label4;
      private System.Windows.Forms.TextBox tbFolder;
      private System.Windows.Forms.Button btnFolder;
      private System.Windows.Forms.Label labelStatus;
      private System.Windows.Forms.Button btnStart;
      private System.Windows.Forms.Button btnClose;
   }
}
