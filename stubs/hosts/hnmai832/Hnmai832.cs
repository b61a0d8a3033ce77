// Stand-in for hnmai832.exe, the maker's sorter (用紙仕分け) that GetuGamen starts in the DRS folder
// (002_GetuGamen/src/funcs.cs StartHnmain, Forms/UCYoushiList.cs MakeKanjaListWithHnmain):
//   hnmai832.exe getu.tmp /O /J [/C] [/T] [/E] [...]  sorts the claims of getu.tmp's month and patients onto their
//       papers (Claims.cs): writes them to getu.lst, which getusb.exe then calculates, and puts the count of each
//       paper into getu.tmp's [maisuu] section, which GetuTmp.ReadGetuTmpMaisuu reads: one line per paper,
//       "paperid claims,0 n0,1 n1,...,7 n7" with nK the paper's claims of category K (PersonList.GetRecekubun's
//       numbers). /T also writes hoken.txt (Claims.WriteHokenTxt). /O, /J, /C and /E change nothing here.
//   hnmai832.exe getu.tmp /L:create,no_display:plist.txt  writes the last sorting (getu.lst; sorts first if
//       there is none) to the named file, the patient and paper list that PersonListReader reads.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace GetuHosts
{
    static class Hnmai832
    {
        static readonly string[] Marks = { "", "老9", "老8", "高9", "高8", "通常", "3歳" };

        static int Main(string[] args)
        {
            string tmp = args.FirstOrDefault(a => !a.StartsWith("/"));
            string listOption = args.FirstOrDefault(a => a.StartsWith("/L:", StringComparison.OrdinalIgnoreCase));
            if (tmp == null || !File.Exists(tmp))
            {
                Console.Error.WriteLine("hnmai832: getu.tmp がありません。");
                return 2;
            }
            if (listOption != null && File.Exists(Claims.ListFile))
            {
                File.Copy(Claims.ListFile, listOption.Substring(listOption.LastIndexOf(':') + 1), true);
                return 0;
            }

            var t = new GetuTmpFile(tmp);
            List<Claim> claims = Claims.Build(t, new List<KeyValuePair<int, string>>());
            Claims.WriteList(Claims.ListFile, claims);
            if (listOption != null)
            {
                File.Copy(Claims.ListFile, listOption.Substring(listOption.LastIndexOf(':') + 1), true);
                return 0;
            }

            var maisuu = new List<string>();
            foreach (var paper in claims.GroupBy(c => c.PaperId))
            {
                var counts = Enumerable.Range(0, 8).Select(k => k + " " + paper.Count(c => Array.IndexOf(Marks, c.Mark) == k));
                maisuu.Add(paper.Key + " " + paper.Count() + "," + string.Join(",", counts));
            }
            t.ReplaceSection("maisuu", maisuu);
            if (args.Any(a => a.Equals("/T", StringComparison.OrdinalIgnoreCase)))
                Claims.WriteHokenTxt(claims);
            return 0;
        }
    }
}
