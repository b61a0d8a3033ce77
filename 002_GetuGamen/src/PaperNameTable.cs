using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace GetuGamen
{
    /// <summary>
    /// The name of a paper form (用紙) by its paper id, from papername.txt in the DRS folder (one
    /// "paperid,name" line per paper, UTF-8; lines that start with no number are skipped). The file
    /// is read once. A paper id the file does not name has no entry.
    /// </summary>
    public class PaperNameTable
    {
        public static readonly string FILENAME = "papername.txt";

        [DllImport("SBFutan.dll", EntryPoint = "SBF_PA_GetSamePaperID")]
        private static extern int SBF_PA_GetSamePaperID(int paperid);

        private static Dictionary<int, string> names;
        private static DRSTsuki defaultTsuki = DRSTsuki.MITEI_TSUKI;

        private readonly int paperId;
        private readonly string paperName;
        private readonly DRSTsuki tsuki;

        private PaperNameTable(int paperId, string paperName, DRSTsuki tsuki)
        {
            this.paperId = paperId;
            this.paperName = paperName;
            this.tsuki = tsuki;
        }

        /// <summary>
        /// The month the lists work on, for callers that have no claim at hand.
        /// </summary>
        public static DRSTsuki DefaultTsuki
        {
            get { return defaultTsuki; }
            set { defaultTsuki = value; }
        }

        /// <summary>
        /// The entry of the paper id in the given treatment month, or null when the table does not
        /// name it.
        /// </summary>
        public static PaperNameTable GetPaperNameTable(int paperId, DRSTsuki tsuki)
        {
            if (names == null)
                names = ReadNames();
            string name;
            if (!names.TryGetValue(paperId, out name))
                return null;
            return new PaperNameTable(paperId, name, tsuki);
        }

        private static Dictionary<int, string> ReadNames()
        {
            Dictionary<int, string> table = new Dictionary<int, string>();
            if (!File.Exists(FILENAME))
                return table;
            foreach (string line in File.ReadAllLines(FILENAME, Encoding.UTF8)) {
                string[] fields = line.Split(new char[] { ',' }, 2);
                int id;
                if (fields.Length == 2 && int.TryParse(fields[0].Trim(), out id))
                    table[id] = fields[1].Trim();
            }
            return table;
        }

        public int PaperId { get { return paperId; } }

        public string PaperName { get { return paperName; } }

        /// <summary>
        /// The paper id that this one is paid together with (SBFutan.dll), as Funcs.GetYoushiKind
        /// groups papers.
        /// </summary>
        public int SamePaperId { get { return SBF_PA_GetSamePaperID(paperId); } }

        public YoushiKind GetYoushiKind()
        {
            return Funcs.GetYoushiKind(paperId, tsuki);
        }
    }
}
