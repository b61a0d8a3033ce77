using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace GetuGamen
{
    /// <summary>
    /// The claims of the month as hnmai832.exe lists them with /L:create (plist.txt): one line per
    /// claim, comma-separated,
    ///   pidnum,paperid,subpaperid,recekubun,shuhohdl,siteihoken,hosp
    /// where recekubun is the claim category's mark (老9, 老8, 高9, 高8, 通常, 3歳) and shuhohdl,
    /// siteihoken and hosp are the main insurance's handle, the designated insurance and the
    /// prescribing facility (0 when none). The file is in the system code page, as getu.tmp is.
    /// Lines that start with no number are skipped. Each claim is of the treatment month given,
    /// billed as 当月分; a patient with more than one claim on the same paper has them all marked
    /// MultiRece. Names come from person.dbf, and a patient that person.dbf lacks is dropped, as in
    /// every other claim list.
    /// </summary>
    public class PersonListReader : PersonList
    {
        public PersonListReader(string fileName, DRSTsuki shinryoTsuki)
        {
            using (StreamReader sr = new StreamReader(fileName, Encoding.Default)) {
                string line;
                while ((line = sr.ReadLine()) != null) {
                    string[] f = line.Split(',');
                    int pidnum, paperid;
                    if (f.Length < 7 || !int.TryParse(f[0].Trim(), out pidnum) || !int.TryParse(f[1].Trim(), out paperid))
                        continue;
                    ReceptElement re = new ReceptElement(pidnum, null, paperid, Number(f[2]), GetRecekubun(f[3]),
                        shinryoTsuki, new DRSTsuki(shinryoTsuki.Year, shinryoTsuki.Month), ReceptOutMethod.TOUGETSU);
                    re.ShuhoHdl = Number(f[4]);
                    re.SiteiHoken = Number(f[5]);
                    re.Hosp = Number(f[6]);
                    aReceptElement.Add(re);
                }
            }

            foreach (ReceptElement re in aReceptElement) {
                re.MultiRece = aReceptElement.FindAll(o => o.Pidnum == re.Pidnum && o.PaperId == re.PaperId).Count > 1;
            }
            aReceptElement.RemoveAll(re => !re.CheckPersonDbf());
        }

        private static int Number(string s)
        {
            int n;
            int.TryParse(s.Trim(), out n);
            return n;
        }
    }
}
