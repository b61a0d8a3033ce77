namespace GetuGamen.Forms
{
   partial class FormJoukenShitei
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
         this.cbDoctor = new System.Windows.Forms.CheckBox();
         this.tbDoctor = new System.Windows.Forms.TextBox();
         this.cbByoutou = new System.Windows.Forms.CheckBox();
         this.tbByoutou = new System.Windows.Forms.TextBox();
         this.cbShinryoka = new System.Windows.Forms.CheckBox();
         this.tbShinryoka = new System.Windows.Forms.TextBox();
         this.cbSkip = new System.Windows.Forms.CheckBox();
         this.tbSkip = new System.Windows.Forms.TextBox();
         this.btnOK = new System.Windows.Forms.Button();
         this.btnClear = new System.Windows.Forms.Button();
         this.btnCancel = new System.Windows.Forms.Button();
         this.SuspendLayout();
         // 
         // labelInfo
         // 
         this.labelInfo.Location = new System.Drawing.Point(16, 12);
         this.labelInfo.Name = "labelInfo";
         this.labelInfo.Size = new System.Drawing.Size(440, 40);
         this.labelInfo.TabIndex = 0;
         this.labelInfo.Text = "チェックを入れた条件に合う患者のレセプトだけを計算します（コードは当月の来院のもの）。";
         // 
         // cbDoctor
         // 
         this.cbDoctor.AutoSize = true;
         this.cbDoctor.Location = new System.Drawing.Point(16, 62);
         this.cbDoctor.Name = "cbDoctor";
         this.cbDoctor.Size = new System.Drawing.Size(220, 20);
         this.cbDoctor.TabIndex = 1;
         this.cbDoctor.Text = "担当医コード";
         this.cbDoctor.UseVisualStyleBackColor = true;
         // 
         // tbDoctor
         // 
         this.tbDoctor.Location = new System.Drawing.Point(260, 60);
         this.tbDoctor.Name = "tbDoctor";
         this.tbDoctor.Size = new System.Drawing.Size(100, 23);
         this.tbDoctor.TabIndex = 2;
         // 
         // cbByoutou
         // 
         this.cbByoutou.AutoSize = true;
         this.cbByoutou.Location = new System.Drawing.Point(16, 98);
         this.cbByoutou.Name = "cbByoutou";
         this.cbByoutou.Size = new System.Drawing.Size(220, 20);
         this.cbByoutou.TabIndex = 3;
         this.cbByoutou.Text = "病棟コード";
         this.cbByoutou.UseVisualStyleBackColor = true;
         // 
         // tbByoutou
         // 
         this.tbByoutou.Location = new System.Drawing.Point(260, 96);
         this.tbByoutou.Name = "tbByoutou";
         this.tbByoutou.Size = new System.Drawing.Size(100, 23);
         this.tbByoutou.TabIndex = 4;
         // 
         // cbShinryoka
         // 
         this.cbShinryoka.AutoSize = true;
         this.cbShinryoka.Location = new System.Drawing.Point(16, 134);
         this.cbShinryoka.Name = "cbShinryoka";
         this.cbShinryoka.Size = new System.Drawing.Size(220, 20);
         this.cbShinryoka.TabIndex = 5;
         this.cbShinryoka.Text = "診療科コード";
         this.cbShinryoka.UseVisualStyleBackColor = true;
         // 
         // tbShinryoka
         // 
         this.tbShinryoka.Location = new System.Drawing.Point(260, 132);
         this.tbShinryoka.Name = "tbShinryoka";
         this.tbShinryoka.Size = new System.Drawing.Size(100, 23);
         this.tbShinryoka.TabIndex = 6;
         // 
         // cbSkip
         // 
         this.cbSkip.AutoSize = true;
         this.cbSkip.Location = new System.Drawing.Point(16, 170);
         this.cbSkip.Name = "cbSkip";
         this.cbSkip.Size = new System.Drawing.Size(220, 20);
         this.cbSkip.TabIndex = 7;
         this.cbSkip.Text = "先頭からスキップする件数";
         this.cbSkip.UseVisualStyleBackColor = true;
         // 
         // tbSkip
         // 
         this.tbSkip.Location = new System.Drawing.Point(260, 168);
         this.tbSkip.Name = "tbSkip";
         this.tbSkip.Size = new System.Drawing.Size(100, 23);
         this.tbSkip.TabIndex = 8;
         // 
         // btnOK
         // 
         this.btnOK.Location = new System.Drawing.Point(136, 212);
         this.btnOK.Name = "btnOK";
         this.btnOK.Size = new System.Drawing.Size(100, 28);
         this.btnOK.TabIndex = 9;
         this.btnOK.Text = "OK";
         this.btnOK.UseVisualStyleBackColor = true;
         this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
         // 
         // btnClear
         // 
         this.btnClear.Location = new System.Drawing.Point(246, 212);
         this.btnClear.Name = "btnClear";
         this.btnClear.Size = new System.Drawing.Size(100, 28);
         this.btnClear.TabIndex = 10;
         this.btnClear.Text = "解除";
         this.btnClear.UseVisualStyleBackColor = true;
         this.btnClear.Click += new System.EventHandler(this.btnClear_Click);
         // 
         // btnCancel
         // 
         this.btnCancel.Location = new System.Drawing.Point(356, 212);
         this.btnCancel.Name = "btnCancel";
         this.btnCancel.Size = new System.Drawing.Size(100, 28);
         this.btnCancel.TabIndex = 11;
         this.btnCancel.Text = "キャンセル";
         this.btnCancel.UseVisualStyleBackColor = true;
         this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
         // 
         // FormJoukenShitei
         // 
         this.AcceptButton = this.btnOK;
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.CancelButton = this.btnCancel;
         this.ClientSize = new System.Drawing.Size(472, 256);
         this.Controls.Add(this.tbDoctor);
         this.Controls.Add(this.cbDoctor);
         this.Controls.Add(this.tbByoutou);
         this.Controls.Add(this.cbByoutou);
         this.Controls.Add(this.tbShinryoka);
         this.Controls.Add(this.cbShinryoka);
         this.Controls.Add(this.tbSkip);
         this.Controls.Add(this.cbSkip);
         this.Controls.Add(this.btnOK);
         this.Controls.Add(this.btnClear);
         this.Controls.Add(this.btnCancel);
         this.Controls.Add(this.labelInfo);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Margin = new System.Windows.Forms.Padding(4);
         this.MaximizeBox = false;
         this.MinimizeBox = false;
         this.Name = "FormJoukenShitei";
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
         this.Text = "条件指定";
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelInfo;
      private System.Windows.Forms.CheckBox cbDoctor;
      private System.Windows.Forms.TextBox tbDoctor;
      private System.Windows.Forms.CheckBox cbByoutou;
      private System.Windows.Forms.TextBox tbByoutou;
      private System.Windows.Forms.CheckBox cbShinryoka;
      private System.Windows.Forms.TextBox tbShinryoka;
      private System.Windows.Forms.CheckBox cbSkip;
      private System.Windows.Forms.TextBox tbSkip;
      private System.Windows.Forms.Button btnOK;
      private System.Windows.Forms.Button btnClear;
      private System.Windows.Forms.Button btnCancel;
   }
}
