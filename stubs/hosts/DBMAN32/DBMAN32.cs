// Stand-in for DBMAN32.EXE, DRS's resident database manager, as far as Installer.exe reaches it: CheckDBMan
// (Installer.xml EXIST_DBMAN_PROCESS = 1, 001_Installer/src/mdlMain.vb) stops the update while a process of that name
// runs. Like the program, it stays until it is ended (Ctrl+C or kill); nothing else of it is reached.
using System.Threading;

static class DBMAN32
{
    static void Main()
    {
        Thread.Sleep(Timeout.Infinite);
    }
}
