using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace GetuGamen
{
    /// <summary>
    /// What file.tbl and home.dat of the DRS folder tell about this installation, read as 003's
    /// FILETABLE関係 reads them: file.tbl holds "#define path" lines in which "*" stands for a file's
    /// name, and the first line naming "name.ext" or "*.ext" gives the file's place; home.dat
    /// (placed by file.tbl) holds "key=value" lines after its "drslicense_start" line. The files are
    /// read once, on the first GetInstance.
    /// </summary>
    public class FileTable
    {
        private static FileTable instance;

        private readonly List<string> lines = new List<string>();
        private readonly int kenBango;
        private readonly bool isClient;

        public static FileTable GetInstance()
        {
            if (instance == null)
                instance = new FileTable();
            return instance;
        }

        private FileTable()
        {
            if (File.Exists("file.tbl")) {
                foreach (string line in File.ReadAllLines("file.tbl", Encoding.GetEncoding(932))) {
                    if (line.Trim().Length > 0)
                        lines.Add(line.Trim());
                }
            }
            // home_str9 is the prefecture number (都道府県番号), as 003 writes it into the DPC
            // file names; a missing or non-numeric value gives 0, as VB's Val does.
            kenBango = LeadingNumber(ReadHomeDat("home_str9"));
            // A client reaches the tables of the DRS server through a share, so file.tbl places
            // them at a "\\server\..." path; on the server they are local.
            string dbf = GetPath("*.dbf");
            isClient = dbf != null && dbf.StartsWith(new string(Path.DirectorySeparatorChar, 2));
        }

        /// <summary>
        /// The prefecture number of the installation (19 = Yamanashi).
        /// </summary>
        public int KenBango { get { return kenBango; } }

        public bool IsClient()
        {
            return isClient;
        }

        /// <summary>
        /// The place that file.tbl gives a file, or null when no line names it. A single leading
        /// "\" is on the current drive; the separators are the system's.
        /// </summary>
        private string GetPath(string fileName)
        {
            string wildcard = "*" + Path.GetExtension(fileName);
            foreach (string line in lines) {
                if (line.IndexOf(fileName, StringComparison.OrdinalIgnoreCase) < 0
                    && line.IndexOf(wildcard, StringComparison.OrdinalIgnoreCase) < 0)
                    continue;
                string path = line;
                int star = path.IndexOf('*');
                if (star >= 0)
                    path = path.Substring(0, star) + Path.GetFileNameWithoutExtension(fileName) + path.Substring(star + 1);
                int define = path.IndexOf("#define", StringComparison.OrdinalIgnoreCase);
                if (define >= 0)
                    path = path.Remove(define, "#define".Length);
                path = path.Trim();
                if (path.StartsWith(@"\") && !path.StartsWith(@"\\"))
                    path = Path.GetPathRoot(Directory.GetCurrentDirectory()).TrimEnd('\\', '/') + path;
                return path.Replace('\\', Path.DirectorySeparatorChar);
            }
            return null;
        }

        /// <summary>
        /// The value of the last "key=value" line at or after "drslicense_start"; null when there
        /// is none or home.dat can't be found.
        /// </summary>
        private string ReadHomeDat(string key)
        {
            string path = GetPath("home.dat");
            if (path == null || !File.Exists(path))
                return null;
            string value = null;
            bool started = false;
            foreach (string line in File.ReadAllLines(path, Encoding.GetEncoding(932))) {
                if (line.Contains("drslicense_start"))
                    started = true;
                if (started && line.StartsWith(key) && line.Length > key.Length)
                    value = line.Substring(key.Length + 1);
            }
            return value;
        }

        private static int LeadingNumber(string s)
        {
            int n = 0;
            if (s == null)
                return 0;
            foreach (char c in s.Trim()) {
                if (c < '0' || c > '9')
                    break;
                n = n * 10 + (c - '0');
            }
            return n;
        }
    }
}
