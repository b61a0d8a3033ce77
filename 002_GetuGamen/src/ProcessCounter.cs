using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace GetuGamen
{
    /// <summary>
    /// Times the named steps of a run (ProcessStart / ProcessEnd add up the time and the number of
    /// passes of each name) and collects log lines; WriteLog appends both to the log file when
    /// OutLog is on, then starts afresh.
    /// </summary>
    public class ProcessCounter
    {
        private readonly string fileName;
        private readonly Dictionary<string, DateTime> started = new Dictionary<string, DateTime>();
        private readonly Dictionary<string, TimeSpan> total = new Dictionary<string, TimeSpan>();
        private readonly Dictionary<string, int> passes = new Dictionary<string, int>();
        private readonly List<string> names = new List<string>();
        private readonly List<string> lines = new List<string>();

        public ProcessCounter(string fileName)
        {
            this.fileName = fileName;
        }

        public bool OutLog { get; set; }

        public void ProcessStart(string name)
        {
            started[name] = DateTime.Now;
        }

        /// <summary>
        /// An end without a start is not counted.
        /// </summary>
        public void ProcessEnd(string name)
        {
            DateTime start;
            if (!started.TryGetValue(name, out start))
                return;
            started.Remove(name);
            if (!total.ContainsKey(name)) {
                names.Add(name);
                total[name] = TimeSpan.Zero;
                passes[name] = 0;
            }
            total[name] += DateTime.Now - start;
            passes[name]++;
        }

        public void WriteLogLine(string line)
        {
            lines.Add(line);
        }

        public void WriteLog()
        {
            if (OutLog) {
                using (StreamWriter sw = new StreamWriter(fileName, true, Encoding.Default)) {
                    foreach (string line in lines)
                        sw.WriteLine(line);
                    foreach (string name in names)
                        sw.WriteLine(string.Format("{0}\t{1}\t{2:F3}", name, passes[name], total[name].TotalSeconds));
                }
            }
            lines.Clear();
            names.Clear();
            total.Clear();
            passes.Clear();
        }
    }
}
