using System;
using System.Data;
using System.IO;
using System.Reflection;

namespace GetuGamen
{
    /// <summary>
    /// The claim-file program (レセ電) that GetuGamen drives: its .exe, found beside GetuGamen.exe, is
    /// loaded and its class created; Type and Object let callers reach its newer methods by name,
    /// and the methods below forward to it.
    /// </summary>
    public abstract class RecDnNetWrapper
    {
        private readonly Type type;
        private readonly object obj;

        protected RecDnNetWrapper(string exeName, string className)
        {
            string dir = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            Assembly asm = Assembly.LoadFrom(Path.Combine(dir, exeName));
            type = asm.GetType(className, true);
            obj = Activator.CreateInstance(type);
        }

        public Type Type { get { return type; } }

        public object Object { get { return obj; } }

        public void CompactMdb()
        {
            Invoke("CompactMdb");
        }

        public void ShowFDdump()
        {
            Invoke("ShowFDdump");
        }

        public void ShowHenreiFile(int seMonth)
        {
            Invoke("ShowHenreiFile", seMonth);
        }

        public int DeleteHenreiData(DataTable table, int[] deleteLines)
        {
            return (int)Invoke("DeleteHenreiData", table, deleteLines);
        }

        public string ReadSettingFromMDB(string key, string defaultValue)
        {
            return (string)Invoke("ReadSettingFromMDB", key, defaultValue);
        }

        public int WriteSettingToMDB(string key, string value)
        {
            return (int)Invoke("WriteSettingToMDB", key, value);
        }

        /// <summary>The claim file of one 審査支払機関 (kokuhoShaho: the KIKAN of the claims) and claim month.</summary>
        public int OutputUKE(int seikyuYear, int seikyuMonth, int kokuhoShaho, bool doErrCheck, string folder, bool append, bool isDPC)
        {
            return (int)Invoke("OutputUKE", seikyuYear, seikyuMonth, kokuhoShaho, doErrCheck, folder, append, isDPC);
        }

        /// <summary>The same for the listed claims only (RecdnOutTarget: treatment month, patient, paper).</summary>
        public int OutputUKE_KanjaPaper(int seikyuYear, int seikyuMonth, int kokuhoShaho, bool doErrCheck, string folder, ReceptElement[] targets, bool append, bool isDPC)
        {
            Type targetType = type.Assembly.GetType("RECDN2KH.RecdnOutTarget", true);
            Array list = Array.CreateInstance(targetType, targets.Length);
            for (int i = 0; i < targets.Length; i++)
                list.SetValue(Activator.CreateInstance(targetType, targets[i].ShinryoTsuki.Year, targets[i].ShinryoTsuki.Month, targets[i].Pidnum, targets[i].PaperId), i);
            return (int)Invoke("OutputUKE_KanjaPaper", seikyuYear, seikyuMonth, kokuhoShaho, doErrCheck, folder, list, append, isDPC);
        }

        public int OutputFukuhon(string folder)
        {
            return (int)Invoke("OutputFukuhon", folder);
        }

        public int OutputDPCData(int seikyuYear, int seikyuMonth, int dFileOrEFFile, string folder)
        {
            return (int)Invoke("OutputDPCData", seikyuYear, seikyuMonth, dFileOrEFFile, folder);
        }

        public string MakeDPCDataFileName(int shinryoYear, int shinryoMonth, int dFileOrEFFile)
        {
            return (string)Invoke("MakeDPCDataFileName", shinryoYear, shinryoMonth, dFileOrEFFile);
        }

        /// <summary>The number of claims the last output wrote.</summary>
        public int Kensuu
        {
            get { return (int)type.GetProperty("Kensuu").GetValue(obj, null); }
        }

        /// <summary>The label that the output writes its progress and result to (null: none).</summary>
        public System.Windows.Forms.Label LabelStatus
        {
            set { type.GetProperty("LabelStatus").SetValue(obj, value, null); }
        }

        /// <summary>
        /// Calls the method of that name whose parameters take the arguments given; an exception
        /// of the method reaches the caller as itself.
        /// </summary>
        private object Invoke(string name, params object[] args)
        {
            Type[] types = Array.ConvertAll(args, a => a.GetType());
            MethodInfo mi = type.GetMethod(name, types);
            try {
                return mi.Invoke(obj, args);
            } catch (TargetInvocationException ex) {
                throw ex.InnerException;
            }
        }
    }

    /// <summary>
    /// Hospitals and clinics: Recdn2kh.exe (003_RECDN2KH) and its class RECDN2KH.Recdn.
    /// </summary>
    public class RecDnNetI : RecDnNetWrapper
    {
        public RecDnNetI() : base("Recdn2kh.exe", "RECDN2KH.Recdn")
        {
        }
    }

    /// <summary>
    /// Pharmacies (drs.ini [madoguchi] YAKKYOKU=1). No pharmacy claim program is among the suite's
    /// parts, so this one serves its callers with Recdn2kh.exe, as RecDnNetI does.
    /// </summary>
    public class RecDnNetC : RecDnNetI
    {
    }
}
