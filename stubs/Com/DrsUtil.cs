/*
 * Stand-in for the maker's utility COM object "DrsUtilCom.DrsUtil" as 003 calls it
 * (ReceiptShosai.vb DRSGetTanniChar / DRSGetTanniCode, used by ReseShosaiOut): the unit table of the claim
 * file (レセプト電算処理システム) specification's 単位コード, indexed by the code itself (the drug master's
 * KU_TANNI byte). DRSGetTanniCount gives the number of indexes (the highest code + 1); DRSGetTanniChar(i, n)
 * gives the text of code i, at most n bytes of code page 932, and "" for a number that is no code.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;

namespace DrsUtilCom
{
    [ProgId("DrsUtilCom.DrsUtil")]
    public class DrsUtil
    {
        static readonly Dictionary<int, string> Units = new Dictionary<int, string>
        {
            { 1, "分" }, { 2, "回" }, { 3, "種" }, { 4, "箱" }, { 5, "巻" }, { 6, "枚" }, { 7, "本" }, { 8, "組" },
            { 9, "セット" }, { 10, "個" }, { 11, "裂" }, { 12, "方向" }, { 13, "トローチ" }, { 14, "アンプル" },
            { 15, "カプセル" }, { 16, "錠" }, { 17, "丸" }, { 18, "包" }, { 19, "瓶" }, { 20, "袋" }, { 21, "瓶（袋）" },
            { 22, "管" }, { 23, "シリンジ" }, { 24, "回分" }, { 25, "テスト分" }, { 26, "ガラス筒" }, { 27, "桿錠" },
            { 28, "単位" }, { 29, "万単位" }, { 30, "フィート" }, { 31, "滴" }, { 32, "ｍｇ" }, { 33, "ｇ" },
            { 34, "Ｋｇ" }, { 35, "ｃｃ" }, { 36, "ｍＬ" }, { 37, "Ｌ" }, { 38, "ｍＬＶ" }, { 39, "バイアル" },
            { 40, "ｃｍ" }, { 41, "ｃｍ２" }, { 42, "ｍ" }, { 43, "μＣｉ" }, { 44, "ｍＣｉ" }, { 45, "μｇ" },
            { 46, "管（瓶）" }, { 47, "筒" }, { 48, "ＧＢｑ" }, { 49, "ＭＢｑ" }, { 50, "ＫＢｑ" }, { 51, "キット" },
            { 52, "国際単位" }, { 53, "患者当り" }, { 54, "気圧" }, { 55, "缶" }, { 56, "手術当り" }, { 57, "容器" },
            { 58, "ｍＬ（ｇ）" }, { 59, "ブリスター" }, { 60, "シート" }, { 61, "カセット" },
            { 101, "分画" }, { 102, "染色" }, { 103, "種類" }, { 104, "株" }, { 105, "菌株" }, { 106, "照射" },
            { 107, "臓器" }, { 108, "件" }, { 109, "部位" }, { 110, "肢" }, { 111, "局所" }, { 112, "種目" },
            { 113, "スキャン" }, { 114, "コマ" }, { 115, "処理" }, { 116, "指" }, { 117, "歯" }, { 118, "面" },
            { 119, "側" }, { 120, "個所" }, { 121, "日" }, { 122, "椎間" }, { 123, "筋" }, { 124, "菌種" },
            { 125, "項目" }, { 126, "箇所" }, { 127, "椎弓" }, { 128, "食" }, { 129, "根管" }, { 130, "３分の１顎" },
            { 131, "月" },
        };

        static readonly Encoding Ansi = Encoding.GetEncoding(932);

        public int DRSGetTanniCount() => Units.Keys.Max() + 1;

        public string DRSGetTanniChar(int index, int size)
        {
            if (!Units.TryGetValue(index, out string text)) return "";
            while (Ansi.GetByteCount(text) > size)
                text = text.Substring(0, text.Length - 1);
            return text;
        }
    }
}
