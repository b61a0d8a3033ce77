/*
 * Holds one receipt entry per patient, paper form and treatment month, and groups lists of entries
 * by paper form. ReceptElement derives its Kind from the paper id and treatment month through
 * Funcs.GetYoushiKind each time PaperId is assigned. Its CompareTo sets the order that
 * GetYoushiList sorts by before grouping adjacent entries. PersonList subclasses fill
 * aReceptElement, and ProcessReceptElement copies an incoming entry once per stored entry for the
 * same patient and month. ODBCHelper opens an ODBC connection by DSN and renames tables with SQL
 * chosen from the connection string.
 */
using System;
using System.Collections.Generic;
using System.Data.Odbc;

namespace GetuGamen
{
    /// <summary>
    /// Mutable record for one receipt entry. After construction, callers set the Seisan and Densan
    /// flags, the other-month fields and the form details.
    /// </summary>
    public class ReceptElement : IComparable<ReceptElement>, ICloneable
    {
        int pidnum;
        int paperid;
        int paperidAfterKeisan;
        int subpaperid;
        int recekubun;
        string pname;
        DRSTsuki sinryoTsuki;
        DRSTsuki seikyuTsuki;
        DRSTsuki otherTsuki;
        bool bKeisanzumiSeisan;
        bool bOtherMethod;
        bool bKeisanzumiDensan;
        bool bIsYamanashiFukusha;
        bool bDirtyFlagSeisan;
        bool bIs0TenSeisan;
        ReceptOutMethod method;
        ReceptOutMethod otherMethod;

        DateTime lastCalcDate;

        YoushiKind kind;
        private int shuhohdl;
        private string shuhoban;
        private int siteiHoken;
        private bool bRenkiAri;
        bool bMultiRece;
        private bool bDPCToKenkohoken;
        private int hosp;

        /// <summary>
        /// Paper ids gathered for the Seisan step. Clone copies the items into a new list, so the
        /// two lists stay independent.
        /// </summary>
        List<int> paperidSeisan = new List<int>();

        public ReceptElement(int pidnum, string pname, int paperid, int subpaperid, int recekubun, DRSTsuki sinryoTsuki, DRSTsuki seikyuTsuki, ReceptOutMethod method)
        {
            this.pidnum = pidnum;
            this.pname = pname;
            PaperId = paperid;
            this.subpaperid = subpaperid;
            this.recekubun = recekubun;
            this.sinryoTsuki = sinryoTsuki;
            this.seikyuTsuki = seikyuTsuki;
            this.method = method;

            // (0, 0) becomes year 1900 and month 0, which DRSTsuki.IsMitei treats as undetermined.
            otherTsuki = new DRSTsuki(0, 0);
        }

        public int Pidnum { get { return pidnum; } }

        public string Pname { get { return pname; } }

        public int PaperId
        {
            get { return paperid; }
            // Assigning an id recomputes Kind from that id and the current treatment month. This
            // overwrites any Kind set by ChangeYamanashi or directly.
            set
            {
                paperid = value;
                kind = Funcs.GetYoushiKind(value, this.ShinryoTsuki);
            }
        }

        public int PaperIdAfterFutanKeisan { get { return paperidAfterKeisan; } }

        public DRSTsuki ShinryoTsuki { get { return sinryoTsuki; } }

        public DRSTsuki SeikyuTsuki { get { return seikyuTsuki; } set { seikyuTsuki = value; } }

        public DRSTsuki OtherTsuki { get { return otherTsuki; } set { otherTsuki = value; } }

        public int Recekubun { get { return recekubun; } }

        public ReceptOutMethod Method { get { return method; } set { method = value; } }

        public ReceptOutMethod OtherMethod { get { return otherMethod; } set { otherMethod = value; } }

        public List<int> PaperIdInSeisan { get { return paperidSeisan; } }

        public bool KeisanzumiSeisan { get { return bKeisanzumiSeisan; } set { bKeisanzumiSeisan = value; } }

        public bool OtherMethodSeisan { get { return bOtherMethod; } set { bOtherMethod = value; } }

        public bool Is0TenSeisan { get { return bIs0TenSeisan; } set { bIs0TenSeisan = value; } }

        public bool DirtyFlagSeisan { get { return bDirtyFlagSeisan; } set { bDirtyFlagSeisan = value; } }

        public bool KeisanzumiDensan { get { return bKeisanzumiDensan; } set { bKeisanzumiDensan = value; } }

        public bool IsYamanashiFukusha { get { return bIsYamanashiFukusha; } set { bIsYamanashiFukusha = value; } }

        public YoushiKind Kind 
        { 
            get { return kind; } 
            set { kind = value; }
        }

        public int ShuhoHdl
        {
            get { return shuhohdl; }
            set { shuhohdl = value; }
        }

        public string Shuhoban
        {
            get { return shuhoban; }
            set { shuhoban = value; }
        }

        public int SiteiHoken
        {
            get { return siteiHoken; }
            set { siteiHoken = value; }
        }

        public bool RenkiAri
        {
            get { return bRenkiAri; }
            set { bRenkiAri = value; }
        }

        public bool MultiRece
        {
            get { return bMultiRece; }
            set { bMultiRece = value; }
        }

        public bool DPCToKenkoHoken
        {
            get { return bDPCToKenkohoken; }
            set { bDPCToKenkohoken = value; }
        }

        /// <summary>
        /// person.dbfに存在しているかどうか
        /// pnameを設定する時は、このメソッド使う
        /// </summary>
        public bool CheckPersonDbf()
        {
            // The out argument always overwrites pname, whatever the call returns. Only the return
            // value says whether the patient was found.
            return Funcs.PidnumToName(pidnum, out pname);
        }

        public bool IsDPC()
        {
            if (Kind == YoushiKind.KOKUHO_KOUKI_DPC || Kind == YoushiKind.SHAHO_DPC)
                return true;
            return false;
        }

        public DateTime LastCalcDate { set { lastCalcDate = value; } get { return lastCalcDate; } }

        #region IComparable メンバ

        /// <summary>
        /// Sort keys in order: paper id, receipt category, ShuhoHdl, Hosp, DPC status, treatment
        /// month, patient number. Raw differences are returned, so only the sign matters.
        /// </summary>
        public int CompareTo(ReceptElement other)
        {
            if (this.paperid != other.paperid)
                return this.paperid - other.paperid;
            if (this.recekubun != other.recekubun)
                return this.recekubun - other.recekubun;
            // If either ShuhoHdl is zero this key is skipped, and such entries fall through to the
            // later keys.
            if (this.ShuhoHdl != 0 && other.ShuhoHdl != 0 && this.ShuhoHdl != other.ShuhoHdl)
                return this.ShuhoHdl - other.ShuhoHdl;
            // Hosp takes part in the order only when the YAKKYOKU setting is 1.
            if (DrsIni.Settings.YAKKYOKU == 1 && this.hosp != other.hosp)
                return this.hosp - other.hosp;
            // DPC entries sort after non-DPC ones. Months then compare by DRSTsuki hash, so
            // 2020/12 against 2021/1 gives 24252 - 24253 = -1 and the earlier month comes first.
            if (IsDPC() != other.IsDPC())
                return IsDPC() ? 1 : -1;
            else if (ShinryoTsuki != other.ShinryoTsuki)
                return ShinryoTsuki.GetHashCode() - other.ShinryoTsuki.GetHashCode();
            return pidnum - other.pidnum;
        }

        #endregion

        #region ICloneable メンバ

        public object Clone()
        {
            // The months are cloned so the copy shares no DRSTsuki with the source. The
            // constructor recomputes Kind through PaperId.
            ReceptElement recept = new ReceptElement(this.pidnum, this.pname, this.paperid, this.subpaperid, this.recekubun, (DRSTsuki)this.sinryoTsuki.Clone(), (DRSTsuki)this.seikyuTsuki.Clone(), this.method);
            recept.bKeisanzumiSeisan = this.bKeisanzumiSeisan;
            recept.bKeisanzumiDensan = this.bKeisanzumiDensan;
            recept.bDirtyFlagSeisan = this.bDirtyFlagSeisan;
            recept.bIs0TenSeisan = this.bIs0TenSeisan;
            recept.lastCalcDate = this.lastCalcDate;
            recept.paperidAfterKeisan = this.paperidAfterKeisan;
            // Only the fields copied here carry over. SiteiHoken, Shuhoban, OtherTsuki,
            // OtherMethod and the Yamanashi flag start as in a new instance, which is why
            // ProcessReceptElement sets SiteiHoken itself.
            recept.paperidSeisan.AddRange(this.paperidSeisan);
            recept.ShuhoHdl = this.shuhohdl;
            recept.Hosp = this.hosp;
            recept.MultiRece = this.bMultiRece;
            return recept;
        }

        #endregion

        /// <summary>
        /// Copies the raw field and bypasses the PaperId setter, so this entry keeps its own Kind.
        /// </summary>
        public void SetPaperId(ReceptElement re)
        {
            this.paperid = re.paperid;
        }

        public void SetPaperIdAfterKeisan(int paperidAfterKeisan)
        {
            this.paperidAfterKeisan = paperidAfterKeisan;
        }

        /// <summary>
        /// Only KOKUHO_KOUKI and SHAHO map to Yamanashi forms; other kinds keep their Kind but
        /// still get the flag. A later PaperId assignment resets Kind.
        /// </summary>
        public void ChangeYamanashi()
        {
            bIsYamanashiFukusha = true;
            if(kind == YoushiKind.KOKUHO_KOUKI)
                kind = YoushiKind.KOKUHO_YAMANASHI;
            else if (kind == YoushiKind.SHAHO)
                kind = YoushiKind.SHAHO_YAMANASHI;
        }

        public int Hosp
        {
            get { return hosp; }
            set { hosp = value; }
        }
    }

    /// <summary>
    /// Wraps one OdbcConnection built from the DSN alone. Connect must run before ALTER, and
    /// Disconnect closes the connection.
    /// </summary>
    public class ODBCHelper
    {
        string odbcDrv;
        string odbcUID;
        string odbcPass;
        OdbcConnection oc;

        public ODBCHelper(string odbcDrv, string odbcUID, string odbcPass)
        {
            this.odbcDrv = odbcDrv;
            this.odbcUID = odbcUID;
            this.odbcPass = odbcPass;
            oc = new OdbcConnection("DSN=" + odbcDrv);
        }

        public void Connect()
        {
            try
            {
                oc.Open();
            }
            catch (Exception ex)
            {
                // Rethrows with a Japanese message and keeps the driver error as InnerException.
                throw new Exception("データベースのオープンに失敗しました。", ex);
            }
        }

        public void Disconnect()
        {
            oc.Close();
        }

        /// <summary>
        /// Accepts only letters, digits and underscores, so a name with spaces, quotes or
        /// semicolons is rejected before it is put into SQL text. char.IsLetterOrDigit also admits
        /// non-ASCII letters.
        /// </summary>
        private static bool IsSafeIdentifier(string name)
        {
            if (string.IsNullOrEmpty(name))
                return false;
            foreach (char c in name)
            {
                if (!char.IsLetterOrDigit(c) && c != '_')
                    return false;
            }
            return true;
        }

        public void ALTER(string dbfFrom, string dbfTo)
        {
            // ALTER TABLE person RENAME TO person_bak
            string strSQL = "";
            // Dots become underscores, so "person.dbf" becomes "person_dbf".
            string dbfFrom_ = dbfFrom.Replace('.', '_');
            string dbfTo_ = dbfTo.Replace('.', '_');
            if (!IsSafeIdentifier(dbfFrom_) || !IsSafeIdentifier(dbfTo_))
                throw new Exception(dbfFrom + "を" + dbfTo + "にリネームするのに失敗しました。\r\n");
            // The connection string is just "DSN=" plus the name, so the dialect is picked from a
            // case-insensitive substring of the DSN name. PostgreSQL, MySQL and Oracle use ALTER
            // TABLE ... RENAME TO, and SQL Server uses sp_rename.
            if (oc.ConnectionString.ToLower().Contains("postgres")) //コネクションストリングにpostgresがあるなら
            {
                strSQL = "ALTER TABLE " + dbfFrom_ + " RENAME TO " + dbfTo_;
            }
            else if (oc.ConnectionString.ToLower().Contains("sql server") || oc.ConnectionString.ToLower().Contains("sqlserver"))
            {
                strSQL = "sp_rename " + dbfFrom_ + ", " + dbfTo_;
            }
            else if (oc.ConnectionString.ToLower().Contains("mysql"))
            {
                strSQL = "ALTER TABLE " + dbfFrom_ + " RENAME TO " + dbfTo_;
            }
            else if (oc.ConnectionString.ToLower().Contains("oracle"))
            {
                strSQL = "ALTER TABLE " + dbfFrom_ + " RENAME TO " + dbfTo_;
            }
            using (OdbcCommand cmd = new OdbcCommand(strSQL, oc))
            {
                try
                {
                    // Any failure is rethrown with both original names in the message.
                    cmd.ExecuteReader();
                }
                catch (Exception ex)
                {
                    throw new Exception(dbfFrom + "を" + dbfTo + "にリネームするのに失敗しました。\r\n", ex);
                }
            }
        }
    }

    /// <summary>
    /// Base for lists of receipt entries. Subclasses fill aReceptElement, and the public methods
    /// read it.
    /// </summary>
    public abstract class PersonList
    {
        protected List<ReceptElement> aReceptElement = new List<ReceptElement>();

        protected PersonList()
        {
        }

        /// <summary>
        /// Receipt category codes returned by GetRecekubun; 0 means no token matched.
        /// </summary>
        private static readonly int H1410_RK_27ROU_I = 1;
        private static readonly int H1410_RK_27ROU_S = 2;
        private static readonly int H1410_RK_SHU_KI = 3;
        private static readonly int H1410_RK_SHU_KS = 4;
        private static readonly int H1410_RK_SHU_I = 5;
        private static readonly int H1410_RK_SHU_3AGE = 6;

        public ReceptElement[] ProcessReceptElement(ReceptElement in_element, bool isFDMO)
        {
            List<ReceptElement> list = new List<ReceptElement>();
            foreach (ReceptElement re in aReceptElement)
            {
                // When isFDMO is set, stored entries whose paper id and month give kind OTHER are
                // skipped.
                if (isFDMO && Funcs.GetYoushiKind(re.PaperId, re.ShinryoTsuki) == YoushiKind.OTHER)
                    continue;
                // Matches on patient number and treatment month only. One incoming entry can
                // therefore yield several results, one per stored entry, and no match gives an
                // empty array.
                if (in_element.Pidnum == re.Pidnum && in_element.ShinryoTsuki.Equals(re.ShinryoTsuki))
                {
                    // Each result clones the incoming entry and takes paper id, ShuhoHdl, Hosp,
                    // SiteiHoken and MultiRece from the stored entry. Kind stays the incoming
                    // entry's, because SetPaperId bypasses the setter.
                    ReceptElement recept = (ReceptElement)in_element.Clone();
                    recept.SetPaperId(re);
                    recept.ShuhoHdl = re.ShuhoHdl;
                    recept.Hosp = re.Hosp;
                    recept.SiteiHoken = re.SiteiHoken;
                    recept.MultiRece = re.MultiRece;
                    list.Add(recept);
                }
            }
            return list.ToArray();
        }
        
        protected int GetRecekubun(string line)
        {
            // Tokens are tested in this order and the first match wins, so a line containing both
            // "老9" and "高9" returns 1.
            if (line.IndexOf("老9") != -1)
                return H1410_RK_27ROU_I;
            if (line.IndexOf("老8") != -1)
                return H1410_RK_27ROU_S;
            if (line.IndexOf("高9") != -1)
                return H1410_RK_SHU_KI;
            if (line.IndexOf("高8") != -1)
                return H1410_RK_SHU_KS;
            if (line.IndexOf("通常") != -1)
                return H1410_RK_SHU_I;
            if (line.IndexOf("3歳") != -1)
                return H1410_RK_SHU_3AGE;
            return 0;
        }

        public ReceptElement[] GetReceptElement()
        {
            return aReceptElement.ToArray();
        }

        public List<YoushiItem> GetYoushiList()
        {
            // Sorts the stored list in place, so later GetReceptElement calls see this order too.
            aReceptElement.Sort();
            List<YoushiItem> ysl = new List<YoushiItem>();
            int paperid_old = 0;
            YoushiItem yoshi = null;
            for (int i = 0; i < aReceptElement.Count; i++)
            {
                ReceptElement re = aReceptElement[i];
                // A new group starts at the first entry or when the paper id differs from the
                // previous group's key. Sorting first keeps entries with the same id next to each
                // other.
                if (i == 0 || paperid_old != re.PaperId)
                {
                    if (yoshi != null)
                        ysl.Add(yoshi);
                    // The group name and key come from PaperNameTable when an entry is found;
                    // otherwise the raw paper id is used for both.
                    PaperNameTable ny = PaperNameTable.GetPaperNameTable(re.PaperId, re.ShinryoTsuki);
                    yoshi = new YoushiItem(ny != null ? ny.PaperName : re.PaperId.ToString());
                    paperid_old = ny != null ? ny.PaperId : re.PaperId;
                }
                yoshi.AddRecept(re);

            }
            // The last group is only added here. An empty list returns an empty result.
            if (yoshi != null)
                ysl.Add(yoshi);
            return ysl;
        }

    }
}
