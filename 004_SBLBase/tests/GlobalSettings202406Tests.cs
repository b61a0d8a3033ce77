/*
 * Each test runs in a fresh temporary folder made current, so ReadDrsIni finds, or misses, a
 * drs.ini that the test itself writes.
 */
using System;
using System.IO;
using System.Text;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace SBLBase.Tests
{
    public class GlobalSettings202406Tests : IDisposable
    {
        readonly string oldDir = Directory.GetCurrentDirectory();
        readonly string dir = Path.Combine(Path.GetTempPath(), "sblbase-" + Guid.NewGuid().ToString("N"));

        public GlobalSettings202406Tests()
        {
            Directory.CreateDirectory(dir);
            // The settings name drs.ini without a folder, so it is looked up here.
            Directory.SetCurrentDirectory(dir);
        }

        public void Dispose()
        {
            // The old directory is restored first, since the current directory can't be deleted.
            Directory.SetCurrentDirectory(oldDir);
            Directory.Delete(dir, true);
        }

        [Fact]
        public void ReadDrsIniTakesTheValuesSetAndDefaultsForAbsentKeys()
        {
            // Written in code page 932. SBL_JIDOU_IRYO_DX lies under [other], so it must not be
            // taken as a [madoguchi] value.
            File.WriteAllText("drs.ini", "[madoguchi]\r\n; 窓口\r\nSBL_JIDOU_KOUKIN=1\r\nSBL_SHOW_SENTEI_DIALOG=0\r\n"
                + "[other]\r\nSBL_JIDOU_IRYO_DX=1\r\n", Encoding.GetEncoding(932));
            GlobalSettings202406 settings = new GlobalSettings202406();
            settings.ReadDrsIni();
            Assert.Equal(1, settings.SBL_JIDOU_KOUKIN);
            Assert.Equal(0, settings.SBL_SHOW_SENTEI_DIALOG);
            // Keys outside [madoguchi] give the default.
            Assert.Equal(0, settings.SBL_JIDOU_IRYO_DX);
            Assert.Equal(1, settings.SBL_SHOW_SENTEI_TOTAL);
            Assert.Equal(1, settings.SBL_SHOW_SENTEI_WARNING);
            Assert.Equal(0, settings.SBL_SENTEI_ENABLE_CHUSHA);
        }

        [Fact]
        public void ReadDrsIniGivesEachDefaultWhenTheFileIsAbsent()
        {
            GlobalSettings202406 settings = new GlobalSettings202406();
            settings.ReadDrsIni();
            foreach (var property in typeof(GlobalSettings202406).GetProperties()) {
                // The SBL_SHOW_SENTEI_ switches default to 1, and all others to 0.
                int expected = property.Name.StartsWith("SBL_SHOW_SENTEI_") ? 1 : 0;
                Assert.Equal(expected, (int)property.GetValue(settings, null));
            }
        }
    }
}
