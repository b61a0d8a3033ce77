// Stand-in for m16uti32.exe, the maker's M16 database utility, as GetuGamen runs it in the DRS folder
// (002_GetuGamen/src/funcs.cs RunM16UTI32, Dbcpy, Yndxmak): m16uti32.exe /e m16tmp.txt runs the script's commands,
// one a line (in the default encoding, as GetuGamen writes it), up to "exit":
//   dbcpy <src.dbf> <dst.dbf> [-c<condition>]  makes dst anew with src's fields and copies into it the live records of
//       src that meet the condition (all without one)
//   yndxmak <dbf> <ndx> <F1+F2+...>  makes the index ndx of dbf on those fields (PantbObject.CreateIndex)
// A condition is comparisons FIELD op value (op = <> >= <= = > <) joined by .OR. and .AND. (.AND. binding first);
// values that are both numbers compare as numbers, others as text (C values without their quotes and blanks).
// A command that fails is reported on the error output and the exit code is 1.
using System;
using System.IO;
using System.Linq;
using System.Text;

namespace GetuHosts
{
    static class M16uti32
    {
        static readonly string[] Ops = { "<>", ">=", "<=", "=", ">", "<" };

        static int Main(string[] args)
        {
            int e = Array.FindIndex(args, a => a.Equals("/e", StringComparison.OrdinalIgnoreCase));
            if (e < 0 || e + 1 >= args.Length || !File.Exists(args[e + 1]))
            {
                Console.Error.WriteLine("m16uti32: /e <script> がありません。");
                return 2;
            }
            int status = 0;
            foreach (string line in File.ReadAllLines(args[e + 1], Encoding.Default))
            {
                string[] w = line.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                if (w.Length == 0)
                    continue;
                string command = w[0].ToLowerInvariant();
                if (command == "exit")
                    break;
                bool ok = command == "dbcpy" && w.Length >= 3 ? Dbcpy(w[1], w[2], string.Join(" ", w.Skip(3)))
                    : command == "yndxmak" && w.Length == 4 && Yndxmak(w[1], w[2], w[3]);
                if (!ok)
                {
                    Console.Error.WriteLine("m16uti32: " + line);
                    status = 1;
                }
            }
            return status;
        }

        static bool Dbcpy(string src, string dst, string option)
        {
            string condition = option.StartsWith("-c", StringComparison.OrdinalIgnoreCase) ? option.Substring(2) : "";
            var from = new PantbObject();
            if (from.OpenDB(src, "") != 0)
                return false;
            File.Delete(dst);
            var to = new PantbObject();
            to.CreateTable(dst, from.GetFieldInfo());
            to.OpenDB(dst, "");
            for (int n = from.Select(1); n > 0; n = from.Select(2))
            {
                from.MoveTop();
                for (int i = 0; i < n; i++, from.MoveNext())
                {
                    string fields = from.GetFields();
                    if (fields.StartsWith("*") || condition.Length > 0 && !Meets(fields, condition))
                        continue;
                    to.Add();
                    to.SetFields(from.GetFieldsToWrite(fields));
                    to.StoreToDB(0);
                }
            }
            from.CloseDB();
            to.CloseDB();
            return true;
        }

        static bool Yndxmak(string dbf, string ndx, string fields)
        {
            var db = new PantbObject();
            if (db.OpenDB(dbf, "") != 0)
                return false;
            db.CreateIndex(ndx, fields.Replace('+', ' '));
            bool ok = db.AttachIndex(ndx) == 0;
            db.CloseDB();
            return ok;
        }

        static bool Meets(string fields, string condition)
        {
            return Split(condition, ".OR.").Any(or => Split(or, ".AND.").All(c => Compare(fields, c)));
        }

        static string[] Split(string s, string word)
        {
            return s.Split(new[] { word, word.ToLowerInvariant() }, StringSplitOptions.None);
        }

        static bool Compare(string fields, string comparison)
        {
            foreach (string op in Ops)
            {
                int at = comparison.IndexOf(op, StringComparison.Ordinal);
                if (at <= 0)
                    continue;
                string left = (PantbObject.GetFieldValue(comparison.Substring(0, at).Trim().ToUpperInvariant(), fields) ?? "").Trim().Trim('"').Trim();
                string right = comparison.Substring(at + op.Length).Trim().Trim('"');
                decimal a, b;
                int c = decimal.TryParse(left, out a) && decimal.TryParse(right, out b) ? a.CompareTo(b) : string.CompareOrdinal(left, right);
                switch (op)
                {
                    case "<>": return c != 0;
                    case ">=": return c >= 0;
                    case "<=": return c <= 0;
                    case "=": return c == 0;
                    case ">": return c > 0;
                    default: return c < 0;
                }
            }
            return false;
        }
    }
}
