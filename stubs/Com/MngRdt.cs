/*
 * Stand-in for the maker's calculation-results manager MngRdt.exe, the COM server "MngRdt.MngRdt"
 * as GetuGamen calls it through MngRdtObject (002_GetuGamen/src/MngRdtObject.cs; 計算結果削除,
 * UCYoushiList.DeleteKeisanKekka, and 計算結果削除もれ確認, FormCheckDeleted). It removes a patient's results of a
 * treatment month from the tables in the current folder, through the pantb stand-in (removed rows are marked *):
 *   DeleteKHDBFWPaperId(pidnum, month, paperId)   the electronic claim headers (khhd.dbf: KANJA, PAPERID, SIMONTH)
 *       and their detail rows (khms.dbf) of the patient, the treatment month and the paper (0: every paper)
 *   DeleteKHDBFWPaperId2(pidnum, month, paperId)  the same in the month's own pair (khhdYYMM / khmsYYMM) and the DPC
 *       pairs (DPCkhhd / DPCkhms, DPCkhhdYYMM / DPCkhmsYYMM) as well
 *   DeleteSeisanDBF(pidnum, month, paperId)       the receipts (seisan.dbf: SE_PIDNUM, SE_TO the treatment month,
 *       SE_KIND's low byte the paper)
 *   DeleteRDTRecord(pidnum, startComeh, endComeh, kind)  the patient's rows of the receipt data tables (rdtko, rdtsh,
 *       rdtrc and their numbered tables rdtko001..., found through their index as GetuGamen's DBFExtracter finds them)
 *       whose month (KEY3 or TUKI, months from 1985/01) lies in the range;
 *       the number removed, -1 when a table is in use. GetuGamen passes kind 2, the calculation's own rows; the
 *       tables keep no kind, so every row of the range goes.
 * month is the treatment month as months from 1985/01 (DRSTsuki.StartComeh / 256); khhd keeps it as the KHHD month
 * code (DRSTsuki.KHHDMonth). Missing tables are skipped.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace MngRdt
{
    [ProgId("MngRdt.MngRdt")]
    public class MngRdt
    {
        public void DeleteKHDBFWPaperId(int pidnum, int month, int paperId)
        {
            DeleteKhhdKhms("", "", pidnum, month, paperId);
        }

        public void DeleteKHDBFWPaperId2(int pidnum, int month, int paperId)
        {
            string yymm = string.Format("{0:D2}{1:D2}", (1985 + month / 12) % 100, month % 12 + 1);
            foreach (string prefix in new[] { "", "DPC" })
                foreach (string suffix in new[] { "", yymm })
                    DeleteKhhdKhms(prefix, suffix, pidnum, month, paperId);
        }

        public void DeleteSeisanDBF(int pidnum, int month, int paperId)
        {
            int seTo = month * 256 + 255;
            Remove("seisan.dbf", f => Int(f, "SE_PIDNUM") == pidnum && Int(f, "SE_TO") == seTo
                && (paperId == 0 || (Convert.ToInt32(PantbObject.GetFieldValue("SE_KIND", f), 16) & 0xff) == paperId));
        }

        public int DeleteRDTRecord(int pidnum, int startComeh, int endComeh, int kind)
        {
            int removed = 0;
            try
            {
                for (int i = 0; i < 256; i++)
                    foreach (string kindName in new[] { "rdtko", "rdtsh", "rdtrc" })
                    {
                        string table = i == 0 ? kindName + ".dbf" : string.Format("{0}{1:D3}.dbf", kindName, i);
                        if (!File.Exists(table))
                            continue;
                        removed += Remove(table, Path.ChangeExtension(table, ".ndx"), pidnum, f =>
                        {
                            int month = Int(f, PantbObject.GetFieldValue("KEY1", f) != null ? "KEY3" : "TUKI");
                            return month >= startComeh / 256 && month <= endComeh / 256;
                        });
                    }
            }
            catch (IOException)
            {
                return -1;
            }
            return removed;
        }

        static void DeleteKhhdKhms(string prefix, string suffix, int pidnum, int month, int paperId)
        {
            int year = 1985 + month / 12, mon = month % 12 + 1;
            int simonth = year > 2019 || year == 2019 && mon >= 5 ? 50000 + (year - 2018) * 100 + mon : 40000 + (year - 1988) * 100 + mon;
            Func<string, bool> match = f => Int(f, "KANJA") == pidnum && Int(f, "SIMONTH") == simonth && (paperId == 0 || Int(f, "PAPERID") == paperId);
            Remove(prefix + "khhd" + suffix + ".dbf", match);
            Remove(prefix + "khms" + suffix + ".dbf", match);
        }

        static int Remove(string table, Func<string, bool> match)
        {
            return Remove(table, null, 0, match);
        }

        /// <summary>
        /// Marks removed the live rows of a table that match; the number removed (0 when there is no table). With an index,
        /// only the patient's rows are looked at, keyed as GetuGamen's DBFExtracter keys the rdt tables: KEY1, the number
        /// right-aligned in 8 characters, or else a 4-byte number.
        /// </summary>
        static int Remove(string table, string ndx, int pidnum, Func<string, bool> match)
        {
            var db = new PantbObject();
            if (db.OpenDB(table, ndx ?? "") != 0)
                return 0;
            if (ndx != null)
            {
                bool key1 = db.GetFieldInfo().Contains("KEY1");
                string key = key1 ? "0x" + BitConverter.ToString(System.Text.Encoding.ASCII.GetBytes(pidnum.ToString().PadLeft(8))).Replace("-", "")
                    : string.Format("0x{0:X8}", pidnum);
                db.SetKeyValueAndKeyLength(key, key1 ? 8 : 4);
            }
            int removed = 0;
            for (int n = db.Select(1); n > 0; n = db.Select(2))
            {
                db.MoveTop();
                for (int i = 0; i < n; i++, db.MoveNext())
                {
                    string fields = db.GetFields();
                    if (!fields.StartsWith("*") && match(fields))
                    {
                        db.RemoveFromDB();
                        removed++;
                    }
                }
            }
            db.CloseDB();
            return removed;
        }

        /// <summary>A field as a number: I fields as they are, C and N fields without their quotes and blanks; -1 when it is no number.</summary>
        static int Int(string fields, string name)
        {
            string v = PantbObject.GetFieldValue(name, fields);
            int n;
            return v != null && int.TryParse(v.Trim().Trim('"').Trim(), out n) ? n : -1;
        }
    }
}
