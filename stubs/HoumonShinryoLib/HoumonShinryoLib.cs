// Stand-in for HoumonShinryoLib, the maker's library that prints or exports to Excel the
// 訪問診療記録書 (様式14) and edits the facility address printed on it (callers:
// 002_GetuGamen/src/Forms/GetuMain.cs:937, 002_GetuGamen/src/Forms/UCYoushiList.cs:1961).
// Only its shape so far: its work comes with [002-forms] (issue 15).
using System;

namespace HoumonShinryoLib
{
    public interface IMain
    {
        void ShowRegistAddress();
    }

    public class Main : IMain
    {
        public bool UseExcel { get; set; }

        public string PrinterName { get; set; }

        public void ShowRegistAddress()
        {
            throw new NotImplementedException("15");
        }

        public int OutputHoumonShinryoKirokusho(int pidnum, int yyyymm)
        {
            throw new NotImplementedException("15");
        }

        public int OutputHoumonShinryoKirokushoWithDate(int pidnum, int yyyymm, int startDay, int endDay)
        {
            throw new NotImplementedException("15");
        }
    }
}
