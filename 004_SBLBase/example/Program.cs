using System;
using SBLBase;

namespace SBLBase.Example
{
    /// <summary>
    /// Reads the [madoguchi] section of the drs.ini in the current folder and prints the switches.
    /// </summary>
    static class Program
    {
        static void Main()
        {
            GlobalSettings202406 settings = new GlobalSettings202406();
            settings.ReadDrsIni();
            foreach (var property in typeof(GlobalSettings202406).GetProperties()) {
                Console.WriteLine("{0}={1}", property.Name, property.GetValue(settings, null));
            }
        }
    }
}
