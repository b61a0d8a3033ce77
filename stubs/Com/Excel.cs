/*
 * Stand-in for Microsoft Excel's COM object "Excel.Application" as 003 uses it to
 * open the detail CSV that it has written (ReseShosaiOut.vb openexcel): Workbooks.Open(file) reads the file
 * (code page 932 CSV) into the workbook's rows, and fails as Excel does when it can't; Columns("A:A")
 * .ColumnWidth sets the width of the columns named; Visible is kept. Nothing is shown and no process stays
 * behind, so the job ends when its caller lets go of the object.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;

namespace Excel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        readonly Dictionary<int, double> columnWidths = new Dictionary<int, double>();

        public Workbooks Workbooks { get; } = new Workbooks();

        public bool Visible { get; set; }

        /// <summary>The columns named as "A:A", "B:D" or "C".</summary>
        public Range Columns(string columns)
        {
            string[] ends = columns.Split(':');
            return new Range(columnWidths, ColumnNumber(ends[0]), ColumnNumber(ends[ends.Length - 1]));
        }

        static int ColumnNumber(string letters) =>
            letters.Trim().ToUpperInvariant().Aggregate(0, (n, c) => n * 26 + (c - 'A' + 1));
    }

    public class Workbooks
    {
        public Workbook Open(string Filename) => new Workbook(Scripting.FileSystemObject.Local(Filename));
    }

    public class Workbook
    {
        internal readonly List<string[]> Rows;

        internal Workbook(string path)
        {
            Rows = File.ReadAllLines(path, Scripting.FileSystemObject.Ansi).Select(line => line.Split(',')).ToList();
        }
    }

    public class Range
    {
        readonly Dictionary<int, double> widths;
        readonly int first, last;

        internal Range(Dictionary<int, double> widths, int first, int last)
        {
            this.widths = widths;
            this.first = first;
            this.last = last;
        }

        public double ColumnWidth
        {
            set
            {
                for (int c = first; c <= last; c++)
                    widths[c] = value;
            }
        }
    }
}
