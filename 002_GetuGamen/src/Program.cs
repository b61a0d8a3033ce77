using System;
using System.Windows.Forms;

namespace GetuGamen
{
    /// <summary>
    /// Start of GetuGamen.exe. The arguments are kept in G_args: Funcs.StartGetu passes those before
    /// "/H" on to getusb.exe, and Funcs.StartHnmain passes the first one (when it is no switch) and
    /// those after "/H" on to hnmai832.exe.
    /// </summary>
    static class Program
    {
        public static string[] G_args;

        [STAThread]
        static void Main(string[] args)
        {
            G_args = args;
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new Forms.GetuMain(args));
        }
    }
}
