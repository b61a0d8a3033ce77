namespace GetuGamen.Forms
{
   partial class FormSeikyuChangeMsg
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
         this.cbNoShow = new System.Windows.Forms.CheckBox();
         this.btnOK = new System.Windows.Forms.Button();
         this.SuspendLayout();
         // 
         // labelMessage
         // 
         this.labelMessage.Location = new System.Drawing.Point(16, 16);
         this.labelMessage.Name = "labelMessage";
         this.labelMessage.Size = new System.Drawing.Size(520, 200);
         this.labelMessage.TabIndex = 0;
         // 
         // cbNoShow
         // 
         this.cbNoShow.AutoSize = true;
         this.cbNoShow.Location = new System.Drawing.Point(16, 228);
         this.cbNoShow.Name = "cbNoShow";
         this.cbNoShow.Size = new System.Drawing.Size(260, 20);
         this.cbNoShow.TabIndex = 1;
         this.cbNoShow.Text = "次回からこのメッセージを表示しない";
         this.cbNoShow.UseVisualStyleBackColor = true;
         // 
         // btnOK
         // 
         this.btnOK.Location = new System.Drawing.Point(436, 224);
         this.btnOK.Name = "btnOK";
         this.btnOK.Size = new System.Drawing.Size(100, 28);
         this.btnOK.TabIndex = 2;
         this.btnOK.Text = "OK";
         this.btnOK.UseVisualStyleBackColor = true;
         this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
         // 
         // FormSeikyuChangeMsg
         // 
         this.AcceptButton = this.btnOK;
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(552, 268);
         this.Controls.Add(this.btnOK);
         this.Controls.Add(this.cbNoShow);
         this.Controls.Add(this.labelMessage);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Margin = new System.Windows.Forms.Padding(4);
         this.MaximizeBox = false;
         this.MinimizeBox = false;
         this.Name = "FormSeikyuChangeMsg";
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
         this.Text = "お知らせ";
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelMessage;
      private System.Windows.Forms.CheckBox cbNoShow;
      private System.Windows.Forms.Button btnOK;
   }
}
