/*
 * Runs the two OSAI adapters and checks that what the CNC holds reaches the MP/IO server as flog
 * items with the expected flux names and values. The Cndex tests write a temporary CNC state file
 * and load it. Their finally block reloads the Cndex.ini in the base directory and deletes the
 * file. The OPENcontrol test edits a loaded CncState and serves it over SOAP. OsaiSettings returns
 * active overrides that each test disposes in its outer finally, after the form and servers are
 * closed. FLog waits for one flux of one IOB and returns its value.
 */
using System;
using System.IO;
using CndexLinkDotNet;
using IOB_WIN;
using MPIOServer;
using OpenControlCnc;
using Xunit;

namespace IOBWIN.Tests
{
    /// <summary>
    /// OSAI adapters (OSAI_CNDEX and OSAI_OPEN cycles): IobOSAI started from an AdapterForm with conf/OSAI01.ini
    /// (OSAI_CNDEX, in-memory CNC of stubs/CndexLinkDotNet) and conf/OSAIOPEN01.ini (OSAI_OPEN, OPENcontrol SOAP stand-in
    /// of stubs/OpenControlCnc on 127.0.0.1:8080); what the CNC holds must reach the MP/IO server stand-in as flog items.
    /// </summary>
    public class OsaiAdapterTests
    {
        /// <summary>
        /// Bounds each single FLog or WaitFor poll.
        /// </summary>
        private static readonly TimeSpan Wait = TimeSpan.FromSeconds(20);

        /// <summary>Settings the OSAI jobs need beside the shipped ones: real device, mode and feed/speed sent, program
        /// names under a base path, no system info (IobOSAI.getSysInfo gives none).</summary>
        private static IDisposable[] OsaiSettings()
        {
            // Each entry is in force from the moment it is created, which is why callers build the
            // array just before their try and dispose every entry in its finally.
            return new[]
            {
                IobWin.Setting("DemoIn", "False"),
                IobWin.Setting("enableMode", "True"),
                IobWin.Setting("SendFeedSpeed", "True"),
                IobWin.Setting("enableSysInfo", "False"),
                IobWin.Setting("basePrgMemPath", "/USER/"),
            };
        }

        private static string FLog(MpIoServer server, string code, string flux)
        {
            // Matches on command, IOB code and flux together. On a timeout the assertion message
            // names the missing flux.
            MpIoRequest r = server.WaitFor(q => q.Command == "flog" && q.Code == code && q.Query["flux"] == flux, Wait);
            Assert.True(r != null, "no flog " + flux);
            return r.Query["valore"];
        }

        [Fact]
        public void CndexAdapterSendsStatusModeProgramFeedSpeedOverridesAndPieceCount()
        {
            string state = Path.GetTempFileName();
            // The state maps one to one onto the asserted flogs. status 2 gives CYCLE and
            // mode_select 4 gives MDI. The program path loses the /USER/ base path. feed_ov 80,
            // rapid_override 50, real_feed 1200 and real_speed 8000 pass through. Entry 29 of area
            // 21, set to 7, gives MEM29.
            File.WriteAllText(state, "[NC]\nName=127.0.0.1\nBootPhase=4\nProcesses=1\nDrive=nc_drive_test\n" +
                "[Areas]\n21=100\n20=10\n41=10\n46=10\n50=10\nUserRecords=1\nOffsetRecords=1\n[21]\n29=7\n" +
                "[Process1]\nstatus=2\nmode_select=4\nmain_progr_name=/USER/PZ01.NC\nfeed_ov=80\nspeed_ov=90\n" +
                "rapid_override=50\nreal_feed=1200\nreal_speed=8000\n");
            IDisposable[] settings = OsaiSettings();
            try
            {
                Cndex.Load(state);
                using (MpIoServer server = IobWin.StartServer())
                {
                    AdapterForm form = IobWin.OpenAdapter("OSAI01");
                    try
                    {
                        Assert.Equal("CYCLE", FLog(server, "OSAI01", "CNC_STATUS"));
                        Assert.Equal("MDI", FLog(server, "OSAI01", "CNC_MODE"));
                        Assert.Equal("PZ01.NC", FLog(server, "OSAI01", "PROG"));
                        Assert.Equal("80", FLog(server, "OSAI01", "FEED_OVER"));
                        Assert.Equal("50", FLog(server, "OSAI01", "RAPID_OVER"));
                        Assert.Equal("1200", FLog(server, "OSAI01", "FEED"));
                        Assert.Equal("8000", FLog(server, "OSAI01", "SPEED_RPM"));
                        Assert.Equal("7", FLog(server, "OSAI01", "MEM29"));
                    }
                    finally
                    {
                        IobWin.Close(form);
                    }
                }
            }
            finally
            {
                foreach (IDisposable s in settings)
                    s.Dispose();
                // Reloads the default CNC so later tests do not see this state.
                Cndex.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cndex.ini"));
                File.Delete(state);
            }
        }

        /// <summary>With two [MEMORY] bits configured the mode bits are added once: connected 1 + mode 6 8 + not manual 16</summary>
        [Fact]
        public void CndexInputAddsTheModeBitsOnce()
        {
            string state = Path.GetTempFileName();
            // status 2 and mode 6 on a connected CNC give 1 + 8 + 16 = 25.
            File.WriteAllText(state, "[NC]\nName=127.0.0.1\nBootPhase=4\nProcesses=1\n[Process1]\nstatus=2\nmode_select=6\n");
            IDisposable[] settings = OsaiSettings();
            try
            {
                Cndex.Load(state);
                // Two [MEMORY] bits are configured, the case in which the mode bits must still be
                // added only once.
                using (MpIoServer server = IobWin.StartServer())
                using (IobWin.IobIni("OSAI02", "[IOB]\nTYPE=OSAI_CNDEX\n[CNC]\nIP=127.0.0.1\n[MEMORY]\nBIT0=X0.0\nBIT1=X0.1\n"))
                {
                    AdapterForm form = IobWin.OpenAdapter("OSAI02");
                    try
                    {
                        MpIoRequest input = server.WaitFor(q => q.Command == "input" && q.Code == "OSAI02", Wait);
                        // 25 in hex is 19.
                        Assert.Equal("19", input?.Query["valore"]);
                    }
                    finally
                    {
                        IobWin.Close(form);
                    }
                }
            }
            finally
            {
                foreach (IDisposable s in settings)
                    s.Dispose();
                Cndex.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cndex.ini"));
                File.Delete(state);
            }
        }

        [Fact]
        public void OpenControlAdapterSendsStatusModeProgramOverridesAndPieceCount()
        {
            // Starts from the default state file and sets mode, main program, status, both
            // overrides and area 21 entry 29 before the object is served.
            CncState cnc = CncState.Load(CncState.DefaultFile());
            cnc.Processes[1].Mode = 4;
            cnc.Processes[1].Main = "/USER/PZ02.NC";
            cnc.Processes[1].Info["status"] = "2";
            // The overrides go in as 8000 and 5000 and must arrive unchanged, while the Cndex test
            // expects 80 and 50.
            cnc.Processes[1].Info["feedov"] = "8000";
            cnc.Processes[1].Info["rapidoverride"] = "5000";
            cnc.Areas[21].Numbers[29] = 9;
            IDisposable[] settings = OsaiSettings();
            try
            {
                using (OpenControlServer cncServer = new OpenControlServer(cnc))
                using (MpIoServer server = IobWin.StartServer())
                {
                    // Started inside the using block, so the CNC server is disposed only after the
                    // form is closed.
                    cncServer.Start();
                    AdapterForm form = IobWin.OpenAdapter("OSAIOPEN01");
                    try
                    {
                        Assert.Equal("CYCLE", FLog(server, "OSAIOPEN01", "CNC_STATUS"));
                        Assert.Equal("MDI", FLog(server, "OSAIOPEN01", "CNC_MODE"));
                        Assert.Equal("PZ02.NC", FLog(server, "OSAIOPEN01", "PROG"));
                        Assert.Equal("8000", FLog(server, "OSAIOPEN01", "FEED_OVER"));
                        Assert.Equal("5000", FLog(server, "OSAIOPEN01", "RAPID_OVER"));
                        Assert.Equal("9", FLog(server, "OSAIOPEN01", "MEM29"));
                    }
                    finally
                    {
                        IobWin.Close(form);
                    }
                }
            }
            finally
            {
                foreach (IDisposable s in settings)
                    s.Dispose();
            }
        }
    }
}
