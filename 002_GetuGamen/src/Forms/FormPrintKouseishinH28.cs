namespace GetuGamen.Forms
{
    /// <summary>
    /// 様式40（向精神薬）帳票 for treatment months from 2016/04 (the rules of that revision, /Z32): the month given.
    /// </summary>
    public class FormPrintKouseishinH28 : FormPrintYoushiki
    {
        public FormPrintKouseishinH28(int year, int month, bool hokenTxt)
            : base("様式40（向精神薬）帳票", 40, 2, new DRSTsuki(year, month), new DRSTsuki(year, month), hokenTxt)
        {
        }
    }
}
