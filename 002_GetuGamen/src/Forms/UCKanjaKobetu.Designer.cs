namespace GetuGamen.Forms
{
   partial class UCKanjaKobetu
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
         this.labelKanja = new System.Windows.Forms.Label();
         this.lbKanja = new System.Windows.Forms.ListBox();
         this.SuspendLayout();
         // 
         // labelKanja
         // 
         this.labelKanja.AutoSize = true;
         this.labelKanja.Location = new System.Drawing.Point(3, 3);
         this.labelKanja.Name = "labelKanja";
         this.labelKanja.Size = new System.Drawing.Size(72, 16);
         this.labelKanja.TabIndex = 0;
         this.labelKanja.Text = "患者個別";
         // 
         // lbKanja
         // 
         this.lbKanja.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
         this.lbKanja.FormattingEnabled = true;
         this.lbKanja.ItemHeight = 16;
         this.lbKanja.Location = new System.Drawing.Point(3, 24);
         this.lbKanja.Name = "lbKanja";
         this.lbKanja.Size = new System.Drawing.Size(694, 244);
         this.lbKanja.TabIndex = 1;
         // 
         // UCKanjaKobetu
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.Controls.Add(this.lbKanja);
         this.Controls.Add(this.labelKanja);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.Margin = new System.Windows.Forms.Padding(4);
         this.Name = "UCKanjaKobetu";
         this.Size = new System.Drawing.Size(700, 276);
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelKanja;
      private System.Windows.Forms.ListBox lbKanja;
   }
}
