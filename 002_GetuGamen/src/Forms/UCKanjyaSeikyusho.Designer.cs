namespace GetuGamen.Forms
{
   partial class UCKanjyaSeikyusho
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
         this.SuspendLayout();
         // 
         // UCKanjyaSeikyusho
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F);
         this.Margin = new System.Windows.Forms.Padding(4);
         this.Name = "UCKanjyaSeikyusho";
         this.Size = new System.Drawing.Size(716, 800);
         this.ResumeLayout(false);
      }
   }
}
