/*
 * Represents a Western calendar year and month, built from two integers, "YYYY/MM" or "YYYY年M月"
 * text, or a packed value decoded by Funcs.re_cvisit. Equality, hashing and the < and > operators
 * use only year and month, so Enable never affects comparisons. Derived properties turn the month
 * into Heisei-based codes, bounds through Funcs.make_cvisit, and display strings. NextMonth,
 * PrevMonth and Clone return new instances and leave this one unchanged.
 */
using System;

namespace GetuGamen
{
    public class DRSTsuki : ICloneable
    {
        /// <summary>
        /// Subtracted from the Western year to give the Heisei year, e.g. 2019 - 1988 = 31.
        /// </summary>
        public static readonly int HEISEI_OFFSET = 1988;
        /// <summary>
        /// The constructor turns (0, 0) into year 1900 and month 0, so IsMitei reports true and
        /// Enable is false.
        /// </summary>
        public static readonly DRSTsuki MITEI_TSUKI = new DRSTsuki(0, 0);
        public static readonly DRSTsuki MITEI_TSUKI_KAIGO = new DRSTsuki(1985, 2);
        private readonly int year; // このメンバは平成ではなく西暦です
        private readonly int month;
        private bool bEnable = false;

        public DRSTsuki(int year, int month)
        {
            // Years below 1900 are offsets from 1900, so 120 becomes 2020 and 0 becomes 1900.
            if (year < 1900)
                this.year = year + 1900;
            else
                this.year = year;
            this.month = month;
            // The test reads the argument, not the adjusted field, so year 0 is stored as 1900 but
            // stays disabled; any month outside 1 to 12 is also disabled.
            if (year > 0 && (month >= 1 && month <= 12))
                bEnable = true;
        }

        public bool IsMitei()
        {
            // Both 0 and 1900 count: the (int, int) constructor turns 0 into 1900, while the uint
            // constructor stores 0 directly.
            if (year == 0 || year == 1900)
            {
                if (month == 0 || month == 1)
                {
                    return true;
                }
            }
            return false;
        }

        public DRSTsuki(string strTsuki)
        {
            // "2020/04" splits into {"2020","04"} and "2020年4月" into {"2020","4",""}. Only the
            // first two parts are read, and no 1900 offset is added.
            string[] ss = strTsuki.Split(new char[] { '/', '-', '年', '月' });
            if (ss.GetLength(0) >= 2)
            {
                if (int.TryParse(ss[0], out this.year) && int.TryParse(ss[1], out this.month))
                    bEnable = true;
            }
        }

        public DRSTsuki(uint cvisit)
        {
            // Zero gives year 0 and month 0, which IsMitei treats as undetermined; this
            // constructor never sets Enable.
            if (cvisit == 0)
            {
                year = 0;
                month = 0;
                return;
            }
            int koureki, day;
            Funcs.re_cvisit(cvisit, out koureki, out month, out day);
            // year is still 0 here, so it becomes koureki plus 1900.
            this.year += koureki + 1900;
        }

        public int Year
        {
            get { return year; }
        }

        public int YearFrom1900
        {
            get { return year - 1900; }
        }

        public int YearHeisei
        {
            get { return year - HEISEI_OFFSET; }
        }

        public int Month
        {
            get { return month; }
        }

        public int YYYYMM
        {
            get { return year * 100 + month; }
        }

        public bool Enable
        {
            get { return bEnable; }
        }

        public string StrHeisei
        {
            get
            {
                return "平成" + this.YearHeisei + "年" + this.Month + "月";
            }
        }
        public string StrSeireki
        {
            get
            {
                // Zero-padded, so 2020/4 becomes "2020/04".
                return string.Format("{0:D4}/{1:D2}", year, month);
            }
        }

        public int StartComeh
        {
            get { return (int)Funcs.make_cvisit(year, month, 1); }
        }

        public int EndComeh
        {
            // Day 31 is passed for every month, and 7 is then added to the packed value.
            get { return (int)Funcs.make_cvisit(year, month, 31) + 7; }
        }

        public int KHHDMonth
        {
            // From 2019/5 the code is 50000 plus the year counted from 2018: 2019/5 gives 50105
            // and 2020/4 gives 50204. Earlier months use 40000 plus the Heisei year, so 2019/4
            // gives 43104.
            get
            {
                if (IsMitei())
                    return 4;
                // 平成31年5月から元号字除いて5万シフトする（令和になると年が1になるため既存コードが死ぬ）
                if (year > 2019 || (year == 2019 && month >= 5))
                    return 50000 + (year - 2018) * 100 + month;
                else
                    return 40000 + YearHeisei * 100 + month;
            }
        }
        public int KHHDMonthHeisei
        {
            get
            {
                if (IsMitei())
                    return 4;
                // Uses the Heisei form even after 2019/4, so 2020/4 gives 40000 + 3200 + 4 =
                // 43204.
                return 40000 + YearHeisei * 100 + month;
            }
        }

        /// <summary>
        /// ２６年４月以降の付加情報用に
        /// </summary>
        public int RDTTuki
        {
            get
            {
                // Integer division drops any remainder of EndComeh / 256.
                return EndComeh / 256;
            }
        }

        /// <summary>
        /// Compares the year, then the month. Both operands must be non-null.
        /// </summary>
        public static bool operator <(DRSTsuki lhs, DRSTsuki rhs)
        {
            if (lhs.Year < rhs.Year)
                return true;
            else if (lhs.Year == rhs.Year)
            {
                if (lhs.Month < rhs.Month)
                    return true;
                else
                    return false;
            }
            else
                return false;
        }

        public static bool operator >(DRSTsuki lhs, DRSTsuki rhs)
        {
            if (lhs.Year > rhs.Year)
                return true;
            else if (lhs.Year == rhs.Year)
            {
                if (lhs.Month > rhs.Month)
                    return true;
                else
                    return false;
            }
            else
                return false;
        }

        public override bool Equals(object obj)
        {
            if (!(obj is DRSTsuki))
                return false;
            DRSTsuki ts = (DRSTsuki)obj;
            if (this.Year == ts.Year && this.Month == ts.Month)
                return true;
            return false;
        }

        public static bool operator ==(DRSTsuki lhs, DRSTsuki rhs)
        {
            // Two nulls compare equal. The object casts stop this operator from calling itself.
            if (Object.ReferenceEquals(lhs, rhs))
                return true;
            if ((object)lhs == null || (object)rhs == null)
                return false;
            return lhs.Equals(rhs);
        }

        public static bool operator !=(DRSTsuki lhs, DRSTsuki rhs)
        {
            return !(lhs == rhs);
        }

        public override int GetHashCode()
        {
            // For months 1 to 12 the value rises by one per month across year ends: 2020/12 gives
            // 24252 and 2021/1 gives 24253.
            return this.Year * 12 + this.Month;
        }

        public DRSTsuki NextMonth()
        {
            int retY = year;
            int retM = this.month + 1;
            if (retM == 13)
            {
                retM = 1;
                retY++;
            }
            return new DRSTsuki(retY, retM);
        }

        public DRSTsuki PrevMonth()
        {
            int retY = year;
            int retM = this.month - 1;
            // January wraps to December of the previous year. A month of 0 becomes -1, which the
            // constructor marks disabled.
            if (retM == 0)
            {
                retM = 12;
                retY--;
            }
            return new DRSTsuki(retY, retM);
        }


        #region ICloneable メンバ

        public object Clone()
        {
            // Goes back through the constructor, so Enable is recomputed rather than copied.
            return new DRSTsuki(year, month);
        }

        #endregion
    }
}
