namespace GetuGamen.Forms
{
   partial class FormInsatsuJouken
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
         this.cbKarirece = new System.Windows.Forms.CheckBox();
         this.grpTensuu = new System.Windows.Forms.GroupBox();
         this.rbTensuuAll = new System.Windows.Forms.RadioButton();
         this.rbTensuuIjyou = new System.Windows.Forms.RadioButton();
         this.rbTensuuMiman = new System.Windows.Forms.RadioButton();
         this.tbTensuu = new System.Windows.Forms.TextBox();
         this.labelTen = new System.Windows.Forms.Label();
         this.grpMarucho = new System.Windows.Forms.GroupBox();
         this.rbMaruchoAll = new System.Windows.Forms.RadioButton();
         this.rbMaruchoOnly = new System.Windows.Forms.RadioButton();
         this.rbMaruchoNot = new System.Windows.Forms.RadioButton();
         this.grpRdt = new System.Windows.Forms.GroupBox();
         this.cbRdtRc = new System.Windows.Forms.CheckBox();
         this.cbRdtSh = new System.Windows.Forms.CheckBox();
         this.cbRdtKo = new System.Windows.Forms.CheckBox();
         this.cbBeteran = new System.Windows.Forms.CheckBox();
         this.btnOK = new System.Windows.Forms.Button();
         this.btnCancel = new System.Windows.Forms.Button();
         this.grpTensuu.SuspendLayout();
         this.grpMarucho.SuspendLayout();
         this.grpRdt.SuspendLayout();
         this.SuspendLayout();
         // 
         // cbKarirece
         // 
         this.cbKarirece.Location = new System.Drawing.Point(16, 16);
         this.cbKarirece.Name = "cbKarirece";
         this.cbKarirece.Size = new System.Drawing.Size(440, 20);
         this.cbKarirece.TabIndex = 0;
         this.cbKarirece.Text = "仮レセプトを出力する（請求には使えません）";
         this.cbKarirece.UseVisualStyleBackColor = true;

         // 
         // grpTensuu
         // 
         this.grpTensuu.Location = new System.Drawing.Point(16, 48);
         this.grpTensuu.Name = "grpTensuu";
         this.grpTensuu.Size = new System.Drawing.Size(440, 96);
         this.grpTensuu.TabIndex = 1;
         this.grpTensuu.Text = "点数";

         // 
         // rbTensuuAll
         // 
         this.rbTensuuAll.Location = new System.Drawing.Point(12, 24);
         this.rbTensuuAll.Name = "rbTensuuAll";
         this.rbTensuuAll.Size = new System.Drawing.Size(100, 20);
         this.rbTensuuAll.TabIndex = 0;
         this.rbTensuuAll.Text = "すべて";
         this.rbTensuuAll.UseVisualStyleBackColor = true;

         // 
         // rbTensuuIjyou
         // 
         this.rbTensuuIjyou.Location = new System.Drawing.Point(12, 52);
         this.rbTensuuIjyou.Name = "rbTensuuIjyou";
         this.rbTensuuIjyou.Size = new System.Drawing.Size(80, 20);
         this.rbTensuuIjyou.TabIndex = 1;
         this.rbTensuuIjyou.Text = "以上";
         this.rbTensuuIjyou.UseVisualStyleBackColor = true;

         // 
         // rbTensuuMiman
         // 
         this.rbTensuuMiman.Location = new System.Drawing.Point(100, 52);
         this.rbTensuuMiman.Name = "rbTensuuMiman";
         this.rbTensuuMiman.Size = new System.Drawing.Size(80, 20);
         this.rbTensuuMiman.TabIndex = 2;
         this.rbTensuuMiman.Text = "未満";
         this.rbTensuuMiman.UseVisualStyleBackColor = true;

         // 
         // tbTensuu
         // 
         this.tbTensuu.Location = new System.Drawing.Point(200, 50);
         this.tbTensuu.Name = "tbTensuu";
         this.tbTensuu.Size = new System.Drawing.Size(100, 23);
         this.tbTensuu.TabIndex = 3;

         // 
         // labelTen
         // 
         this.labelTen.Location = new System.Drawing.Point(306, 54);
         this.labelTen.Name = "labelTen";
         this.labelTen.Size = new System.Drawing.Size(120, 20);
         this.labelTen.TabIndex = 4;
         this.labelTen.Text = "点のレセプト";

         // 
         // grpMarucho
         // 
         this.grpMarucho.Location = new System.Drawing.Point(16, 152);
         this.grpMarucho.Name = "grpMarucho";
         this.grpMarucho.Size = new System.Drawing.Size(440, 60);
         this.grpMarucho.TabIndex = 2;
         this.grpMarucho.Text = "長期高額疾病（マル長）";

         // 
         // rbMaruchoAll
         // 
         this.rbMaruchoAll.Location = new System.Drawing.Point(12, 26);
         this.rbMaruchoAll.Name = "rbMaruchoAll";
         this.rbMaruchoAll.Size = new System.Drawing.Size(100, 20);
         this.rbMaruchoAll.TabIndex = 0;
         this.rbMaruchoAll.Text = "すべて";
         this.rbMaruchoAll.UseVisualStyleBackColor = true;

         // 
         // rbMaruchoOnly
         // 
         this.rbMaruchoOnly.Location = new System.Drawing.Point(120, 26);
         this.rbMaruchoOnly.Name = "rbMaruchoOnly";
         this.rbMaruchoOnly.Size = new System.Drawing.Size(130, 20);
         this.rbMaruchoOnly.TabIndex = 1;
         this.rbMaruchoOnly.Text = "マル長のみ";
         this.rbMaruchoOnly.UseVisualStyleBackColor = true;

         // 
         // rbMaruchoNot
         // 
         this.rbMaruchoNot.Location = new System.Drawing.Point(260, 26);
         this.rbMaruchoNot.Name = "rbMaruchoNot";
         this.rbMaruchoNot.Size = new System.Drawing.Size(130, 20);
         this.rbMaruchoNot.TabIndex = 2;
         this.rbMaruchoNot.Text = "マル長以外";
         this.rbMaruchoNot.UseVisualStyleBackColor = true;

         // 
         // grpRdt
         // 
         this.grpRdt.Location = new System.Drawing.Point(16, 220);
         this.grpRdt.Name = "grpRdt";
         this.grpRdt.Size = new System.Drawing.Size(440, 60);
         this.grpRdt.TabIndex = 3;
         this.grpRdt.Text = "療養担当額負担分の出力";

         // 
         // cbRdtRc
         // 
         this.cbRdtRc.Location = new System.Drawing.Point(12, 26);
         this.cbRdtRc.Name = "cbRdtRc";
         this.cbRdtRc.Size = new System.Drawing.Size(72, 20);
         this.cbRdtRc.TabIndex = 0;
         this.cbRdtRc.Text = "労災";
         this.cbRdtRc.UseVisualStyleBackColor = true;

         // 
         // cbRdtSh
         // 
         this.cbRdtSh.Location = new System.Drawing.Point(90, 26);
         this.cbRdtSh.Name = "cbRdtSh";
         this.cbRdtSh.Size = new System.Drawing.Size(72, 20);
         this.cbRdtSh.TabIndex = 1;
         this.cbRdtSh.Text = "社保";
         this.cbRdtSh.UseVisualStyleBackColor = true;

         // 
         // cbRdtKo
         // 
         this.cbRdtKo.Location = new System.Drawing.Point(168, 26);
         this.cbRdtKo.Name = "cbRdtKo";
         this.cbRdtKo.Size = new System.Drawing.Size(72, 20);
         this.cbRdtKo.TabIndex = 2;
         this.cbRdtKo.Text = "国保";
         this.cbRdtKo.UseVisualStyleBackColor = true;

         // 
         // cbBeteran
         // 
         this.cbBeteran.Location = new System.Drawing.Point(246, 26);
         this.cbBeteran.Name = "cbBeteran";
         this.cbBeteran.Size = new System.Drawing.Size(180, 20);
         this.cbBeteran.TabIndex = 3;
         this.cbBeteran.Text = "ベテランモード";
         this.cbBeteran.UseVisualStyleBackColor = true;

         // 
         // btnOK
         // 
         this.btnOK.Location = new System.Drawing.Point(246, 292);
         this.btnOK.Name = "btnOK";
         this.btnOK.Size = new System.Drawing.Size(100, 28);
         this.btnOK.TabIndex = 4;
         this.btnOK.Text = "OK";
         this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
         this.btnOK.UseVisualStyleBackColor = true;

         // 
         // btnCancel
         // 
         this.btnCancel.Location = new System.Drawing.Point(356, 292);
         this.btnCancel.Name = "btnCancel";
         this.btnCancel.Size = new System.Drawing.Size(100, 28);
         this.btnCancel.TabIndex = 5;
         this.btnCancel.Text = "キャンセル";
         this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
         this.btnCancel.UseVisualStyleBackColor = true;

         this.grpTensuu.Controls.Add(this.rbTensuuAll);
         this.grpTensuu.Controls.Add(this.rbTensuuIjyou);
         this.grpTensuu.Controls.Add(this.rbTensuuMiman);
         this.grpTensuu.Controls.Add(this.tbTensuu);
         this.grpTensuu.Controls.Add(this.labelTen);
         this.grpMarucho.Controls.Add(this.rbMaruchoAll);
         this.grpMarucho.Controls.Add(this.rbMaruchoOnly);
         this.grpMarucho.Controls.Add(this.rbMaruchoNot);
         this.grpRdt.Controls.Add(this.cbRdtRc);
         this.grpRdt.Controls.Add(this.cbRdtSh);
         this.grpRdt.Controls.Add(this.cbRdtKo);
         this.grpRdt.Controls.Add(this.cbBeteran);
         // 
         // FormInsatsuJouken
         // 
         this.AcceptButton = this.btnOK;
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.CancelButton = this.btnCancel;
         this.ClientSize = new System.Drawing.Size(472, 336);
         this.Controls.Add(this.btnCancel);
         this.Controls.Add(this.btnOK);
         this.Controls.Add(this.grpRdt);
         this.Controls.Add(this.grpMarucho);
         this.Controls.Add(this.grpTensuu);
         this.Controls.Add(this.cbKarirece);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Margin = new System.Windows.Forms.Padding(4);
         this.MaximizeBox = false;
         this.MinimizeBox = false;
         this.Name = "FormInsatsuJouken";
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
         this.Text = "条件設定";
         this.grpTensuu.ResumeLayout(false);
         this.grpTensuu.PerformLayout();
         this.grpMarucho.ResumeLayout(false);
         this.grpMarucho.PerformLayout();
         this.grpRdt.ResumeLayout(false);
         this.grpRdt.PerformLayout();
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.CheckBox cbKarirece;
      private System.Windows.Forms.GroupBox grpTensuu;
      private System.Windows.Forms.RadioButton rbTensuuAll;
      private System.Windows.Forms.RadioButton rbTensuuIjyou;
      private System.Windows.Forms.RadioButton rbTensuuMiman;
      private System.Windows.Forms.TextBox tbTensuu;
      private System.Windows.Forms.Label labelTen;
      private System.Windows.Forms.GroupBox grpMarucho;
      private System.Windows.Forms.RadioButton rbMaruchoAll;
      private System.Windows.Forms.RadioButton rbMaruchoOnly;
      private System.Windows.Forms.RadioButton rbMaruchoNot;
      private System.Windows.Forms.GroupBox grpRdt;
      private System.Windows.Forms.CheckBox cbRdtRc;
      private System.Windows.Forms.CheckBox cbRdtSh;
      private System.Windows.Forms.CheckBox cbRdtKo;
      private System.Windows.Forms.CheckBox cbBeteran;
      private System.Windows.Forms.Button btnOK;
      private System.Windows.Forms.Button btnCancel;
   }
}
