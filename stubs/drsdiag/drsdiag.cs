// Stand-in for drsdiag, the maker's diagnostics logger (a .NET library referenced by GetuGamen,
// 002_GetuGamen/src/funcs.cs:3056-3070): IWritelog.WriteLog records that a program (progId) reached
// an occasion (occasionId, e.g. a button pressed) with four values. Here each call appends one line
// to drsdiag.log in the current folder: date and time, progId, occasionId, v1, v2, v3, v4.
using System;
using System.IO;

namespace drsdiag
{
    public interface IWritelog
    {
        void WriteLog(short progId, short occasionId, int v1, int v2, int v3, int v4);
    }

    public class logs : IWritelog
    {
        public static readonly string FILENAME = "drsdiag.log";

        public void WriteLog(short progId, short occasionId, int v1, int v2, int v3, int v4)
        {
            File.AppendAllText(FILENAME, string.Format("{0:yyyy/MM/dd HH:mm:ss},{1},{2},{3},{4},{5},{6}{7}",
                DateTime.Now, progId, occasionId, v1, v2, v3, v4, Environment.NewLine));
        }
    }
}
