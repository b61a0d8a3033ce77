// Stand-in for "METSやまとBRAINSバイタル連携.exe", the resident link of the METS vital-sign devices to BRAINS, as far
// as Installer.exe reaches it: MainCheck (001_Installer/src/mdlMain.vb) ends a running process of that name before it
// copies the files, and logs KILL_PROCESS once it is gone. Like the program, it stays until it is ended.
using System.Threading;

static class METS
{
    static void Main()
    {
        Thread.Sleep(Timeout.Infinite);
    }
}
