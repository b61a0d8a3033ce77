// Stand-in for the maker's pantb table engine: the .NET class PantbObject (002_GetuGamen,
// 003_RECDN2KH) and the COM object "pantb32.CPantbCtrl" that 003 makes with CreateObject (Mono's
// CreateObject finds this class by its ProgId in the assemblies beside the calling program).
// Tables are dBASE III .dbf files: C fields are Shift_JIS text, N (and other text types) are text,
// I fields are little-endian integers of the field's size, B fields are raw bytes shown as 0x hex.
// An .ndx file holds only its key expression ("F1+F2+..." at offset 24, as in dBASE III); a keyed
// Select scans the table and sorts the hits in key order. Key bytes: I fields big-endian, other
// fields as stored. Names are found in the current folder (or the table's folder) whatever their case.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;

[ProgId("pantb32.CPantbCtrl")]
public class PantbObject
{
    class Field { public string Name; public char Type; public int Size, Offset; }

    static readonly Encoding Sjis = Encoding.GetEncoding(932);
    string table, path;
    List<Field> fields, indexFields;
    int headerLen, recordLen;
    byte[] keyFrom, keyTo, edit;
    List<int> found;
    int batchStart, batchCount, current;

    /// <summary>0 when the table (and the named index) exist; 1 no table, 2 no index.</summary>
    public short OpenDB(string dbf, string ndx)
    {
        CloseDB();
        string p = Find("", dbf);
        if (!File.Exists(p)) return 1;
        path = p;
        byte[] h = ReadAt(0, 32);
        headerLen = BitConverter.ToUInt16(h, 8);
        recordLen = BitConverter.ToUInt16(h, 10);
        byte[] d = ReadAt(32, headerLen - 32);
        fields = new List<Field>();
        for (int i = 0, off = 1; i + 32 <= d.Length && d[i] != 0x0D; off += d[i + 16], i += 32)
            fields.Add(new Field { Name = Encoding.ASCII.GetString(d, i, 11).Split('\0')[0], Type = (char)d[i + 11], Size = d[i + 16], Offset = off });
        if (!string.IsNullOrEmpty(ndx) && AttachIndex(ndx) != 0) { CloseDB(); return 2; }
        table = dbf;
        return 0;
    }

    public short CloseDB()
    {
        table = path = null;
        fields = indexFields = null;
        keyFrom = keyTo = edit = null;
        found = null;
        batchStart = batchCount = current = 0;
        return 0;
    }

    public string GetTablename() { return table ?? ""; }

    /// <summary>"NAME T S," for every field; "" when no table is open.</summary>
    public string GetFieldInfo()
    {
        return fields == null ? "" : string.Concat(fields.Select(f => f.Name + " " + f.Type + " " + f.Size + ","));
    }

    /// <summary>
    /// Creates an empty table from "NAME T S,NAME T S,..." (names upper-cased as dBASE keeps them).
    /// An existing table is kept: 003's returned-claim import calls this when only the index is
    /// missing and goes on to index the table and add to it; 002 makes its copies in a new folder.
    /// </summary>
    public short CreateTable(string dbf, string fieldInfo)
    {
        if (File.Exists(Find("", dbf))) return 0;
        var defs = fieldInfo.Split(',').Select(x => x.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries)).Where(x => x.Length >= 3).ToList();
        int hl = 33 + 32 * defs.Count;
        var b = new byte[hl + 1];
        b[0] = 3;
        Stamp(b);
        BitConverter.GetBytes((short)hl).CopyTo(b, 8);
        BitConverter.GetBytes((short)(1 + defs.Sum(x => int.Parse(x[2])))).CopyTo(b, 10);
        for (int i = 0; i < defs.Count; i++)
        {
            string name = defs[i][0].ToUpperInvariant();
            Encoding.ASCII.GetBytes(name.Substring(0, Math.Min(10, name.Length))).CopyTo(b, 32 + 32 * i);
            b[43 + 32 * i] = (byte)defs[i][1][0];
            b[48 + 32 * i] = byte.Parse(defs[i][2]);
        }
        b[hl - 1] = 0x0D;
        b[hl] = 0x1A;
        File.WriteAllBytes(Find("", dbf), b);
        return 0;
    }

    /// <summary>Writes the index file of the open table with its key fields ("F1 F2 ...").</summary>
    public short CreateIndex(string ndx, string keyFields)
    {
        var b = new byte[512];
        Encoding.ASCII.GetBytes(string.Join("+", keyFields.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))).CopyTo(b, 24);
        File.WriteAllBytes(Find(Path.GetDirectoryName(path), ndx), b);
        return 0;
    }

    public short AttachIndex(string ndx)
    {
        string p = path == null ? null : Find(Path.GetDirectoryName(path), ndx);
        if (p == null || !File.Exists(p)) return 1;
        byte[] b = File.ReadAllBytes(p);
        var list = Encoding.ASCII.GetString(b, 24, b.Length - 24).Split('\0')[0].Split('+')
            .Select(n => fields.Find(f => f.Name.Equals(n.Trim(), StringComparison.OrdinalIgnoreCase))).ToList();
        if (list.Contains(null)) return 2;
        indexFields = list;
        return 0;
    }

    /// <summary>Key "0x..." or range "0xA-0xB" of hex bytes, compared over the first len bytes of the index key.</summary>
    public short SetKeyValueAndKeyLength(string key, int len)
    {
        string[] r = key.Split('-');
        keyFrom = HexBytes(r[0], len);
        keyTo = HexBytes(r[r.Length - 1], len);
        return 0;
    }

    public short ResetSelectCondition()
    {
        keyFrom = keyTo = null;
        found = null;
        batchCount = 0;
        return 0;
    }

    /// <summary>
    /// Select(1) finds the records and returns the size of the first batch (at most 1024),
    /// Select(2) the next batch, 0 at the end. With a key: the live records whose key matches, in
    /// key order (a removed record has left the index). Without one: every record in file order,
    /// removed ones included (GetFields marks them with *).
    /// </summary>
    public short Select(int mode)
    {
        if (path == null) return 0;
        if (mode == 1)
        {
            bool keyed = keyFrom != null && indexFields != null;
            byte[] all = File.ReadAllBytes(path);
            int n = Math.Min(BitConverter.ToInt32(all, 4), (all.Length - headerLen) / recordLen);
            var hits = new List<KeyValuePair<byte[], int>>();
            for (int r = 0, at = headerLen; r < n; r++, at += recordLen)
            {
                byte[] k = keyed ? Key(all, at) : null;
                if (!keyed || all[at] != '*' && Compare(k, keyFrom) >= 0 && Compare(k, keyTo) <= 0)
                    hits.Add(new KeyValuePair<byte[], int>(k, r));
            }
            found = (keyed ? hits.OrderBy(h => h.Key, Comparer<byte[]>.Create(Compare)) : hits.AsEnumerable()).Select(h => h.Value).ToList();
            batchStart = batchCount = 0;
        }
        else if (found == null) return 0;
        batchStart += batchCount;
        batchCount = Math.Min(1024, found.Count - batchStart);
        current = batchStart;
        return (short)batchCount;
    }

    public short Select2(int mode) { return Select(mode); }

    public short MoveTop() { current = batchStart; return 0; }

    public short MoveNext() { current++; return 0; }

    /// <summary>
    /// "NAME T S value,..." of the current record: C values in double quotes without the blanks that pad them (an empty
    /// field gives "", which 003's import turns into " "; its SQL compares RECORD, BATCH_NO, TEISHUTU with unpadded
    /// text), I decimal, B 0x hex; * first when removed.
    /// </summary>
    public string GetFields()
    {
        if (current < batchStart || current >= batchStart + batchCount) return "";
        byte[] r = ReadAt(RecordPos(), recordLen);
        return (r[0] == '*' ? "*" : "") + string.Join(",", fields.Select(f => f.Name + " " + f.Type + " " + f.Size + " " + Show(f, r)));
    }

    /// <summary>The value of one field in a GetFields string (C values keep their quotes); null when absent.</summary>
    public static string GetFieldValue(string name, string fields)
    {
        return Parse(fields, 3).Where(e => e[0] == name).Select(e => e[3]).FirstOrDefault();
    }

    /// <summary>Turns a GetFields string into the "NAME value,..." form that SetFields takes.</summary>
    public string GetFieldsToWrite(string fields)
    {
        return string.Join(",", Parse(fields, 3).Select(e => e[0] + " " + e[3]));
    }

    /// <summary>Starts a new record; SetFields fills it and StoreToDB(0) appends it.</summary>
    public short Add()
    {
        edit = Enumerable.Repeat((byte)' ', recordLen).ToArray();
        foreach (var f in fields.Where(f => f.Type == 'I' || f.Type == 'B')) Array.Clear(edit, f.Offset, f.Size);
        return 0;
    }

    /// <summary>Sets fields from "NAME value,NAME \"text\",..." in the new record, or else in the current one.</summary>
    public short SetFields(string values)
    {
        if (edit == null) edit = ReadAt(RecordPos(), recordLen);
        foreach (var e in Parse(values, 1))
        {
            var f = fields.Find(x => x.Name.Equals(e[0], StringComparison.OrdinalIgnoreCase));
            if (f == null) continue;
            string v = e[1].Length >= 2 && e[1][0] == '"' && e[1][e[1].Length - 1] == '"' ? e[1].Substring(1, e[1].Length - 2) : e[1];
            if (f.Type == 'I')
            {
                long n;
                long.TryParse(v.Trim(), out n);
                for (int i = 0; i < f.Size; i++) edit[f.Offset + i] = (byte)(n >> (8 * i));
            }
            else if (f.Type == 'B')
            {
                Array.Clear(edit, f.Offset, f.Size);
                HexBytes(v, f.Size).CopyTo(edit, f.Offset);
            }
            else
            {
                byte[] t = Sjis.GetBytes(v);
                int n = Math.Min(t.Length, f.Size);
                for (int i = 0; i < f.Size; i++) edit[f.Offset + i] = (byte)' ';
                Array.Copy(t, 0, edit, f.Offset + (f.Type == 'N' ? f.Size - n : 0), n);
            }
        }
        return 0;
    }

    /// <summary>0 appends the new record, 1 overwrites the current one.</summary>
    public short StoreToDB(int mode)
    {
        if (edit == null) return 1;
        if (mode == 0)
        {
            byte[] h = ReadAt(0, 8);
            int n = BitConverter.ToInt32(h, 4);
            WriteAt(headerLen + (long)n * recordLen, edit.Concat(new byte[] { 0x1A }).ToArray());
            Stamp(h);
            BitConverter.GetBytes(n + 1).CopyTo(h, 4);
            WriteAt(0, h);
        }
        else WriteAt(RecordPos(), edit);
        edit = null;
        return 0;
    }

    /// <summary>Marks the current record deleted (dBASE's *).</summary>
    public short RemoveFromDB()
    {
        if (current < batchStart || current >= batchStart + batchCount) return 1;
        WriteAt(RecordPos(), new[] { (byte)'*' });
        return 0;
    }

    /// <summary>
    /// Called after each import has read a table: drops the records marked deleted from the file
    /// (dBASE's PACK). The live records stay, because later steps and later months read them again.
    /// </summary>
    public short Zap()
    {
        byte[] all = File.ReadAllBytes(path);
        int n = Math.Min(BitConverter.ToInt32(all, 4), (all.Length - headerLen) / recordLen), live = 0;
        var ms = new MemoryStream();
        ms.Write(all, 0, headerLen);
        for (int r = 0, at = headerLen; r < n; r++, at += recordLen)
            if (all[at] != '*') { ms.Write(all, at, recordLen); live++; }
        ms.WriteByte(0x1A);
        byte[] b = ms.ToArray();
        BitConverter.GetBytes(live).CopyTo(b, 4);
        File.WriteAllBytes(path, b);
        return ResetSelectCondition();
    }

    long RecordPos() { return headerLen + (long)found[current] * recordLen; }

    string Show(Field f, byte[] r)
    {
        if (f.Type == 'C') return "\"" + Sjis.GetString(r, f.Offset, f.Size).TrimEnd(' ') + "\"";
        if (f.Type == 'B') return "0x" + BitConverter.ToString(r, f.Offset, f.Size).Replace("-", "");
        if (f.Type != 'I') return Sjis.GetString(r, f.Offset, f.Size).Trim();
        long v = 0;
        for (int i = f.Size - 1; i >= 0; i--) v = v << 8 | r[f.Offset + i];
        return (f.Size == 4 ? (int)v : v).ToString();
    }

    byte[] Key(byte[] all, int at)
    {
        var k = new List<byte>();
        foreach (var f in indexFields)
            for (int i = 0; i < f.Size; i++) k.Add(all[at + f.Offset + (f.Type == 'I' ? f.Size - 1 - i : i)]);
        return k.ToArray();
    }

    /// <summary>Compares a record key with a search key over the search key's length.</summary>
    static int Compare(byte[] k, byte[] b)
    {
        for (int i = 0; i < b.Length; i++)
            if (i >= k.Length || k[i] != b[i]) return i >= k.Length ? -1 : k[i] - b[i];
        return 0;
    }

    static byte[] HexBytes(string s, int len)
    {
        s = s.Trim();
        if (s.StartsWith("0x", StringComparison.OrdinalIgnoreCase)) s = s.Substring(2);
        return Enumerable.Range(0, Math.Min(len, s.Length / 2)).Select(i => Convert.ToByte(s.Substring(2 * i, 2), 16)).ToArray();
    }

    /// <summary>Splits "A B C value,..." into entries of heads names and a value; a quoted value ends at a quote before a comma or the end.</summary>
    static List<string[]> Parse(string s, int heads)
    {
        var list = new List<string[]>();
        int p = s.StartsWith("*") ? 1 : 0;
        while (p < s.Length)
        {
            var e = new string[heads + 1];
            for (int i = 0; i < heads; i++)
            {
                int sp = s.IndexOf(' ', p);
                if (sp < 0) return list;
                e[i] = s.Substring(p, sp - p);
                p = sp + 1;
            }
            int end;
            if (p < s.Length && s[p] == '"')
            {
                int q = p;
                do q = s.IndexOf('"', q + 1); while (q > 0 && q + 1 < s.Length && s[q + 1] != ',');
                end = q < 0 ? s.Length : q + 1;
            }
            else
            {
                end = s.IndexOf(',', p);
                if (end < 0) end = s.Length;
            }
            e[heads] = s.Substring(p, end - p);
            list.Add(e);
            p = end + 1;
        }
        return list;
    }

    static string Find(string dir, string name)
    {
        string p = Path.Combine(dir ?? "", name.Replace('\\', '/'));
        string d = Path.GetDirectoryName(p);
        if (d == "") d = ".";
        if (File.Exists(p) || !Directory.Exists(d)) return p;
        return Directory.GetFiles(d).FirstOrDefault(f => Path.GetFileName(f).Equals(Path.GetFileName(p), StringComparison.OrdinalIgnoreCase)) ?? p;
    }

    static void Stamp(byte[] h)
    {
        h[1] = (byte)(DateTime.Now.Year - 1900);
        h[2] = (byte)DateTime.Now.Month;
        h[3] = (byte)DateTime.Now.Day;
    }

    byte[] ReadAt(long pos, int n)
    {
        using (var fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
        {
            var b = new byte[n];
            fs.Position = pos;
            for (int got = 0, k; got < n && (k = fs.Read(b, got, n - got)) > 0; got += k) { }
            return b;
        }
    }

    void WriteAt(long pos, byte[] b)
    {
        using (var fs = new FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite))
        {
            fs.Position = pos;
            fs.Write(b, 0, b.Length);
        }
    }
}
