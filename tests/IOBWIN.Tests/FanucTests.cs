using System;
using System.IO;
using System.Linq;
using CncLib.CNC;
using IOB_UT;
using IOB_WIN;
using MPIOServer;
using Xunit;

namespace IOBWIN.Tests
{
    /// <summary>
    /// FANUC adapter (FANUC cycle, memory dumps, piece counter): IobFanuc reads the in-memory FANUC CNC of stubs/CncLib
    /// (its content from a state file named by CNCLIB_STATE) and reports to the MP/IO server stand-in.
    /// </summary>
    public class FanucTests
    {
        /// <summary>
        /// Upper bound for each wait on a server request or a condition.
        /// </summary>
        private static readonly TimeSpan Wait = TimeSpan.FromSeconds(15);

        /// <summary>INI of a FANUC IOB with the sample's memory sizes and the given [MEMORY]/[OPTPAR] lines</summary>
        private static string Ini(string memory, string pzCountMode = "STD.PAR.6711")
        {
            // The memory argument uses ';' for line breaks, so a single InlineData string can
            // carry several lines: "BIT5=X2.1;BIT6=R3.7" becomes two [MEMORY] lines after the four
            // size keys. ModeWithDefaultGAreaSize depends on the exact text "AREAG_SIZE=44\n"
            // being present here.
            return "[IOB]\nTYPE=FANUC\n[CNC]\nIP=127.0.0.1\nPORT=8193\nGETPRGNAME=1\n[OPTPAR]\nPZCOUNT_MODE=" + pzCountMode +
                "\n[MEMORY]\nAREAG_SIZE=44\nAREAR_SIZE=8\nAREAX_SIZE=8\nAREAY_SIZE=8\n" + memory.Replace(";", "\n") + "\n";
        }

        /// <summary>Content of the in-memory CNC for a test (lines as in CncLib.state); Dispose removes it</summary>
        private static IDisposable CncState(params string[] lines)
        {
            string path = Path.GetTempFileName();
            File.WriteAllLines(path, lines);
            // The previous value is kept so that disposing restores it; if there was none, setting
            // the variable to null removes it again.
            string old = Environment.GetEnvironmentVariable("CNCLIB_STATE");
            Environment.SetEnvironmentVariable("CNCLIB_STATE", path);
            return new IobWin.Undo(() =>
            {
                Environment.SetEnvironmentVariable("CNCLIB_STATE", old);
                File.Delete(path);
            });
        }

        /// <summary>Changes the running CNC's content as a person editing the state file would</summary>
        private static void ChangeCncState(params string[] lines)
        {
            string path = Environment.GetEnvironmentVariable("CNCLIB_STATE");
            File.WriteAllLines(path, lines);
            // Moving the write time one second ahead makes the modification time differ from that
            // of the earlier write, even when both writes fall within one timestamp tick.
            File.SetLastWriteTimeUtc(path, DateTime.UtcNow.AddSeconds(1));
        }

        /// <summary>appSettings for a test, on top of DemoIn=False (inputs from the CNC, not from the sim file)</summary>
        private static IDisposable Settings(params string[] keyValues)
        {
            // Each entry is split at '=' into key and value, with DemoIn=False applied first. A
            // later "DemoIn=..." entry would therefore override it.
            IDisposable[] all = new[] { "DemoIn=False" }.Concat(keyValues).Select(kv => IobWin.Setting(kv.Split('=')[0], kv.Split('=')[1])).ToArray();
            // Undoing in reverse order matters when a key is set twice. The first change recorded
            // the true old value and the second recorded "False", so undoing the second and then
            // the first restores the original.
            return new IobWin.Undo(() => { foreach (IDisposable d in all.Reverse()) d.Dispose(); });
        }

        [Fact]
        public void ConnectsWhenInStartList()
        {
            // The main INI is changed for this test, so its text is read first and written back by
            // the Undo. That Undo is the last resource in the using list, so it runs first.
            string ini = utils.mainConfFilePath;
            string mainIni = File.ReadAllText(ini);
            using (MpIoServer server = IobWin.StartServer())
            using (Settings())
            using (CncState("X0=0b10"))
            using (new IobWin.Undo(() => File.WriteAllText(ini, mainIni)))
            {
                // MainForm starts the IOBs named in STARTLIST on its own. If the main INI had no
                // "STARTLIST=DEMO01", the Replace would change nothing and the wait below would
                // time out.
                File.WriteAllText(ini, mainIni.Replace("STARTLIST=DEMO01", "STARTLIST=FANUC01"));
                MainForm main = IobWin.OpenMainForm();
                try
                {
                    // X0=0b10 sets only X0.1, so BIT1 (X0.0) and the negated BIT3 (!X0.1) both
                    // stay off.
                    MpIoRequest input = server.WaitFor(r => r.Command == "input" && r.Code == "FANUC01", Wait);
                    // only bit 0: the CNC is connected
                    Assert.Equal("01", input?.Query["valore"]);
                    // MdiChildren is read on the UI thread. Single throws unless exactly one
                    // FANUC01 child was opened.
                    AdapterForm form = IobWin.OnUi(() => main.MdiChildren.OfType<AdapterForm>().Single(c => c.codIOB == "FANUC01"));
                    Assert.True(IobWin.OnUi(() => form.iob.connectionOk));
                }
                finally
                {
                    IobWin.Close(main);
                }
            }
        }

        [Fact]
        public void InputBitsReachServerWhenTheyChange()
        {
            using (MpIoServer server = IobWin.StartServer())
            using (Settings("enableContapezzi=False"))
            using (CncState("X0=0b101", "Y0=0b10"))
            {
                // Trace of the first report: X0=0b101 turns on BIT1 (X0.0) and BIT3 (X0.1 is off),
                // and Y0=0b10 turns on BIT4. With bit 0 that is 1+2+8+16 = 0x1B.
                AdapterForm form = IobWin.OpenAdapter("FANUC01");
                try
                {
                    // sample map: bit 0 connected, BIT1=X0.0, BIT3=!X0.1, BIT4=Y0.1
                    Assert.NotNull(server.WaitFor(r => r.Command == "input" && r.Code == "FANUC01", Wait));
                    // After the change, X0.0 is off, X0.1 is on (so BIT3 drops) and Y0.1 is off.
                    // Only bit 0 remains, which gives "01".
                    ChangeCncState("X0=0b010", "Y0=0");
                    Assert.NotNull(server.WaitFor(r => r.Command == "input" && r.Code == "FANUC01" && r.Query["cnt"] == "1", Wait));
                    // Exactly two input requests mean the adapter sent nothing while the bits
                    // stayed unchanged.
                    Assert.Equal(new[] { "1B", "01" }, server.RequestsFor("input", "FANUC01").Select(r => r.Query["valore"]));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Fact]
        public void ModeOverridesProgramSysInfoAndDynDataReachFLog()
        {
            using (MpIoServer server = IobWin.StartServer())
            using (Settings("enableContapezzi=False", "enableMode=True", "enableOverrides=True",
                "enableSysInfo=True", "enableDynData=True", "SendFeedSpeed=False", "SendAxPos=True"))
            using (CncState("G43=3", "G30=120", "G12=25", "PRG=//CNC_MEM/USER/PATH1/O4711", "SYS.CNC_TYPE=31", "SYS.MT_TYPE=M", "SYS.SERIES=G421",
                "SYS.VERSION=08.0", "SYS.AXES=3", "SYS.MAX_AXIS=8",
                "DYN.ACTF=800", "DYN.ACTS=5000", "DYN.ABS=10,-20"))
            {
                AdapterForm form = IobWin.OpenAdapter("FANUC01");
                try
                {
                    // Takes the first flog request of the given flux and returns its value, or
                    // null if none came within Wait.
                    Func<string, string> flog = flux => server.WaitFor(r => r.Command == "flog" && r.Code == "FANUC01" && r.Query["flux"] == flux, Wait)?.Query["valore"];
                    Assert.Equal("MEM", flog("CNC_MODE"));
                    Assert.Equal("120", flog("FEED_OVER"));
                    Assert.Equal("25", flog("RAPID_OVER"));
                    Assert.Equal("O4711", flog("PROG"));
                    Assert.Equal("G421", flog("SER"));
                    // With SendAxPos on, DYN.ABS lists one position per axis, and the second
                    // value, -20, comes back as POS_02.
                    Assert.Equal("-20", flog("POS_02"));
                    Assert.Equal("FEED 800#SPEED_RPM 5000", flog("DYNDATA"));
                    // SYSINFO joins CNC type, machine type, series, version, axes and max axis
                    // with '#'. The expected text pads the machine type and the axis count to two
                    // characters ("M ", "3 ").
                    Assert.Equal("31#M #G421#08.0#3 #8", flog("SYSINFO"));
                    // SendFeedSpeed off: no separate FEED
                    Assert.DoesNotContain(server.RequestsFor("flog", "FANUC01"), r => r.Query["flux"] == "FEED");
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        /// <summary>The mode and overrides are read from the G area also when the INI leaves AREAG_SIZE at its default</summary>
        [Fact]
        public void ModeWithDefaultGAreaSize()
        {
            using (MpIoServer server = IobWin.StartServer())
            using (Settings("enableContapezzi=False", "enableMode=True", "enableOverrides=True", "enableSysInfo=False", "enableDynData=False"))
            using (IobWin.IobIni("FANUC02", Ini("").Replace("AREAG_SIZE=44\n", "")))
            using (CncState("G43=3", "G30=120"))
            {
                AdapterForm form = IobWin.OpenAdapter("FANUC02");
                try
                {
                    Assert.Equal("MEM", server.WaitFor(r => r.Command == "flog" && r.Code == "FANUC02" && r.Query["flux"] == "CNC_MODE", Wait)?.Query["valore"]);
                    Assert.Equal("120", server.WaitFor(r => r.Command == "flog" && r.Code == "FANUC02" && r.Query["flux"] == "FEED_OVER", Wait)?.Query["valore"]);
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Theory]
        [InlineData("STD.PAR.6711", "PAR6711=3")]
        [InlineData("STD.D2000.DW", "D2000.DW=3")]
        public void PieceCounterSendsSetCounter(string pzCountMode, string cncCount)
        {
            using (MpIoServer server = IobWin.StartServer())
            using (Settings("enableContapezzi=True", "pzCountDelay=50"))
            using (IobWin.IobIni("FANUC02", Ini("BIT2=PZCOUNT", pzCountMode)))
            using (CncState(cncCount))
            {
                // Without a work order the counter sends nothing (see
                // PieceCounterWithoutWorkOrderSendsNothing), so FANUC02 gets one here before it
                // opens.
                server.SetODL("FANUC02", 7);
                AdapterForm form = IobWin.OpenAdapter("FANUC02");
                try
                {
                    MpIoRequest three = server.WaitFor(r => r.Command == "setCounter" && r.Query["counter"] == "3", Wait);
                    Assert.NotNull(three);
                    // an OTHER cycle reloads the count the server registered: the count sent after it does not fall back
                    MpIoRequest reload = server.WaitFor(r => r.Command == "getCounterTCRec" && r.Time > three.Time, Wait);
                    Assert.NotNull(reload);
                    Assert.NotNull(server.WaitFor(r => r.Command == "setCounter" && r.Time > reload.Time, Wait));
                    // These are all counts sent, in the order the server received them. The
                    // assertion below requires them never to decrease, including after the reload.
                    int[] sent = server.RequestsFor("setCounter", "FANUC02").Select(r => int.Parse(r.Query["counter"])).ToArray();
                    Assert.Equal(sent.OrderBy(c => c), sent);
                    // one piece per step, each step pulses input bit 2
                    Assert.Equal(new[] { 1, 2, 3 }, sent.Where(c => c != 0).Distinct());
                    // Input values are hex, so the mask 4 tests bit 2, the bit mapped to PZCOUNT.
                    Assert.Contains(server.RequestsFor("input", "FANUC02"), r => (Convert.ToInt32(r.Query["valore"], 16) & 4) != 0);
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Fact]
        public void MemoryDumpsWriteTheirFiles()
        {
            string dir = utils.dataDatDir;
            // Old dump files are removed so that files from an earlier run cannot satisfy the
            // waits, and the Undo below removes this run's files.
            if (Directory.Exists(dir)) Directory.Delete(dir, true);
            using (MpIoServer server = IobWin.StartServer())
            using (Settings("enableContapezzi=False", "doStartMemDump=True", "doSampleMemory=True"))
            using (CncState("D2000=1,2,3,4", "X0=0b101", "PAR6711=42"))
            using (new IobWin.Undo(() => { if (Directory.Exists(dir)) Directory.Delete(dir, true); }))
            {
                AdapterForm form = IobWin.OpenAdapter("FANUC01");
                try
                {
                    string samples = Path.Combine(dir, "SAMPLES");
                    // The dump files are read only after at least one parameter sample has
                    // appeared.
                    Assert.True(IobWin.WaitUntil(() => Directory.Exists(samples) && Directory.GetFiles(samples, "FANUC01_PAR_*.dat").Any(), Wait));
                    // FANUC01.ini: D from 2000 (16 bytes), X/R/Y from 0 (8 bytes), parameters from 6710 (4)
                    Assert.Equal("0000:1", File.ReadLines(Path.Combine(dir, "FANUC01_MT_DISPLAY_MEM_Byte.dat")).First());
                    // The bytes 1, 2, 3, 4 read as little-endian words start with 1 + 2×256 = 513;
                    // as a double word they give 0x04030201 = 67305985. X0=0b101 gives 5 in the
                    // input byte dump.
                    Assert.Equal("0000:513", File.ReadLines(Path.Combine(dir, "FANUC01_MT_DISPLAY_MEM_W.dat")).First());
                    Assert.Equal("0000:67305985", File.ReadLines(Path.Combine(dir, "FANUC01_MT_DISPLAY_MEM_DW.dat")).First());
                    Assert.Equal("0000:5", File.ReadLines(Path.Combine(dir, "FANUC01_MT_MACHINE_INPUT_Byte.dat")).First());
                    // Parameters are dumped from 6710, so PAR6711=42 lands at index 0001.
                    Assert.Equal(new[] { "0000:0", "0001:42", "0002:0", "0003:0" }, File.ReadAllLines(Path.Combine(dir, "FANUC01_PAR.dat")));
                    // A single DW sample file means one sample was written for that area and
                    // width.
                    Assert.Single(Directory.GetFiles(samples, "FANUC01_MT_DISPLAY_MEM_DW_*.dat"));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Theory]
        [InlineData("D2000.DW", FANUC.MemType.MT_DISPLAY_MEM, 2000, "DW")]
        [InlineData("r100.b", FANUC.MemType.MT_SPINDLE_MEM, 100, "B")]
        [InlineData("G43.D", FANUC.MemType.MT_G, 43, "D")]
        [InlineData("Y7.dw", FANUC.MemType.MT_MACHINE_OUTPUT, 7, "DW")]
        [InlineData("X5", FANUC.MemType.MT_MACHINE_INPUT, 5, "B")]
        public void MemAddressFanucParsesAreaPositionAndWidth(string def, FANUC.MemType type, int pos, string width)
        {
            // The cases show the area letter and width read without regard to case, the width
            // defaulting to "B" when no suffix is given ("X5"), and the width stored in upper
            // case.
            memAddressFanuc a = new memAddressFanuc(def);
            Assert.Equal(type, a.mType);
            Assert.Equal(pos, a.mPos);
            Assert.Equal(width, a.vType);
        }

        [Theory]
        [InlineData("BIT1=X0.0", "X0=1", 0x03)]
        [InlineData("BIT1=!X0.0", "X0=1", 0x01)]
        [InlineData("BIT5=X2.1;BIT6=R3.7;BIT7=!Y1.2", "X2=2;R3=0x80;Y1=4", 0x61)]
        public void BitMapSetsInputBits(string map, string cnc, int expected)
        {
            // No server is started here. The adapter is built directly and a single readAllData
            // call fills its debug queue.
            using (Settings("enableContapezzi=False"))
            using (IobWin.IobIni("FANUC02", Ini(map)))
            using (CncState(cnc.Split(';')))
            {
                int bits = IobWin.OnUi(() =>
                {
                    AdapterForm form = new AdapterForm("FANUC02");
                    IobFanuc iob = new IobFanuc(form, AdapterForm.loadIobConf("FANUC02"));
                    // Third case traced: X2=2 sets X2.1 (BIT5, 0x20), R3=0x80 sets R3.7 (BIT6,
                    // 0x40), and Y1=4 sets Y1.2, so !Y1.2 leaves BIT7 off. With bit 0 that makes
                    // 0x61.
                    iob.readAllData();
                    form.Dispose();
                    return iob.QueueDebug.Last();
                });
                Assert.Equal(expected, bits);
            }
        }

        [Fact]
        public void PieceCounterBehindServerCountKeepsServerCount()
        {
            using (MpIoServer server = IobWin.StartServer())
            using (Settings("enableContapezzi=True", "pzCountDelay=50"))
            using (IobWin.IobIni("FANUC02", Ini("BIT2=PZCOUNT")))
            using (CncState("PAR6711=2"))
            {
                // the server holds 5 pieces (read back at start), the CNC counter shows 2: no piece is counted
                server.StartCounterTCRec = 5;
                server.SetODL("FANUC02", 7);
                AdapterForm form = IobWin.OpenAdapter("FANUC02");
                try
                {
                    // Eight or more setCounter requests mean several counting cycles have run,
                    // each of which had the chance to lower the count to the CNC's 2.
                    Assert.True(IobWin.WaitUntil(() => server.RequestsFor("setCounter", "FANUC02").Count >= 8, Wait));
                    Assert.All(server.RequestsFor("setCounter", "FANUC02"), r => Assert.Equal("5", r.Query["counter"]));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Fact]
        public void PieceCounterWithoutWorkOrderSendsNothing()
        {
            using (MpIoServer server = IobWin.StartServer())
            using (Settings("enableContapezzi=True", "pzCountDelay=50"))
            using (IobWin.IobIni("FANUC02", Ini("BIT2=PZCOUNT")))
            using (CncState("PAR6711=3"))
            {
                // getCurrODL answers 0: no work order
                AdapterForm form = IobWin.OpenAdapter("FANUC02");
                try
                {
                    // Six or more work-order polls show the adapter has asked repeatedly and, with
                    // no work order each time, never sent a count.
                    Assert.True(IobWin.WaitUntil(() => server.RequestsFor("getCurrODL", "FANUC02").Count >= 6, Wait));
                    Assert.Empty(server.RequestsFor("setCounter", "FANUC02"));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }
    }
}
