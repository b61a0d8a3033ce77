namespace GetuGamen.Forms
{
   partial class UCSoukatsu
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
         this.groupTaisho = new System.Windows.Forms.GroupBox();
         this.label1 = new System.Windows.Forms.Label();
         this.tbYear = new System.Windows.Forms.TextBox();
         this.label2 = new System.Windows.Forms.Label();
         this.tbMonth = new System.Windows.Forms.TextBox();
         this.label3 = new System.Windows.Forms.Label();
         this.labelTaisho = new System.Windows.Forms.Label();
         this.groupMethod = new System.Windows.Forms.GroupBox();
         this.rbTougetsu = new System.Windows.Forms.RadioButton();
         this.rbTsukiokure = new System.Windows.Forms.RadioButton();
         this.rbTsukiokuri = new System.Windows.Forms.RadioButton();
         this.rbHenrei = new System.Windows.Forms.RadioButton();
         this.groupUchiwake = new System.Windows.Forms.GroupBox();
         this.rbUchiwakePrint = new System.Windows.Forms.RadioButton();
         this.rbUchiwakeOnly = new System.Windows.Forms.RadioButton();
         this.rbUchiwakeNone = new System.Windows.Forms.RadioButton();
         this.btnStart = new System.Windows.Forms.Button();
         this.groupTaisho.SuspendLayout();
         this.groupMethod.SuspendLayout();
         this.groupUchiwake.SuspendLayout();
         this.SuspendLayout();
         // 
         // groupTaisho
         // 
         this.groupTaisho.Controls.Add(this.label1);
         this.groupTaisho.Controls.Add(this.tbYear);
         this.groupTaisho.Controls.Add(this.label2);
         this.groupTaisho.Controls.Add(this.tbMonth);
         this.groupTaisho.Controls.Add(this.label3);
         this.groupTaisho.Controls.Add(this.labelTaisho);
         this.groupTaisho.Location = new System.Drawing.Point(12, 8);
         this.groupTaisho.Name = "groupTaisho";
         this.groupTaisho.Size = new System.Drawing.Size(720, 90);
         this.groupTaisho.TabIndex = 0;
         this.groupTaisho.TabStop = false;
         this.groupTaisho.Text = "請求年月";
         // 
         // label1
         // 
         this.label1.AutoSize = true;
         this.label1.Location = new System.Drawing.Point(14, 28);
         this.label1.Name = "label1";
         this.label1.Text = "西暦";
         // 
         // tbYear
         // 
         this.tbYear.Location = new System.Drawing.Point(59, 24);
         this.tbYear.Name = "tbYear";
         this.tbYear.Size = new System.Drawing.Size(54, 23);
         this.tbYear.TabIndex = 1;
         // 
         // label2
         // 
         this.label2.AutoSize = true;
         this.label2.Location = new System.Drawing.Point(117, 28);
         this.label2.Name = "label2";
         this.label2.Text = "年";
         // 
         // tbMonth
         // 
         this.tbMonth.Location = new System.Drawing.Point(153, 24);
         this.tbMonth.Name = "tbMonth";
         this.tbMonth.Size = new System.Drawing.Size(28, 23);
         this.tbMonth.TabIndex = 2;
         // 
         // label3
         // 
         this.label3.AutoSize = true;
         this.label3.Location = new System.Drawing.Point(185, 28);
         this.label3.Name = "label3";
         this.label3.Text = "月";
         // 
         // labelTaisho
         // 
         this.labelTaisho.Location = new System.Drawing.Point(221, 20);
         this.labelTaisho.Name = "labelTaisho";
         this.labelTaisho.Size = new System.Drawing.Size(490, 60);
         // 
         // groupMethod
         // 
         this.groupMethod.Controls.Add(this.rbTougetsu);
         this.groupMethod.Controls.Add(this.rbTsukiokure);
         this.groupMethod.Controls.Add(this.rbTsukiokuri);
         this.groupMethod.Controls.Add(this.rbHenrei);
         this.groupMethod.Location = new System.Drawing.Point(12, 108);
         this.groupMethod.Name = "groupMethod";
         this.groupMethod.Size = new System.Drawing.Size(720, 60);
         this.groupMethod.TabIndex = 3;
         this.groupMethod.TabStop = false;
         this.groupMethod.Text = "請求区分";
         // 
         // rbTougetsu
         // 
         this.rbTougetsu.AutoSize = true;
         this.rbTougetsu.Checked = true;
         this.rbTougetsu.Location = new System.Drawing.Point(16, 26);
         this.rbTougetsu.Name = "rbTougetsu";
         this.rbTougetsu.TabIndex = 0;
         this.rbTougetsu.TabStop = true;
         this.rbTougetsu.Text = "当月分";
         // 
         // rbTsukiokure
         // 
         this.rbTsukiokure.AutoSize = true;
         this.rbTsukiokure.Location = new System.Drawing.Point(136, 26);
         this.rbTsukiokure.Name = "rbTsukiokure";
         this.rbTsukiokure.TabIndex = 1;
         this.rbTsukiokure.Text = "月遅れ";
         // 
         // rbTsukiokuri
         // 
         this.rbTsukiokuri.AutoSize = true;
         this.rbTsukiokuri.Location = new System.Drawing.Point(256, 26);
         this.rbTsukiokuri.Name = "rbTsukiokuri";
         this.rbTsukiokuri.TabIndex = 2;
         this.rbTsukiokuri.Text = "月送り";
         // 
         // rbHenrei
         // 
         this.rbHenrei.AutoSize = true;
         this.rbHenrei.Location = new System.Drawing.Point(376, 26);
         this.rbHenrei.Name = "rbHenrei";
         this.rbHenrei.TabIndex = 3;
         this.rbHenrei.Text = "返戻";
         // 
         // groupUchiwake
         // 
         this.groupUchiwake.Controls.Add(this.rbUchiwakePrint);
         this.groupUchiwake.Controls.Add(this.rbUchiwakeOnly);
         this.groupUchiwake.Controls.Add(this.rbUchiwakeNone);
         this.groupUchiwake.Location = new System.Drawing.Point(12, 178);
         this.groupUchiwake.Name = "groupUchiwake";
         this.groupUchiwake.Size = new System.Drawing.Size(720, 60);
         this.groupUchiwake.TabIndex = 4;
         this.groupUchiwake.TabStop = false;
         this.groupUchiwake.Text = "保険者別診療内訳書";
         // 
         // rbUchiwakePrint
         // 
         this.rbUchiwakePrint.AutoSize = true;
         this.rbUchiwakePrint.Checked = true;
         this.rbUchiwakePrint.Location = new System.Drawing.Point(16, 26);
         this.rbUchiwakePrint.Name = "rbUchiwakePrint";
         this.rbUchiwakePrint.TabIndex = 0;
         this.rbUchiwakePrint.TabStop = true;
         this.rbUchiwakePrint.Text = "請求書と一緒に出力する";
         // 
         // rbUchiwakeOnly
         // 
         this.rbUchiwakeOnly.AutoSize = true;
         this.rbUchiwakeOnly.Location = new System.Drawing.Point(256, 26);
         this.rbUchiwakeOnly.Name = "rbUchiwakeOnly";
         this.rbUchiwakeOnly.TabIndex = 1;
         this.rbUchiwakeOnly.Text = "内訳書だけを出力する";
         // 
         // rbUchiwakeNone
         // 
         this.rbUchiwakeNone.AutoSize = true;
         this.rbUchiwakeNone.Location = new System.Drawing.Point(496, 26);
         this.rbUchiwakeNone.Name = "rbUchiwakeNone";
         this.rbUchiwakeNone.TabIndex = 2;
         this.rbUchiwakeNone.Text = "出力しない";
         // 
         // btnStart
         // 
         this.btnStart.Location = new System.Drawing.Point(12, 252);
         this.btnStart.Name = "btnStart";
         this.btnStart.Size = new System.Drawing.Size(171, 45);
         this.btnStart.TabIndex = 5;
         this.btnStart.Text = "出力開始";
         this.btnStart.UseVisualStyleBackColor = true;
         this.btnStart.Click += new System.EventHandler(this.btnStart_Click);
         // 
         // UCSoukatsu
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.Controls.Add(this.groupTaisho);
         this.Controls.Add(this.groupMethod);
         this.Controls.Add(this.groupUchiwake);
         this.Controls.Add(this.btnStart);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.Margin = new System.Windows.Forms.Padding(4);
         this.Name = "UCSoukatsu";
         this.Size = new System.Drawing.Size(758, 496);
         this.groupTaisho.ResumeLayout(false);
         this.groupTaisho.PerformLayout();
         this.groupMethod.ResumeLayout(false);
         this.groupMethod.PerformLayout();
         this.groupUchiwake.ResumeLayout(false);
         this.groupUchiwake.PerformLayout();
         this.ResumeLayout(false);
      }

      private System.Windows.Forms.GroupBox groupTaisho;
      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.TextBox tbYear;
      private System.Windows.Forms.Label label2;
      private System.Windows.Forms.TextBox tbMonth;
      private System.Windows.Forms.Label label3;
      private System.Windows.Forms.Label labelTaisho;
      private System.Windows.Forms.GroupBox groupMethod;
      private System.Windows.Forms.RadioButton rbTougetsu;
      private System.Windows.Forms.RadioButton rbTsukiokure;
      private System.Windows.Forms.RadioButton rbTsukiokuri;
      private System.Windows.Forms.RadioButton rbHenrei;
      private System.Windows.Forms.GroupBox groupUchiwake;
      private System.Windows.Forms.RadioButton rbUchiwakePrint;
      private System.Windows.Forms.RadioButton rbUchiwakeOnly;
      private System.Windows.Forms.RadioButton rbUchiwakeNone;
      private System.Windows.Forms.Button btnStart;
   }
}
