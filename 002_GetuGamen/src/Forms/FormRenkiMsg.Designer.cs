namespace GetuGamen.Forms
{
   partial class FormRenkiMsg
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
         this.cbNoShowThisTime = new System.Windows.Forms.CheckBox();
         this.cbNoShow = new System.Windows.Forms.CheckBox();
         this.btnOK = new System.Windows.Forms.Button();
         this.SuspendLayout();
         // 
         // labelMessage
         // 
         this.labelMessage.Location = new System.Drawing.Point(16, 16);
         this.labelMessage.Name = "labelMessage";
         this.labelMessage.Size = new System.Drawing.Size(480, 96);
         this.labelMessage.TabIndex = 0;
         this.labelMessage.Text = "連記のあるレセプトが計算されました。\r\n連記のレセプトは、続けて出力される用紙と合わせて提出してください。用紙の組み合わせと順番を確認してください。";
         // 
         // cbNoShowThisTime
         // 
         this.cbNoShowThisTime.AutoSize = true;
         this.cbNoShowThisTime.Location = new System.Drawing.Point(16, 120);
         this.cbNoShowThisTime.Name = "cbNoShowThisTime";
         this.cbNoShowThisTime.Size = new System.Drawing.Size(300, 20);
         this.cbNoShowThisTime.TabIndex = 1;
         this.cbNoShowThisTime.Text = "月末計算を終了するまで表示しない";
         this.cbNoShowThisTime.UseVisualStyleBackColor = true;
         // 
         // cbNoShow
         // 
         this.cbNoShow.AutoSize = true;
         this.cbNoShow.Location = new System.Drawing.Point(16, 148);
         this.cbNoShow.Name = "cbNoShow";
         this.cbNoShow.Size = new System.Drawing.Size(260, 20);
         this.cbNoShow.TabIndex = 2;
         this.cbNoShow.Text = "次回からこのメッセージを表示しない";
         this.cbNoShow.UseVisualStyleBackColor = true;
         // 
         // btnOK
         // 
         this.btnOK.Location = new System.Drawing.Point(396, 144);
         this.btnOK.Name = "btnOK";
         this.btnOK.Size = new System.Drawing.Size(100, 28);
         this.btnOK.TabIndex = 3;
         this.btnOK.Text = "OK";
         this.btnOK.UseVisualStyleBackColor = true;
         this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
         // 
         // FormRenkiMsg
         // 
         this.AcceptButton = this.btnOK;
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(512, 188);
         this.Controls.Add(this.btnOK);
         this.Controls.Add(this.cbNoShow);
         this.Controls.Add(this.cbNoShowThisTime);
         this.Controls.Add(this.labelMessage);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Margin = new System.Windows.Forms.Padding(4);
         this.MaximizeBox = false;
         this.MinimizeBox = false;
         this.Name = "FormRenkiMsg";
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
         this.Text = "お知らせ";
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelMessage;
      private System.Windows.Forms.CheckBox cbNoShowThisTime;
      private System.Windows.Forms.CheckBox cbNoShow;
      private System.Windows.Forms.Button btnOK;
   }
}
