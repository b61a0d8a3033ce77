using System;
using System.Collections.Generic;

namespace GetuGamen
{
    /// <summary>
    /// The patient conditions of 条件指定 that narrow the claims of a calculation run (FormJoukenShitei sets
    /// them; drs.ini [GetuGamen] JoukenModeDoctor/Byoutou/Shinryoka/Skip keep which ones were used): the claims
    /// whose patient has a visit in the claim's treatment month with the given 担当医, 病棟 and 診療科 codes
    /// (comeh.dbf DOCTOR, BYOUTOU, SHINRYOKA), in patient-number order, less the first Skip of them.
    /// </summary>
    public class JoukenShitei
    {
        public int? Doctor;
        public int? Byoutou;
        public int? Shinryoka;
        public int Skip;

        public bool IsNull()
        {
            return Doctor == null && Byoutou == null && Shinryoka == null && Skip == 0;
        }

        public ReceptElement[] SelectRecept(ReceptElement[] aElement)
        {
            List<ReceptElement> list = new List<ReceptElement>();
            foreach (ReceptElement re in aElement)
            {
                if (Doctor == null && Byoutou == null && Shinryoka == null || HasVisit(re.Pidnum, re.ShinryoTsuki))
                    list.Add(re);
            }
            // A stable sort: the claims of one patient keep their order.
            List<ReceptElement> ordered = new List<ReceptElement>();
            foreach (ReceptElement re in list)
            {
                int at = ordered.FindLastIndex(o => o.Pidnum <= re.Pidnum) + 1;
                ordered.Insert(at, re);
            }
            ordered.RemoveRange(0, Math.Min(Skip, ordered.Count));
            return ordered.ToArray();
        }

        /// <summary>
        /// A visit of the patient in the month (comeh.dbf through cnum.ndx, as Funcs.CheckRaiinInMonth looks) that
        /// has every code given.
        /// </summary>
        private bool HasVisit(int pidnum, DRSTsuki tsuki)
        {
            PantbObject pantb = Funcs.GetPantb();
            if (pantb.OpenDB("comeh.dbf", "cnum.ndx") != 0)
                return false;
            pantb.AttachIndex("cnum.ndx");
            pantb.SetKeyValueAndKeyLength(string.Format("0x{0:x6}{1:x6}-0x{2:x6}{3:x6}",
                pidnum, tsuki.StartComeh, pidnum, tsuki.EndComeh), 6);
            bool found = false;
            for (int cnt = pantb.Select(1); cnt > 0 && !found; cnt = pantb.Select(2))
            {
                pantb.MoveTop();
                for (int i = 0; i < cnt && !found; i++, pantb.MoveNext())
                {
                    string fields = pantb.GetFields();
                    found = Matches(Doctor, "DOCTOR", fields) && Matches(Byoutou, "BYOUTOU", fields) && Matches(Shinryoka, "SHINRYOKA", fields);
                }
            }
            pantb.CloseDB();
            return found;
        }

        private static bool Matches(int? code, string field, string fields)
        {
            if (code == null)
                return true;
            int value;
            return int.TryParse(PantbObject.GetFieldValue(field, fields), out value) && value == code;
        }
    }
}
