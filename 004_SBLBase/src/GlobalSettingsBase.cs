using System.Runtime.InteropServices;

namespace SBLBase
{
    /// <summary>
    /// Base of the switch sets that are read from drs.ini.
    /// </summary>
    public abstract class GlobalSettingsBase
    {
        public static readonly string drsini = "drs.ini";
        public static readonly string madoguchi = "madoguchi";

        public abstract void ReadDrsIni();

        [DllImport("cdrs_ini.dll")]
        static extern int DRS_GetProfileInt(string lpFileName, string lpAppName, string Key, int defaultval);

        /// <summary>
        /// The key's value; defaultval when the file or the key is absent.
        /// </summary>
        protected static int DRSGetProfileInt(string lpFileName, string lpAppName, string Key, int defaultval)
        {
            return DRS_GetProfileInt(lpFileName, lpAppName, Key, defaultval);
        }
    }
}
