/*
 * Shows a fixed-size dialog that lists receipt files of type .UKE and runs an error check on the
 * one the user picks. The constructor fills the combo box from three folders read from settings.
 * The browse button can replace the path. The check button checks that the path exists, passes it
 * to RecednChecker.CheckUKE.Check and then closes the dialog. Cancel closes the dialog without
 * checking anything.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;


namespace GetuGamen.Forms
{
    public class FormErrorCheck : System.Windows.Forms.Form
    {
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label labelStatus;
        private System.Windows.Forms.Button btnOpenFile;
        private System.Windows.Forms.ComboBox cbUkeFileName;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnErrorCheck;
        private System.Windows.Forms.Button btnCancel;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates and lays out every control and wires the three click handlers, so it must run
        /// before the constructor touches cbUkeFileName.
        /// </summary>
        private void InitializeComponent()
        {
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.labelStatus = new System.Windows.Forms.Label();
            this.btnOpenFile = new System.Windows.Forms.Button();
            this.cbUkeFileName = new System.Windows.Forms.ComboBox();
            this.label1 = new System.Windows.Forms.Label();
            this.btnErrorCheck = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.labelStatus);
            this.groupBox1.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.groupBox1.Location = new System.Drawing.Point(13, 67);
            this.groupBox1.Margin = new System.Windows.Forms.Padding(4);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Padding = new System.Windows.Forms.Padding(4);
            this.groupBox1.Size = new System.Drawing.Size(555, 108);
            this.groupBox1.TabIndex = 28;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "進捗状況";
            // 
            // labelStatus
            // 
            this.labelStatus.Location = new System.Drawing.Point(9, 25);
            this.labelStatus.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.labelStatus.Name = "labelStatus";
            this.labelStatus.Size = new System.Drawing.Size(537, 79);
            this.labelStatus.TabIndex = 0;
            // 
            // btnOpenFile
            // 
            this.btnOpenFile.Location = new System.Drawing.Point(437, 22);
            this.btnOpenFile.Margin = new System.Windows.Forms.Padding(4);
            this.btnOpenFile.Name = "btnOpenFile";
            this.btnOpenFile.Size = new System.Drawing.Size(122, 37);
            this.btnOpenFile.TabIndex = 29;
            this.btnOpenFile.Text = "参照";
            this.btnOpenFile.UseVisualStyleBackColor = true;
            this.btnOpenFile.Click += new System.EventHandler(this.btnOpenFile_Click);
            // 
            // cbUkeFileName
            // 
            this.cbUkeFileName.FormattingEnabled = true;
            this.cbUkeFileName.Location = new System.Drawing.Point(13, 29);
            this.cbUkeFileName.Margin = new System.Windows.Forms.Padding(4);
            this.cbUkeFileName.Name = "cbUkeFileName";
            this.cbUkeFileName.Size = new System.Drawing.Size(416, 24);
            this.cbUkeFileName.TabIndex = 30;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(12, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(267, 16);
            this.label1.TabIndex = 31;
            this.label1.Text = "エラーチェックするファイルを指定して下さい";
            // 
            // btnErrorCheck
            // 
            this.btnErrorCheck.Location = new System.Drawing.Point(292, 182);
            this.btnErrorCheck.Name = "btnErrorCheck";
            this.btnErrorCheck.Size = new System.Drawing.Size(148, 37);
            this.btnErrorCheck.TabIndex = 32;
            this.btnErrorCheck.Text = "エラーチェック開始";
            this.btnErrorCheck.UseVisualStyleBackColor = true;
            this.btnErrorCheck.Click += new System.EventHandler(this.btnErrorCheck_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(446, 182);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(122, 37);
            this.btnCancel.TabIndex = 33;
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // FormErrorCheck
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(576, 227);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnErrorCheck);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.cbUkeFileName);
            this.Controls.Add(this.btnOpenFile);
            this.Controls.Add(this.groupBox1);
            this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Margin = new System.Windows.Forms.Padding(4);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormErrorCheck";
            this.Text = "電算レセプトのエラーチェック";
            this.groupBox1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        public FormErrorCheck()
        {
            InitializeComponent();

            // ReadSettingFromMDB is given "" as its second argument, and each folder is skipped
            // below when the value equals "" or the directory does not exist.
            RecDnNetWrapper dn = Funcs.GetRecdnNetWrapper();
            string folder_kokuho = dn.ReadSettingFromMDB("UKEPathKokuho", "");
            string folder_shaho = dn.ReadSettingFromMDB("UKEPathShaho", "");
            string folder_rousai = dn.ReadSettingFromMDB("UKEPathRousai", "");

            if (folder_kokuho != "" && Directory.Exists(folder_kokuho))
            {
                // The pattern has no wildcard, so at most one file can match, and only that first
                // match is added.
                string[] kokuho_ukes = Directory.GetFiles(folder_kokuho, "RECEIPTC.UKE");
                if (kokuho_ukes.Length > 0)
                {
                    cbUkeFileName.Items.Add(kokuho_ukes[0]);
                }
            }
            if (folder_shaho != "" && Directory.Exists(folder_shaho))
            {
                string[] shaho_ukes = Directory.GetFiles(folder_shaho, "RECEIPTC.UKE");
                if (shaho_ukes.Length > 0)
                {
                    cbUkeFileName.Items.Add(shaho_ukes[0]);
                }
            }
            if (folder_rousai != "" && Directory.Exists(folder_rousai))
            {
                // The wildcard pattern can match several files, and every match is added, after
                // the single-file entries from the first two folders.
                string[] rousai_ukes = Directory.GetFiles(folder_rousai, "RREC*.UKE");
                if (rousai_ukes.Length > 0)
                {
                    cbUkeFileName.Items.AddRange(rousai_ukes);
                }
            }
        }

        private void btnOpenFile_Click(object sender, EventArgs e)
        {
            OpenFileDialog d = new OpenFileDialog();
            d.FileName = "RECEIPTC.UKE";
            d.Title = "エラーチェックを行う電算ファイルを指定して下さい";
            DialogResult answer = d.ShowDialog();
            d.Dispose();
            // Any result other than OK leaves the combo box text as it was.
            if (answer != DialogResult.OK)
                return;

            cbUkeFileName.Text = d.FileName;
        }

        private void btnErrorCheck_Click(object sender, EventArgs e)
        {
            // Text that is empty or only whitespace counts as no file. Otherwise FileInfo reports
            // whether the path exists. The untrimmed text is what Check receives.
            FileInfo info = cbUkeFileName.Text.Trim() == "" ? null : new FileInfo(cbUkeFileName.Text);

            if (info == null || !info.Exists)
            {
                MessageBox.Show("ファイルが存在しません");
                return;
            }

            RecednChecker.CheckUKE check = new RecednChecker.CheckUKE();
            check.Check(cbUkeFileName.Text);
            // The dialog closes only after Check returns. A missing file returns early above and
            // keeps the dialog open.
            this.Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }



    }
}
