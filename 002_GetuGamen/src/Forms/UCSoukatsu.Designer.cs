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
         this.SuspendLayout();
         // 
         // UCSoukatsu
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.Margin = new System.Windows.Forms.Padding(4);
         this.Name = "UCSoukatsu";
         this.Size = new System.Drawing.Size(758, 496);
         this.ResumeLayout(false);
      }
   }
}
