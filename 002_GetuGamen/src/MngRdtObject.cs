using System;
using System.Reflection;
using System.Runtime.InteropServices;

namespace GetuGamen
{
    /// <summary>
    /// The calculation results' manager MngRdt.exe, a COM server (ProgId "MngRdt.MngRdt"): creating
    /// the object starts it, and the calls go to it late-bound. monthIdx is the treatment month's
    /// StartComeh / 256; DeleteRDTRecord returns -1 while the RDT tables are busy.
    /// </summary>
    public class MngRdtObject : IDisposable
    {
        public static readonly string PROGID = "MngRdt.MngRdt";

        private object mngrdt;

        public MngRdtObject()
        {
            mngrdt = Microsoft.VisualBasic.Interaction.CreateObject(PROGID, "");
        }

        public void DeleteKHDBFWPaperId2(int pidnum, int monthIdx, int paperId)
        {
            Call("DeleteKHDBFWPaperId2", pidnum, monthIdx, paperId);
        }

        public void DeleteKHDBFWPaperId(int pidnum, int monthIdx, int paperId)
        {
            Call("DeleteKHDBFWPaperId", pidnum, monthIdx, paperId);
        }

        public void DeleteSeisanDBF(int pidnum, int monthIdx, int paperId)
        {
            Call("DeleteSeisanDBF", pidnum, monthIdx, paperId);
        }

        public int DeleteRDTRecord(int pidnum, int startComeh, int endComeh, int kind)
        {
            return Convert.ToInt32(Call("DeleteRDTRecord", pidnum, startComeh, endComeh, kind));
        }

        private object Call(string name, params object[] args)
        {
            return mngrdt.GetType().InvokeMember(name, BindingFlags.InvokeMethod, null, mngrdt, args);
        }

        public void Dispose()
        {
            if (mngrdt != null && Marshal.IsComObject(mngrdt))
                Marshal.ReleaseComObject(mngrdt);
            mngrdt = null;
        }
    }
}
