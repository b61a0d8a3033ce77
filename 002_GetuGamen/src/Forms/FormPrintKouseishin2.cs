namespace GetuGamen.Forms
{
    /// <summary>
    /// 様式40（向精神薬）帳票 for treatment months before 2016/04 (the earlier rules, /Z30): a yearly report, the months
    /// of the year given.
    /// </summary>
    public class FormPrintKouseishin2 : FormPrintYoushiki
    {
        public FormPrintKouseishin2(int year, bool hokenTxt)
            : base("様式40（向精神薬）帳票", 40, 1, new DRSTsuki(year, 1), new DRSTsuki(year, 12), hokenTxt)
        {
        }
    }
}
