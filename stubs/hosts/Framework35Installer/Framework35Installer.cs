// Stand-in for "Framework 3.5 インストーラー.exe", the update CD's .NET Framework 3.5 installer, as far as Installer.exe
// reaches it: CheckOs (Installer.xml CHECK_OS = 2, 001_Installer/src/mdlMain.vb) runs it with /research, waits, then
// logs the file ".NET Framework 3.5 インストーラー.log" (Shift_JIS) at the root of the first ready drive. /research
// looks whether .NET Framework 3.5 is installed, as Windows records it (HKLM\SOFTWARE\Microsoft\NET Framework
// Setup\NDP\v3.5, Install = 1; Mono keeps HKLM under /etc/mono/registry), and writes the answer there.
using System;
using System.IO;
using System.Linq;
using System.Text;
using Microsoft.Win32;

static class Framework35Installer
{
    static int Main(string[] args)
    {
        if (!args.Any(a => string.Equals(a.Trim(), "/research", StringComparison.OrdinalIgnoreCase)))
        {
            Console.Error.WriteLine("only /research (look whether .NET Framework 3.5 is installed) is there");
            return 2;
        }
        bool installed;
        using (RegistryKey key = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\NET Framework Setup\NDP\v3.5"))
            installed = key != null && Convert.ToInt32(key.GetValue("Install", 0)) == 1;
        DriveInfo drive = DriveInfo.GetDrives().First(d => d.IsReady);
        File.WriteAllText(drive.Name + ".NET Framework 3.5 インストーラー.log",
            DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss") + " /research" + Environment.NewLine +
            ".NET Framework 3.5 : " + (installed ? "インストール済み" : "未インストール") + Environment.NewLine,
            Encoding.GetEncoding("shift_jis"));
        return 0;
    }
}
