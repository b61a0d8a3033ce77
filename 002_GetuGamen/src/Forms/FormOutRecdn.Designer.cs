namespace GetuGamen.Forms
{
   partial class FormOutRecdn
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
         this.labelKind = new System.Windows.Forms.Label();
         this.labelMonth = new System.Windows.Forms.Label();
         this.label1 = new System.Windows.Forms.Label();
         this.tbFolder = new System.Windows.Forms.TextBox();
         this.btnFolder = new System.Windows.Forms.Button();
         this.cbErrorCheck = new System.Windows.Forms.CheckBox();
         this.cbFukuhon = new System.Windows.Forms.CheckBox();
         this.labelStatus = new System.Windows.Forms.Label();
         this.btnOutput = new System.Windows.Forms.Button();
         this.btnClose = new System.Windows.Forms.Button();
         this.SuspendLayout();
         // 
         // labelKind
         // 
         this.labelKind.AutoSize = true;
         this.labelKind.Location = new System.Drawing.Point(16, 16);
         this.labelKind.Name = "labelKind";
         this.labelKind.Size = new System.Drawing.Size(0, 16);
         this.labelKind.TabIndex = 0;
         // 
         // labelMonth
         // 
         this.labelMonth.AutoSize = true;
         this.labelMonth.Location = new System.Drawing.Point(320, 16);
         this.labelMonth.Name = "labelMonth";
         this.labelMonth.Size = new System.Drawing.Size(0, 16);
         this.labelMonth.TabIndex = 1;
         // 
         // label1
         // 
         this.label1.AutoSize = true;
         this.label1.Location = new System.Drawing.Point(16, 48);
         this.label1.Name = "label1";
         this.label1.Size = new System.Drawing.Size(120, 16);
         this.label1.TabIndex = 2;
         this.label1.Text = "出力先フォルダ";
         // 
         // tbFolder
         // 
         this.tbFolder.Location = new System.Drawing.Point(16, 70);
         this.tbFolder.Name = "tbFolder";
         this.tbFolder.Size = new System.Drawing.Size(416, 23);
         this.tbFolder.TabIndex = 3;
         // 
         // btnFolder
         // 
         this.btnFolder.Location = new System.Drawing.Point(440, 66);
         this.btnFolder.Name = "btnFolder";
         this.btnFolder.Size = new System.Drawing.Size(100, 30);
         this.btnFolder.TabIndex = 4;
         this.btnFolder.Text = "参照";
         this.btnFolder.UseVisualStyleBackColor = true;
         this.btnFolder.Click += new System.EventHandler(this.btnFolder_Click);
         // 
         // cbErrorCheck
         // 
         this.cbErrorCheck.AutoSize = true;
         this.cbErrorCheck.Location = new System.Drawing.Point(16, 106);
         this.cbErrorCheck.Name = "cbErrorCheck";
         this.cbErrorCheck.Size = new System.Drawing.Size(260, 20);
         this.cbErrorCheck.TabIndex = 5;
         this.cbErrorCheck.Text = "出力後にエラーチェックを行う";
         this.cbErrorCheck.UseVisualStyleBackColor = true;
         // 
         // cbFukuhon
         // 
         this.cbFukuhon.AutoSize = true;
         this.cbFukuhon.Location = new System.Drawing.Point(16, 132);
         this.cbFukuhon.Name = "cbFukuhon";
         this.cbFukuhon.Size = new System.Drawing.Size(200, 20);
         this.cbFukuhon.TabIndex = 6;
         this.cbFukuhon.Text = "副本を作成する";
         this.cbFukuhon.UseVisualStyleBackColor = true;
         // 
         // labelStatus
         // 
         this.labelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
         this.labelStatus.Location = new System.Drawing.Point(16, 162);
         this.labelStatus.Name = "labelStatus";
         this.labelStatus.Size = new System.Drawing.Size(524, 56);
         this.labelStatus.TabIndex = 7;
         // 
         // btnOutput
         // 
         this.btnOutput.Location = new System.Drawing.Point(292, 228);
         this.btnOutput.Name = "btnOutput";
         this.btnOutput.Size = new System.Drawing.Size(120, 34);
         this.btnOutput.TabIndex = 8;
         this.btnOutput.Text = "出力開始";
         this.btnOutput.UseVisualStyleBackColor = true;
         this.btnOutput.Click += new System.EventHandler(this.btnOutput_Click);
         // 
         // btnClose
         // 
         this.btnClose.Location = new System.Drawing.Point(420, 228);
         this.btnClose.Name = "btnClose";
         this.btnClose.Size = new System.Drawing.Size(120, 34);
         this.btnClose.TabIndex = 9;
         this.btnClose.Text = "閉じる";
         this.btnClose.UseVisualStyleBackColor = true;
         this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
         // 
         // FormOutRecdn
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(556, 276);
         this.Controls.Add(this.btnClose);
         this.Controls.Add(this.btnOutput);
         this.Controls.Add(this.labelStatus);
         this.Controls.Add(this.cbFukuhon);
         this.Controls.Add(this.cbErrorCheck);
         this.Controls.Add(this.btnFolder);
         this.Controls.Add(this.tbFolder);
         this.Controls.Add(this.label1);
         this.Controls.Add(this.labelMonth);
         this.Controls.Add(this.labelKind);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
         this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
         this.Margin = new System.Windows.Forms.Padding(4);
         this.MaximizeBox = false;
         this.MinimizeBox = false;
         this.Name = "FormOutRecdn";
         this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
         this.Text = "電算ファイル書き込み";
         this.ResumeLayout(false);
         this.PerformLayout();
      }

      private System.Windows.Forms.Label labelKind;
      private System.Windows.Forms.Label labelMonth;
      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.TextBox tbFolder;
      private System.Windows.Forms.Button btnFolder;
      private System.Windows.Forms.CheckBox cbErrorCheck;
      private System.Windows.Forms.CheckBox cbFukuhon;
      private System.Windows.Forms.Label labelStatus;
      private System.Windows.Forms.Button btnOutput;
      private System.Windows.Forms.Button btnClose;
   }
}
