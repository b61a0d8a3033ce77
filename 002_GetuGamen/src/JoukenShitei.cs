using System;

namespace GetuGamen
{
    /// <summary>
    /// The patient conditions of 条件指定 (by doctor, ward, department or skipped count, drs.ini
    /// [GetuGamen] JoukenMode*) that narrow the claims of a calculation run. FormJoukenShitei sets
    /// them, [002-shiwake] (issue 13).
    /// </summary>
    public class JoukenShitei
    {
        public bool IsNull()
        {
            throw new NotImplementedException("13");
        }

        public ReceptElement[] SelectRecept(ReceptElement[] aElement)
        {
            throw new NotImplementedException("13");
        }
    }
}
