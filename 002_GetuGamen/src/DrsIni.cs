/*
 * Holds the program's settings in one lazily created shared instance, reading and writing them
 * through a native profile library against drs.ini and position.ini. Properties without a backing
 * field call the library on every read; the others load once into a null or nullable field, and
 * their setters update that field and write the new text straight back. At creation, Init can take
 * the printer and the printing mode from the command line, and for the rest of the run those two
 * values bypass the files. Print-related setters refresh the main form's title through SetTitle,
 * which shows nothing until MainForm is assigned. Every file access goes through wrappers that
 * briefly switch the process working directory to the assembly's folder.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Text;
using System.Runtime.InteropServices;
using System.Reflection;

namespace GetuGamen
{
    class DrsIni
    {
        /////////////////////////////////////
        // シングルトン
        private static DrsIni instance;
        /// <summary>
        /// Private, so the only instance comes from Settings; construction runs Init, so
        /// command-line overrides are in place before any property is read through Settings.
        /// </summary>
        private DrsIni()
        {
            Init();
        }
        /// <summary>
        /// Creates the instance on the first read and returns that same object on every later read.
        /// </summary>
        public static DrsIni Settings
        {
            get
            {
                if (instance == null)
                    instance = new DrsIni();
                return instance;
            }
        }
        /////////////////////////////////////
        private GetuGamen.Forms.GetuMain mainForm;
        /// <summary>
        /// Form whose Text SetTitle writes; while it is null SetTitle still computes the title but
        /// shows it nowhere. Assigning the form does not itself refresh the title, so a caller has
        /// to call SetTitle afterward.
        /// </summary>
        public Forms.GetuMain MainForm
        {
            get { return mainForm; }
            set { mainForm = value; }
        }
        /// <summary>
        /// Set by Init when a -P or -p argument is present; while true, WinAPIPrinterName and
        /// PrintRecept neither read from nor write to the profile files and keep only their
        /// in-memory values.
        /// </summary>
        private bool UseOptionPrinterName;
        public void Init()
        {
            string[] cmdline = Environment.GetCommandLineArgs();
            foreach (string arg in cmdline) {
                // Only the P is matched in either case; the text after the two-character prefix
                // becomes the printer name, so -PMyPrinter gives MyPrinter and a bare -P gives an
                // empty name. With several such arguments, the last one wins.
                if (arg.StartsWith("-P") || arg.StartsWith("-p")) {
                    _PrintRecept = 1;
                    // Must be set before the WinAPIPrinterName assignment below: that setter
                    // checks this flag, so the command-line printer stays in memory and is not
                    // written to either file.
                    UseOptionPrinterName = true;
                    // Goes through the setter, which calls SetTitle; MainForm is still null here,
                    // so nothing is shown, but SetTitle loads and caches OutputPrintJobToPDF (and
                    // PDFPrinterName when that flag is 1) from position.ini.
                    WinAPIPrinterName = arg.Substring(2);
                }
            }
        }

        //drs.ini設定情報
        public int IntegrateRecedn { get { return DRSGetProfileInt("drs.ini", "getu", "Integrate_ReceDN", 1); } }
        public int UseReceDNShahoChokusetsu
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "UseReceDNShahoChokusetsu", 0);
            }
        }
        public int UseRousaiRecedn
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "UseRousaiReceDN", 0);
            }
        }
        public int UseRousaiAfterRecedn
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "UseRousaiAfterRecedn", 0);
            }
        }
        public int ReceDN_format_dbase3
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "ReceDN_format_dbase3", 1);
            }
        }
        /// <summary>
        /// Read from section nb1, not getu like the neighbouring flags.
        /// </summary>
        public int UseMngRdt { get { return DRSGetProfileInt("drs.ini", "nb1", "UseMngRdt", 1); } }
        public int SOUGOU_BYOUIN { get { return DRSGetProfileInt("drs.ini", "madoguchi", "SOUGOU_BYOUIN", 0); } }
        /// <summary>
        /// Rebuilt from drs.ini on every read, so each access returns a fresh DRSTsuki unless the
        /// key is 0.
        /// </summary>
        public DRSTsuki GetuGamenCutTsukiokuriMiteiRecept
        {
            get
            {
                // Returned unchanged when the key is 0, missing or not an integer.
                DRSTsuki tsuki = DRSTsuki.MITEI_TSUKI;
                int tmp = DRSGetProfileInt("drs.ini", "getu", "GetuGamenCutTsukiokuriMiteiRecept", 0);
                if (tmp != 0)
                {
                    // Splits the stored integer by 100 into quotient and remainder, e.g. 1234
                    // gives DRSTsuki(12, 34); a negative value gives negative parts under C#
                    // integer division, so -1234 gives -12 and -34.
                    tsuki = new DRSTsuki(tmp / 100, tmp % 100);
                }
                return tsuki;
            }
        }

        //position.ini設定情報
        private string _WinAPIPrinterName = null;
        public string WinAPIPrinterName
        {
            get
            {
                // With a command-line printer the file is never consulted, so the value stays
                // whatever Init assigned.
                if (!UseOptionPrinterName && _WinAPIPrinterName == null)
                    _WinAPIPrinterName = DRSGetProfileString("position.ini", "GetuGamen", "WinAPIPrinterName", "");
                return _WinAPIPrinterName;
            }
            set
            {
                // The cache is updated first, so SetTitle below already sees the new name.
                _WinAPIPrinterName = value;
                if (!UseOptionPrinterName) {
                    DRSWriteProfileString("position.ini", "GetuGamen", "WinAPIPrinterName", value);
                    // The name is written to both files, but the getter reads only position.ini.
                    DRSWriteProfileString("drs.ini", "getu", "WinAPIPrinterName", value);
                }
                SetTitle();
            }
        }

        /// <summary>
        /// A stored value of 1 makes SetTitle show PDF output, which takes priority over
        /// PrintRecept; any other value leaves the printer or file choice in charge.
        /// </summary>
        private int? _OutputPrintJobToPDF = null;
        public int OutputPrintJobToPDF
        {
            get
            {
                if (_OutputPrintJobToPDF == null)
                    _OutputPrintJobToPDF = DRSGetProfileInt("position.ini", "getu", "OutputPrintJobToPDF", 0);
                return (int)_OutputPrintJobToPDF;
            }
            set
            {
                _OutputPrintJobToPDF = value;
                // Integers are stored through the string writer as decimal text, which
                // DRSGetProfileInt parses back on a later load.
                DRSWriteProfileString("position.ini", "getu", "OutputPrintJobToPDF", value.ToString());
                SetTitle();
            }
        }

        private string _PDFPrinterName = null;
        public string PDFPrinterName
        {
            get
            {
                if (_PDFPrinterName == null)
                    _PDFPrinterName = DRSGetProfileString("position.ini", "getu", "PDFPrinterName", "Microsoft Print to PDF");
                return _PDFPrinterName;
            }
            set
            {
                _PDFPrinterName = value;
                DRSWriteProfileString("position.ini", "getu", "PDFPrinterName", value);
                SetTitle();
            }
        }

        /// <summary>
        /// Cached like the others but without a title refresh; the getter returns an empty string
        /// when the key is absent.
        /// </summary>
        private string _WindowPos = null;
        public string WindowPos
        {
            get
            {
                if (_WindowPos == null)
                    _WindowPos = DRSGetProfileString("position.ini", "GetuGamen", "WindowPos", "");
                return _WindowPos;
            }
            set
            {
                _WindowPos = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "WindowPos", value);
            }
        }

        private int? _PrintRecept = null;
        public int PrintRecept
        {
            get
            {
                // When Init saw -P, _PrintRecept is already 1, so the file is skipped and the cast
                // below has a value.
                if (!UseOptionPrinterName && _PrintRecept == null)
                    _PrintRecept = DRSGetProfileInt("position.ini", "GetuGamen", "GetuGamenPrintRecept", 1);
                return (int)_PrintRecept;
            }
            set
            {
                _PrintRecept = value;
                // Under a command-line printer a change lasts only for this run.
                if (!UseOptionPrinterName)
                    DRSWriteProfileString("position.ini", "GetuGamen", "GetuGamenPrintRecept", value.ToString());
                // A PrintRecept of 1 shows the printer name in the title; any other value shows
                // ファイル出力.
                SetTitle();
            }
        }

        /// <summary>
        /// Cached flag written back on set; it does not touch the title.
        /// </summary>
        private int? _NoShowSeikyuMsg = null;
        public int NoShowSeikyuMsg
        {
            get
            {
                if (_NoShowSeikyuMsg == null)
                    _NoShowSeikyuMsg = DRSGetProfileInt("position.ini", "GetuGamen", "NoShowSeikyuMsg", 0);
                return (int)_NoShowSeikyuMsg;
            }
            set
            {
                _NoShowSeikyuMsg = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "NoShowSeikyuMsg", value.ToString());
            }
        }

        private int? _NoShowSeikyuMsg2 = null;
        public int NoShowSeikyuMsg2
        {
            get
            {
                if (_NoShowSeikyuMsg2 == null)
                    _NoShowSeikyuMsg2 = DRSGetProfileInt("position.ini", "GetuGamen", "NoShowSeikyuMsg2", 0);
                return (int)_NoShowSeikyuMsg2;
            }
            set
            {
                _NoShowSeikyuMsg2 = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "NoShowSeikyuMsg2", value.ToString());
            }
        }

        private int? _NoShowRenkiMsg = null;
        public int NoShowRenkiMsg
        {
            get
            {
                if (_NoShowRenkiMsg == null)
                    _NoShowRenkiMsg = DRSGetProfileInt("position.ini", "GetuGamen", "NoShowRenkiMsg", 0);
                return (int)_NoShowRenkiMsg;
            }
            set
            {
                _NoShowRenkiMsg = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "NoShowRenkiMsg", value.ToString());
            }
        }
        /// <summary>
        /// Changes only the cached value, so the property returns val for the rest of the process
        /// while position.ini keeps its stored value; a later assignment through the property would
        /// persist.
        /// </summary>
        public void SetNoShowRenkiMsgThisTime(int val)
        {
            _NoShowRenkiMsg = val;
        }
        private int? _KaigoRecednGetuGamen = null;
        public int KaigoRecednGetuGamen
        {
            get
            {
                if (_KaigoRecednGetuGamen == null)
                    _KaigoRecednGetuGamen = DRSGetProfileInt("drs.ini", "getu", "KaigoRecednGetuGamen", -1);
                return (int)_KaigoRecednGetuGamen;
            }
            set
            {
                _KaigoRecednGetuGamen = value;
                DRSWriteProfileString("drs.ini", "getu", "KaigoRecednGetuGamen", value.ToString());
            }
        }

        private int? _KariReceiptFormat = null;
        public int KariReceiptFormat
        {
            get
            {
                if (_KariReceiptFormat == null)
                    _KariReceiptFormat = DRSGetProfileInt("position.ini", "GetuGamen", "KariReceiptFormat", 0);
                return (int)_KariReceiptFormat;
            }
            set
            {
                _KariReceiptFormat = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "KariReceiptFormat", value.ToString());
            }
        }
        /// <summary>
        /// These four mode values live in drs.ini section GetuGamen, not in position.ini like the
        /// screen settings above.
        /// </summary>
        private int? _JoukenModeDoctor = null;
        public int JoukenModeDoctor
        {
            get
            {
                if (_JoukenModeDoctor == null)
                    _JoukenModeDoctor = DRSGetProfileInt("drs.ini", "GetuGamen", "JoukenModeDoctor", 0);
                return (int)_JoukenModeDoctor;
            }
            set
            {
                _JoukenModeDoctor = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "JoukenModeDoctor", value.ToString());
            }
        }
        private int? _JoukenModeByoutou = null;
        public int JoukenModeByoutou
        {
            get
            {
                if (_JoukenModeByoutou == null)
                    _JoukenModeByoutou = DRSGetProfileInt("drs.ini", "GetuGamen", "JoukenModeByoutou", 0);
                return (int)_JoukenModeByoutou;
            }
            set
            {
                _JoukenModeByoutou = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "JoukenModeByoutou", value.ToString());
            }
        }
        private int? _JoukenModeShinryoka = null;
        public int JoukenModeShinryoka
        {
            get
            {
                if (_JoukenModeShinryoka == null)
                    _JoukenModeShinryoka = DRSGetProfileInt("drs.ini", "GetuGamen", "JoukenModeShinryoka", 0);
                return (int)_JoukenModeShinryoka;
            }
            set
            {
                _JoukenModeShinryoka = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "JoukenModeShinryoka", value.ToString());
            }
        }
        private int? _JoukenModeSkip = null;
        public int JoukenModeSkip
        {
            get
            {
                if (_JoukenModeSkip == null)
                    _JoukenModeSkip = DRSGetProfileInt("drs.ini", "GetuGamen", "JoukenModeSkip", 0);
                return (int)_JoukenModeSkip;
            }
            set
            {
                _JoukenModeSkip = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "JoukenModeSkip", value.ToString());
            }
        }

        /// <summary>
        /// Builds the title in a fixed order: base text, then output mode, then the 仮レセプトモード
        /// suffix. Example: OutputPrintJobToPDF 0, PrintRecept 1 and printer X give 月末計算 | 印刷あり|X,
        /// while PrintRecept 0 gives 月末計算 | ファイル出力.
        /// </summary>
        public void SetTitle()
        {
            string str = "月末計算 | ";
            if (OutputPrintJobToPDF == 1)
                str += "PDF出力|" + PDFPrinterName;
            else
                str += PrintRecept == 1 ?  "印刷あり|" + WinAPIPrinterName : "ファイル出力";
            // MainForm and the static IJ are both checked for null before bKarirece is read, so
            // the suffix appears only once both exist.
            if (MainForm != null && GetuGamen.Forms.GetuMain.IJ != null &&  GetuGamen.Forms.GetuMain.IJ.bKarirece)
                str += " | 仮レセプトモード";
            // With no form the computed title is dropped.
            if (MainForm != null)
                MainForm.Text = str;
        }

        /// <summary>
        /// The path settings below share one pattern: empty string when absent, cached after the
        /// first read, and written straight back to position.ini by the setter.
        /// </summary>
        private string _HenreiFilePath = null;
        public string HenreiFilePath
        {
            get
            {
                if (_HenreiFilePath == null)
                    _HenreiFilePath = DRSGetProfileString("position.ini", "GetuGamen", "HenreiFilePath", "");
                return _HenreiFilePath;
            }
            set
            {
                _HenreiFilePath = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "HenreiFilePath", value.ToString());
            }
        }
        private string _DPCDataPath = null;
        public string DPCDataPath
        {
            get
            {
                if (_DPCDataPath == null)
                    _DPCDataPath = DRSGetProfileString("position.ini", "GetuGamen", "DPCDataPath", "");
                return _DPCDataPath;
            }
            set
            {
                _DPCDataPath = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "DPCDataPath", value.ToString());
            }
        }

        private string _UKEPathKokuho = null;
        public string UKEPathKokuho
        {
            get
            {
                if (_UKEPathKokuho == null)
                    _UKEPathKokuho = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathKokuho", "");
                return _UKEPathKokuho;
            }
            set
            {
                _UKEPathKokuho = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathKokuho", value.ToString());
            }
        }
        private string _UKEPathShaho = null;
        public string UKEPathShaho
        {
            get
            {
                if (_UKEPathShaho == null)
                    _UKEPathShaho = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathShaho", "");
                return _UKEPathShaho;
            }
            set
            {
                _UKEPathShaho = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathShaho", value.ToString());
            }
        }
        private string _UKEPathTokutei = null;
        public string UKEPathTokutei
        {
            get
            {
                if (_UKEPathTokutei == null)
                    _UKEPathTokutei = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathTokutei", "");
                return _UKEPathTokutei;
            }
            set
            {
                _UKEPathTokutei = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathTokutei", value.ToString());
            }
        }
        private string _UKEPathKokuhoDPC = null;
        public string UKEPathKokuhoDPC
        {
            get
            {
                if (_UKEPathKokuhoDPC == null)
                    _UKEPathKokuhoDPC = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathKokuhoDPC", "");
                return _UKEPathKokuhoDPC;
            }
            set
            {
                _UKEPathKokuhoDPC = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathKokuhoDPC", value.ToString());
            }
        }
        private string _UKEPathShahoDPC = null;
        public string UKEPathShahoDPC
        {
            get
            {
                if (_UKEPathShahoDPC == null)
                    _UKEPathShahoDPC = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathShahoDPC", "");
                return _UKEPathShahoDPC;
            }
            set
            {
                _UKEPathShahoDPC = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathShahoDPC", value.ToString());
            }
        }
        private string _UKEPathKaigo = null;
        public string UKEPathKaigo
        {
            get
            {
                if (_UKEPathKaigo == null)
                    _UKEPathKaigo = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathKaigo", "");
                return _UKEPathKaigo;
            }
            set
            {
                _UKEPathKaigo = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathKaigo", value.ToString());
            }
        }
        private string _UKEPathRousai = null;
        public string UKEPathRousai
        {
            get
            {
                if (_UKEPathRousai == null)
                    _UKEPathRousai = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathRousai", "");
                return _UKEPathRousai;
            }
            set
            {
                _UKEPathRousai = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathRousai", value.ToString());
            }
        }
        private string _UKEPathRousaiNenkin = null;
        public string UKEPathRousaiNenkin
        {
            get
            {
                if (_UKEPathRousaiNenkin == null)
                    _UKEPathRousaiNenkin = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathRousaiNenkin", "");
                return _UKEPathRousaiNenkin;
            }
            set
            {
                _UKEPathRousaiNenkin = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathRousaiNenkin", value.ToString());
            }
        }
        private string _UKEPathRousaiAfter = null;
        public string UKEPathRousaiAfter
        {
            get
            {
                if (_UKEPathRousaiAfter == null)
                    _UKEPathRousaiAfter = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathRousaiAfter", "");
                return _UKEPathRousaiAfter;
            }
            set
            {
                _UKEPathRousaiAfter = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathRousaiAfter", value.ToString());
            }
        }
        private string _UKEPathKokuhoYamanashi = null;
        public string UKEPathKokuhoYamanashi
        {
            get
            {
                if (_UKEPathKokuhoYamanashi == null)
                    _UKEPathKokuhoYamanashi = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathKokuhoYamanashi", "");
                return _UKEPathKokuhoYamanashi;
            }
            set
            {
                _UKEPathKokuhoYamanashi = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathKokuhoYamanashi", value.ToString());
            }
        }
        private string _UKEPathShahoYamanashi = null;
        public string UKEPathShahoYamanashi
        {
            get
            {
                if (_UKEPathShahoYamanashi == null)
                    _UKEPathShahoYamanashi = DRSGetProfileString("position.ini", "GetuGamen", "UKEPathShahoYamanashi", "");
                return _UKEPathShahoYamanashi;
            }
            set
            {
                _UKEPathShahoYamanashi = value;
                DRSWriteProfileString("position.ini", "GetuGamen", "UKEPathShahoYamanashi", value.ToString());
            }
        }


        /// <summary>
        /// The drs.ini key is SoukatuCustomize, which differs from the property name.
        /// </summary>
        public int UseSoukatuCustomize { get { return DRSGetProfileInt("drs.ini", "GetuGamen", "SoukatuCustomize", 0); } }
        /// <summary>
        /// Rebuilt on every access, so entries added to drs.ini show up on the next read.
        /// </summary>
        public List<string> Scripts
        {
            get
            {
                List<string> lst = new List<string>();
                // Reads GetuGamenScript0 through GetuGamenScript100, at most 101 entries, and
                // stops at the first empty one: if 0 and 1 are set, 2 is empty and 3 is set, the
                // list holds two entries and 3 is never read.
                for (int i = 0; i <= 100; i++)
                {
                    string str = DRSGetProfileString("drs.ini", "getu", "GetuGamenScript" + i, "");
                    if (str.Equals(""))
                        break;
                    lst.Add(str);
                }
                return lst;
            }
        }
        public string ScriptMenu
        {
            get
            {
                // The last argument is the caption returned when drs.ini has no entry.
                return DRSGetProfileString("drs.ini", "getu", "GetuGamenScriptMenu", "スクリプトメニュー");
            }
        }



        public int UseKaigo { get { return DRSGetProfileInt("drs.ini", "nb1", "UseKaigo", 0); } }
        public int IsNyuinAri { get { return DRSGetProfileInt("drs.ini", "nb1", "nyuin_ari", 0); } }

        public int YAKKYOKU { get { return DRSGetProfileInt("drs.ini", "madoguchi", "YAKKYOKU", 0); } }
        public int UseTokuteiKenshin { get { return DRSGetProfileInt("drs.ini", "nb1", "Use_TokuteiKenshin", 0); } }
        public int IsDPC
        {
            get
            {
                // The default is 1, so this reports 1 when drs.ini lacks ShowDPCPaper.
                return DRSGetProfileInt("drs.ini", "madoguchi", "ShowDPCPaper", 1);
            }
        }

        public int CheckKoukiSoukatsuShichouson
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "CheckKoukiSoukatsuShichouson", 0);
            }
        }

        public int CheckKanjaSeikyuGairai
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "CheckKanjaSeikyuGairai", 0);
            }
        }

        public int IsHideFurikomi
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "HideFurikomi", 0);
            }
        }

        public int SeikyushoTsukimatagi
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "SeikyushoTsukimatagi", 0);
            }
        }

        public int UseODBC
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "dbman", "UseODBC", 0);
            }
        }

        /// <summary>
        /// The dbman values are read uncached on every access and fall back to fixed default text
        /// when the key is missing.
        /// </summary>
        public string OdbcDrv
        {
            get
            {
                return DRSGetProfileString("drs.ini", "dbman", "OdbcDrv", "default");
            }
        }

        public string OdbcUID
        {
            get
            {
                return DRSGetProfileString("drs.ini", "dbman", "OdbcUID", "user");
            }
        }

        public string OdbcPass
        {
            get
            {
                return DRSGetProfileString("drs.ini", "dbman", "OdbcPass", "pass");
            }
        }

        public int NetID { get { return DRSGetProfileInt("drs.ini", "dbman", "NetID", 0); } }

        public int TouchLastDayAtNyuGaiSeikyuSho
        {
            get
            {
                return DRSGetProfileInt("drs.ini", "getu", "TouchLastDayAtNyuGaiSeikyuSho", 0);
            }
        }

        /// <summary>
        /// The flags from here down are cached and stored in drs.ini section GetuGamen.
        /// </summary>
        private int? _TakeSnapShot = null;
        public int TakeSnapShot
        {
            get
            {
                if (_TakeSnapShot == null)
                    _TakeSnapShot = DRSGetProfileInt("drs.ini", "GetuGamen", "TakeSnapShot", 0);
                return (int)_TakeSnapShot;
            }
            set
            {
                _TakeSnapShot = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "TakeSnapShot", value.ToString());
            }
        }

        private int? _ShiwakeBeforeTougetu = null;
        public int ShiwakeBeforeTougetu
        {
            get
            {
                // Defaults to 1 when absent, unlike the neighbouring flags, which default to 0.
                if (_ShiwakeBeforeTougetu == null)
                    _ShiwakeBeforeTougetu = DRSGetProfileInt("drs.ini", "GetuGamen", "ShiwakeBeforeTougetu", 1);
                return (int)_ShiwakeBeforeTougetu;
            }
            set
            {
                _ShiwakeBeforeTougetu = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "ShiwakeBeforeTougetu", value.ToString());
            }
        }

        private int? _WriteDrsDiag = null;
        public int WriteDrsDiag
        {
            get
            {
                if (_WriteDrsDiag == null)
                    _WriteDrsDiag = DRSGetProfileInt("drs.ini", "GetuGamen", "WriteDrsDiag", 0);
                return (int)_WriteDrsDiag;
            }
            set
            {
                _WriteDrsDiag = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "WriteDrsDiag", value.ToString());
            }
        }

        private int? _DPCEFCheck = null;
        public int DPCEFCheck
        {
            get
            {
                if (_DPCEFCheck == null)
                    _DPCEFCheck = DRSGetProfileInt("drs.ini", "GetuGamen", "DPCEFCheck", 0);
                return (int)_DPCEFCheck;
            }
            set
            {
                _DPCEFCheck = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "DPCEFCheck", value.ToString());
            }
        }

        private int? _DbgOut = null;
        public int DbgOut
        {
            get
            {
                if (_DbgOut == null)
                    _DbgOut = DRSGetProfileInt("drs.ini", "GetuGamen", "DbgOut", 0);
                return (int)_DbgOut;
            }
            set
            {
                _DbgOut = value;
                DRSWriteProfileString("drs.ini", "GetuGamen", "DbgOut", value.ToString());
            }
        }


        /////////////////////////////////////
        // DLLImport
        [DllImport("cdrs_ini.dll")]
        static extern int DRS_GetProfileInt(string lpFileName, string lpAppName, string Key, int defaultval);
        /// <summary>
        /// Receives the buffer together with its capacity as nSize; the wrappers ignore its return
        /// value and use the buffer contents.
        /// </summary>
        [DllImport("cdrs_ini.dll")]
        static extern int DRS_GetProfileString(string lpFileName, string lpAppName, string lpKeyName, string lpDefault, StringBuilder ReturnedString, int nSize);
        /// <summary>
        /// Its result is passed back by DRSWriteProfileString, and every setter in this class
        /// discards it.
        /// </summary>
        [DllImport("cdrs_ini.dll")]
        static extern int DRS_WriteProfileString(string lpFileName, string lpAppName, string lpKeyName, string lpString);

        /// <summary>
        /// Reads integers through the string import rather than the integer one: the default goes
        /// in as text and the result is parsed with Int32.TryParse, so " 12 " gives 12 and an entry
        /// such as abc gives defaultval.
        /// </summary>
        static int DRSGetProfileInt(string lpFileName, string lpAppName, string Key, int defaultval)
        {
            // The working directory is process-wide; it is switched to the folder holding this
            // assembly for the native call and restored right after, so callers see their own
            // directory unchanged while bare names such as drs.ini are passed to the library.
            string str = Directory.GetCurrentDirectory();
            Directory.SetCurrentDirectory(Path.GetDirectoryName(
                Assembly.GetExecutingAssembly().Location));
            // A 256-character buffer whose capacity is also passed as nSize.
            StringBuilder ReturnedString = new StringBuilder(256);
            DRS_GetProfileString(lpFileName, lpAppName, Key, defaultval.ToString(), ReturnedString, 256);
            Directory.SetCurrentDirectory(str);
            int ret;
            if (Int32.TryParse(ReturnedString.ToString(), out ret)) {
                return ret;
            } else {
                return defaultval;
            }
        }
        static string DRSGetProfileString(string lpFileName, string lpAppName, string Key, string defStr)
        {
            string str = Directory.GetCurrentDirectory();
            StringBuilder ReturnedString = new StringBuilder(256);
            Directory.SetCurrentDirectory(Path.GetDirectoryName(
                Assembly.GetExecutingAssembly().Location));
            DRS_GetProfileString(lpFileName, lpAppName, Key, defStr, ReturnedString, 256);
            Directory.SetCurrentDirectory(str);
            // No parsing here; the caller gets the buffer text as it is.
            return ReturnedString.ToString();
        }

        /// <summary>
        /// Uses the same working-directory switch as the readers before writing.
        /// </summary>
        static int DRSWriteProfileString(string lpFileName, string lpAppName, string lpKeyName, string lpString)
        {
            string str = Directory.GetCurrentDirectory();
            Directory.SetCurrentDirectory(Path.GetDirectoryName(
                Assembly.GetExecutingAssembly().Location));
            int ret = DRS_WriteProfileString(lpFileName, lpAppName, lpKeyName, lpString);
            Directory.SetCurrentDirectory(str);
            return ret;
        }
    }
}
