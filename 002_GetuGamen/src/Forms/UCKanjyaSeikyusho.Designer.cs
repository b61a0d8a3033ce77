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
         this.groupPeriod = new System.Windows.Forms.GroupBox();
         this.dtpStart = new System.Windows.Forms.DateTimePicker();
         this.label1 = new System.Windows.Forms.Label();
         this.dtpEnd = new System.Windows.Forms.DateTimePicker();
         this.groupKind = new System.Windows.Forms.GroupBox();
         this.rbNyuin = new System.Windows.Forms.RadioButton();
         this.rbGairai = new System.Windows.Forms.RadioButton();
         this.groupShori = new System.Windows.Forms.GroupBox();
         this.rbWrite = new System.Windows.Forms.RadioButton();
         this.rbNoWrite = new System.Windows.Forms.RadioButton();
         this.rbUndo = new System.Windows.Forms.RadioButton();
         this.groupKanja = new System.Windows.Forms.GroupBox();
         this.rbAll = new System.Windows.Forms.RadioButton();
         this.rbRange = new System.Windows.Forms.RadioButton();
         this.tbPidFrom = new System.Windows.Forms.TextBox();
         this.label2 = new System.Windows.Forms.Label();
         this.tbPidTo = new System.Windows.Forms.TextBox();
         this.rbShitei = new System.Windows.Forms.RadioButton();
         this.tbPidnum = new System.Windows.Forms.TextBox();
         this.btnAdd = new System.Windows.Forms.Button();
         this.lbPersonList = new System.Windows.Forms.ListBox();
         this.btnRemove = new System.Windows.Forms.Button();
         this.btnStart = new System.Windows.Forms.Button();
         this.groupPeriod.SuspendLayout();
         this.groupKind.SuspendLayout();
         this.groupShori.SuspendLayout();
         this.groupKanja.SuspendLayout();
         this.SuspendLayout();
         // 
         // groupPeriod
         // 
         this.groupPeriod.Controls.Add(this.dtpStart);
         this.groupPeriod.Controls.Add(this.label1);
         this.groupPeriod.Controls.Add(this.dtpEnd);
         this.groupPeriod.Name = "groupPeriod";
         this.groupPeriod.Location = new System.Drawing.Point(12, 8);
         this.groupPeriod.Size = new System.Drawing.Size(680, 64);
         this.groupPeriod.TabIndex = 0;
         this.groupPeriod.TabStop = false;
         this.groupPeriod.Text = "期間";
         // 
         // dtpStart
         // 
         this.dtpStart.Name = "dtpStart";
         this.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Short;
         this.dtpStart.Location = new System.Drawing.Point(16, 26);
         this.dtpStart.Size = new System.Drawing.Size(130, 23);
         this.dtpStart.TabIndex = 0;
         this.dtpStart.ValueChanged += new System.EventHandler(this.dtpStart_ValueChanged);
         // 
         // label1
         // 
         this.label1.Name = "label1";
         this.label1.AutoSize = true;
         this.label1.Location = new System.Drawing.Point(152, 30);
         this.label1.Text = "～";
         // 
         // dtpEnd
         // 
         this.dtpEnd.Name = "dtpEnd";
         this.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Short;
         this.dtpEnd.Location = new System.Drawing.Point(180, 26);
         this.dtpEnd.Size = new System.Drawing.Size(130, 23);
         this.dtpEnd.TabIndex = 1;
         // 
         // groupKind
         // 
         this.groupKind.Controls.Add(this.rbNyuin);
         this.groupKind.Controls.Add(this.rbGairai);
         this.groupKind.Name = "groupKind";
         this.groupKind.Location = new System.Drawing.Point(12, 80);
         this.groupKind.Size = new System.Drawing.Size(680, 60);
         this.groupKind.TabIndex = 1;
         this.groupKind.TabStop = false;
         this.groupKind.Text = "入院・外来";
         // 
         // rbNyuin
         // 
         this.rbNyuin.Name = "rbNyuin";
         this.rbNyuin.AutoSize = true;
         this.rbNyuin.Location = new System.Drawing.Point(16, 26);
         this.rbNyuin.TabIndex = 0;
         this.rbNyuin.Text = "入院";
         // 
         // rbGairai
         // 
         this.rbGairai.Name = "rbGairai";
         this.rbGairai.AutoSize = true;
         this.rbGairai.Location = new System.Drawing.Point(136, 26);
         this.rbGairai.TabIndex = 1;
         this.rbGairai.Text = "外来";
         // 
         // groupShori
         // 
         this.groupShori.Controls.Add(this.rbWrite);
         this.groupShori.Controls.Add(this.rbNoWrite);
         this.groupShori.Controls.Add(this.rbUndo);
         this.groupShori.Name = "groupShori";
         this.groupShori.Location = new System.Drawing.Point(12, 148);
         this.groupShori.Size = new System.Drawing.Size(680, 60);
         this.groupShori.TabIndex = 2;
         this.groupShori.TabStop = false;
         this.groupShori.Text = "処理";
         // 
         // rbWrite
         // 
         this.rbWrite.Name = "rbWrite";
         this.rbWrite.AutoSize = true;
         this.rbWrite.Checked = true;
         this.rbWrite.Location = new System.Drawing.Point(16, 26);
         this.rbWrite.TabIndex = 0;
         this.rbWrite.TabStop = true;
         this.rbWrite.Text = "発行して記録する";
         // 
         // rbNoWrite
         // 
         this.rbNoWrite.Name = "rbNoWrite";
         this.rbNoWrite.AutoSize = true;
         this.rbNoWrite.Location = new System.Drawing.Point(216, 26);
         this.rbNoWrite.TabIndex = 1;
         this.rbNoWrite.Text = "発行する（記録しない）";
         // 
         // rbUndo
         // 
         this.rbUndo.Name = "rbUndo";
         this.rbUndo.AutoSize = true;
         this.rbUndo.Location = new System.Drawing.Point(456, 26);
         this.rbUndo.TabIndex = 2;
         this.rbUndo.Text = "記録を取り消す";
         // 
         // groupKanja
         // 
         this.groupKanja.Controls.Add(this.rbAll);
         this.groupKanja.Controls.Add(this.rbRange);
         this.groupKanja.Controls.Add(this.tbPidFrom);
         this.groupKanja.Controls.Add(this.label2);
         this.groupKanja.Controls.Add(this.tbPidTo);
         this.groupKanja.Controls.Add(this.rbShitei);
         this.groupKanja.Controls.Add(this.tbPidnum);
         this.groupKanja.Controls.Add(this.btnAdd);
         this.groupKanja.Controls.Add(this.lbPersonList);
         this.groupKanja.Controls.Add(this.btnRemove);
         this.groupKanja.Name = "groupKanja";
         this.groupKanja.Location = new System.Drawing.Point(12, 216);
         this.groupKanja.Size = new System.Drawing.Size(680, 190);
         this.groupKanja.TabIndex = 3;
         this.groupKanja.TabStop = false;
         this.groupKanja.Text = "患者";
         // 
         // rbAll
         // 
         this.rbAll.Name = "rbAll";
         this.rbAll.AutoSize = true;
         this.rbAll.Checked = true;
         this.rbAll.Location = new System.Drawing.Point(16, 26);
         this.rbAll.TabIndex = 0;
         this.rbAll.TabStop = true;
         this.rbAll.Text = "すべての患者";
         // 
         // rbRange
         // 
         this.rbRange.Name = "rbRange";
         this.rbRange.AutoSize = true;
         this.rbRange.Location = new System.Drawing.Point(16, 56);
         this.rbRange.TabIndex = 1;
         this.rbRange.Text = "患者番号";
         // 
         // tbPidFrom
         // 
         this.tbPidFrom.Name = "tbPidFrom";
         this.tbPidFrom.Location = new System.Drawing.Point(120, 54);
         this.tbPidFrom.Size = new System.Drawing.Size(80, 23);
         this.tbPidFrom.TabIndex = 2;
         // 
         // label2
         // 
         this.label2.Name = "label2";
         this.label2.AutoSize = true;
         this.label2.Location = new System.Drawing.Point(206, 58);
         this.label2.Text = "～";
         // 
         // tbPidTo
         // 
         this.tbPidTo.Name = "tbPidTo";
         this.tbPidTo.Location = new System.Drawing.Point(232, 54);
         this.tbPidTo.Size = new System.Drawing.Size(80, 23);
         this.tbPidTo.TabIndex = 3;
         // 
         // rbShitei
         // 
         this.rbShitei.Name = "rbShitei";
         this.rbShitei.AutoSize = true;
         this.rbShitei.Location = new System.Drawing.Point(16, 88);
         this.rbShitei.TabIndex = 4;
         this.rbShitei.Text = "患者指定";
         // 
         // tbPidnum
         // 
         this.tbPidnum.Name = "tbPidnum";
         this.tbPidnum.Location = new System.Drawing.Point(120, 86);
         this.tbPidnum.Size = new System.Drawing.Size(80, 23);
         this.tbPidnum.TabIndex = 5;
         this.tbPidnum.KeyDown += new System.Windows.Forms.KeyEventHandler(this.tbPidnum_KeyDown);
         // 
         // btnAdd
         // 
         this.btnAdd.Name = "btnAdd";
         this.btnAdd.Location = new System.Drawing.Point(206, 84);
         this.btnAdd.Size = new System.Drawing.Size(60, 27);
         this.btnAdd.TabIndex = 6;
         this.btnAdd.Text = "追加";
         this.btnAdd.UseVisualStyleBackColor = true;
         this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
         // 
         // lbPersonList
         // 
         this.lbPersonList.Name = "lbPersonList";
         this.lbPersonList.ItemHeight = 16;
         this.lbPersonList.Location = new System.Drawing.Point(280, 86);
         this.lbPersonList.Size = new System.Drawing.Size(300, 84);
         this.lbPersonList.TabIndex = 7;
         // 
         // btnRemove
         // 
         this.btnRemove.Name = "btnRemove";
         this.btnRemove.Location = new System.Drawing.Point(590, 84);
         this.btnRemove.Size = new System.Drawing.Size(60, 27);
         this.btnRemove.TabIndex = 8;
         this.btnRemove.Text = "削除";
         this.btnRemove.UseVisualStyleBackColor = true;
         this.btnRemove.Click += new System.EventHandler(this.btnRemove_Click);
         // 
         // btnStart
         // 
         this.btnStart.Name = "btnStart";
         this.btnStart.Location = new System.Drawing.Point(12, 416);
         this.btnStart.Size = new System.Drawing.Size(171, 45);
         this.btnStart.TabIndex = 4;
         this.btnStart.Text = "出力開始";
         this.btnStart.UseVisualStyleBackColor = true;
         this.btnStart.Click += new System.EventHandler(this.btnStart_Click);
         // 
         // UCKanjyaSeikyusho
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.Controls.Add(this.groupPeriod);
         this.Controls.Add(this.groupKind);
         this.Controls.Add(this.groupShori);
         this.Controls.Add(this.groupKanja);
         this.Controls.Add(this.btnStart);
         this.Font = new System.Drawing.Font("MS UI Gothic", 12F);
         this.Margin = new System.Windows.Forms.Padding(4);
         this.Name = "UCKanjyaSeikyusho";
         this.Size = new System.Drawing.Size(716, 800);
         this.groupPeriod.ResumeLayout(false);
         this.groupPeriod.PerformLayout();
         this.groupKind.ResumeLayout(false);
         this.groupKind.PerformLayout();
         this.groupShori.ResumeLayout(false);
         this.groupShori.PerformLayout();
         this.groupKanja.ResumeLayout(false);
         this.groupKanja.PerformLayout();
         this.ResumeLayout(false);
      }

      private System.Windows.Forms.GroupBox groupPeriod;
      private System.Windows.Forms.DateTimePicker dtpStart;
      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.DateTimePicker dtpEnd;
      private System.Windows.Forms.GroupBox groupKind;
      private System.Windows.Forms.RadioButton rbNyuin;
      private System.Windows.Forms.RadioButton rbGairai;
      private System.Windows.Forms.GroupBox groupShori;
      private System.Windows.Forms.RadioButton rbWrite;
      private System.Windows.Forms.RadioButton rbNoWrite;
      private System.Windows.Forms.RadioButton rbUndo;
      private System.Windows.Forms.GroupBox groupKanja;
      private System.Windows.Forms.RadioButton rbAll;
      private System.Windows.Forms.RadioButton rbRange;
      private System.Windows.Forms.TextBox tbPidFrom;
      private System.Windows.Forms.Label label2;
      private System.Windows.Forms.TextBox tbPidTo;
      private System.Windows.Forms.RadioButton rbShitei;
      private System.Windows.Forms.TextBox tbPidnum;
      private System.Windows.Forms.Button btnAdd;
      private System.Windows.Forms.ListBox lbPersonList;
      private System.Windows.Forms.Button btnRemove;
      private System.Windows.Forms.Button btnStart;
   }
}
