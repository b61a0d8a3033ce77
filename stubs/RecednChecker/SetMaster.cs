// Stand-in for RecednChecker.SetMaster of the maker's claim-file checker library (RecednChecker.dll):
// CreateObject("RecednChecker.SetMaster").DispWindow() (003_RECDN2KH/src/ch_FDout.vb:30-31,
// マスタ位置変更) shows a dialog that edits the nine master paths in RecednChecker.xml in the current folder,
// the file that ch_FDout reads before it calls CheckUKE.Check: one tag a line, <s> <m> <b> <y> <t> <z> <c> <h>
// <i>, in code page 932. OK writes the file; キャンセル leaves it as it was.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace RecednChecker
{
    [ProgId("RecednChecker.SetMaster")]
    public class SetMaster
    {
        internal const string FileName = "RecednChecker.xml";

        /// <summary>The tags of the file, in its order, and what each master is.</summary>
        internal static readonly string[][] Masters =
        {
            new[] { "s", "診療行為" }, new[] { "m", "マスタ" }, new[] { "b", "傷病名" }, new[] { "y", "医薬品" },
            new[] { "t", "特定器材" }, new[] { "z", "修飾語" }, new[] { "c", "コメント" }, new[] { "h", "歯科診療行為" },
            new[] { "i", "マスタ" },
        };

        static readonly Encoding Ansi = Encoding.GetEncoding(932);

        public void DispWindow()
        {
            Dictionary<string, string> paths = Read();
            using (Form form = new Form())
            {
                form.Text = "マスタ位置変更";
                form.StartPosition = FormStartPosition.CenterScreen;
                form.FormBorderStyle = FormBorderStyle.FixedDialog;
                form.ClientSize = new Size(560, 30 * Masters.Length + 50);
                Dictionary<string, TextBox> boxes = new Dictionary<string, TextBox>();
                for (int n = 0; n < Masters.Length; n++)
                {
                    string tag = Masters[n][0];
                    int top = 10 + 30 * n;
                    form.Controls.Add(new Label { Text = Masters[n][1] + "（" + tag + "）", Location = new Point(10, top + 3), Width = 130 });
                    TextBox box = new TextBox { Name = tag, Text = paths[tag], Location = new Point(140, top), Width = 330 };
                    Button browse = new Button { Text = "参照", Location = new Point(480, top - 1), Width = 70 };
                    browse.Click += (sender, e) =>
                    {
                        string dir = FolderDialog.GetDirectory("マスタのフォルダを選択してください", box.Text);
                        if (dir != "") box.Text = dir;
                    };
                    boxes[tag] = box;
                    form.Controls.Add(box);
                    form.Controls.Add(browse);
                }
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(380, form.ClientSize.Height - 35), Width = 80 };
                Button cancel = new Button { Text = "キャンセル", DialogResult = DialogResult.Cancel, Location = new Point(470, form.ClientSize.Height - 35), Width = 80 };
                form.Controls.Add(ok);
                form.Controls.Add(cancel);
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                if (form.ShowDialog() == DialogResult.OK)
                    Write(boxes.ToDictionary(p => p.Key, p => p.Value.Text.Trim()));
            }
        }

        /// <summary>The path of each tag in the file ("" for a tag it lacks, or when there is no file).</summary>
        internal static Dictionary<string, string> Read()
        {
            Dictionary<string, string> paths = Masters.ToDictionary(m => m[0], m => "");
            if (File.Exists(FileName))
                foreach (string line in File.ReadAllLines(FileName, Ansi))
                {
                    Match match = Regex.Match(line, @"<([a-z])>(.*?)</");
                    if (match.Success && paths.ContainsKey(match.Groups[1].Value))
                        paths[match.Groups[1].Value] = match.Groups[2].Value.Trim();
                }
            return paths;
        }

        internal static void Write(Dictionary<string, string> paths)
        {
            List<string> lines = new List<string> { "<RecednChecker>" };
            lines.AddRange(Masters.Select(m => "<" + m[0] + ">" + paths[m[0]] + "</" + m[0] + ">"));
            lines.Add("</RecednChecker>");
            File.WriteAllText(FileName, string.Join("\r\n", lines) + "\r\n", Ansi);
        }
    }
}
