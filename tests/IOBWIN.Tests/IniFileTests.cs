/*
 * Writes keys through IniFile, then checks them with a second instance on the same file: reads,
 * defaults for missing keys, section listing, and deletes.
 */
using System.IO;
using IOB_UT;
using Xunit;

namespace IOBWIN.Tests
{
    public class IniFileTests
    {
        [Fact]
        public void WritesAndReadsBackWithDefaults()
        {
            string path = Path.Combine(Path.GetTempPath(), "iobwin_inifile_test.ini");
            // Removes any file left from an earlier run, so the reads see only what this test
            // writes.
            File.Delete(path);
            try
            {
                IniFile ini = new IniFile(path);
                ini.WriteString("SERVER", "MPIP", "127.0.0.1");
                ini.WriteInteger("IOB", "MAXCNC", 3);
                ini.WriteBoolean("CNC", "GETPRGNAME", false);
                ini.WriteString("SERVER", "MPURL", ":8090/MP/IO");

                IniFile back = new IniFile(path);
                // The section and key are given in lower case but were written in upper case, so
                // the lookup must ignore case.
                Assert.Equal("127.0.0.1", back.ReadString("server", "mpip", "ND"));
                Assert.Equal(":8090/MP/IO", back.ReadString("SERVER", "MPURL", "/MP/IO"));
                Assert.Equal("ND", back.ReadString("SERVER", "CMDREBO", "ND"));
                Assert.Equal(3, back.ReadInteger("IOB", "MAXCNC", 1));
                // A key that is missing, or a section that was never written, gives back the
                // default passed in.
                Assert.Equal(1, back.ReadInteger("IOB", "STARTLIST_N", 1));
                Assert.False(back.ReadBoolean("CNC", "GETPRGNAME", true));
                Assert.True(back.ReadBoolean("CNC", "MISSING", true));
                // ReadSection returns "key=value" lines in the order they were written.
                Assert.Equal(new[] { "MPIP=127.0.0.1", "MPURL=:8090/MP/IO" }, back.ReadSection("SERVER"));

                back.IniDeleteKey("SERVER", "MPIP");
                back.IniDeleteSection("IOB");
                Assert.False(back.ValueExists("SERVER", "MPIP"));
                Assert.False(back.IniSectionExists("IOB"));
                // Deleting one key leaves the other keys of its section in place.
                Assert.True(back.ValueExists("SERVER", "MPURL"));
            }
            finally
            {
                File.Delete(path);
            }
        }
    }
}
