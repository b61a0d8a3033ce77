using System;
using System.Drawing;
using System.Windows.Forms;

namespace GetuGamen.Forms
{
    /// <summary>
    /// The "please wait" window shown over a long step: Show opens it without blocking, SetMessage
    /// changes its text and paints it at once (the step holds the UI thread), Stop closes it. One
    /// window at a time: Show while it is open keeps the open one.
    /// </summary>
    static class FormWaitProgress
    {
        private static Form form;
        private static Label label;

        public static void Show(Form owner)
        {
            if (form != null)
                return;
            form = new Form();
            label = new Label();
            label.Dock = DockStyle.Fill;
            label.TextAlign = ContentAlignment.MiddleCenter;
            label.Font = new Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            form.Controls.Add(label);
            form.Text = "処理中";
            form.ClientSize = new Size(420, 140);
            form.FormBorderStyle = FormBorderStyle.FixedDialog;
            form.ControlBox = false;
            form.ShowInTaskbar = false;
            form.StartPosition = owner != null ? FormStartPosition.CenterParent : FormStartPosition.CenterScreen;
            form.Show(owner);
            form.Refresh();
        }

        public static void SetMessage(string message)
        {
            if (form == null)
                return;
            label.Text = message;
            form.Refresh();
        }

        public static void Stop()
        {
            if (form == null)
                return;
            form.Close();
            form.Dispose();
            form = null;
            label = null;
        }
    }
}
