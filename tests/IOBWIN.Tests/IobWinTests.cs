/*
 * Runs IOB-WIN end to end. Each test starts the MP/IO server through the IobWin helpers and opens
 * either the main form or a single AdapterForm. It then polls the requests the server received
 * with WaitFor, WaitUntil or RequestsFor, and reads form state through OnUi. Simulated inputs and
 * IOB INI files come from disposable scopes set up in the same using statement as the server. Each
 * test closes its form in a finally block inside the server's using block, so the adapter stops
 * before the server goes away. UrlBuilding is the exception: it needs neither server nor form and
 * builds an IobDemo straight from a loaded configuration.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using IOB_UT;
using IOB_WIN;
using MPIOServer;
using Xunit;

namespace IOBWIN.Tests
{
    /// <summary>
    /// Jobs of IOB-WIN (start-up, Check for Updates, Get IOB Assignments, DEMO cycle) and the rules they rest on,
    /// asserting on what the MP/IO server stand-in received.
    /// </summary>
    public class IobWinTests
    {
        /// <summary>
        /// Upper bound for every WaitFor and WaitUntil poll in this class, since the requests reach
        /// the server asynchronously rather than at the moment of the call.
        /// </summary>
        private static readonly TimeSpan Wait = TimeSpan.FromSeconds(15);

        [Fact]
        public void StartUpOpensStartListSendsRebootAndTrayMenuWorks()
        {
            // The using block encloses the try/finally, so the main form is closed before the
            // server is disposed.
            using (MpIoServer server = IobWin.StartServer())
            {
                MainForm main = IobWin.OpenMainForm();
                try
                {
                    // The reboot request is the start-up signal. It needs a non-empty Code (GWIP
                    // is the failure message), a mac query key and the IOB-WIN user agent.
                    MpIoRequest reboot = server.WaitFor(r => r.Command == "sendRebootGateway", Wait);
                    Assert.NotNull(reboot);
                    Assert.False(string.IsNullOrEmpty(reboot.Code), "GWIP");
                    Assert.True(reboot.Query.ContainsKey("mac"));
                    Assert.Equal("IOB-WIN", reboot.UserAgent);

                    // The start list opens exactly one adapter child, DEMO01. The following input
                    // wait shows that this child is sending.
                    Assert.Equal(new[] { "DEMO01" }, IobWin.OnUi(() => main.MdiChildren.OfType<AdapterForm>().Select(c => c.Text).ToArray()));
                    Assert.NotNull(server.WaitFor(r => r.Command == "input" && r.Code == "DEMO01", Wait));

                    // The run-time label must still read 0gg 00:00, so this holds only inside the
                    // first minute after start.
                    Assert.True(IobWin.WaitUntil(() => IobWin.Field<ToolStripStatusLabel>(main, "tslRunTime").Text.StartsWith("Running: 0gg 00:00:"), Wait));
                    // One PLC is counted, connected to the local MP/IO server.
                    Assert.True(IobWin.WaitUntil(() => IobWin.Field<ToolStripStatusLabel>(main, "lblComStats").Text == "1 PLC --> 127.0.0.1 (MP/IO)", Wait));

                    // Item 0 shows the window and item 1 closes the application. The ClickItem
                    // calls below rely on this order.
                    ContextMenuStrip tray = IobWin.OnUi(() => IobWin.Field<ContextMenuStrip>(main, "trayMenu"));
                    Assert.Equal(new[] { "Show IOB-WIN", "Close IOB-WIN" }, IobWin.OnUi(() => tray.Items.Cast<ToolStripItem>().Select(i => i.Text).ToArray()));
                    // Hiding first makes the Show item's effect observable: afterwards the form
                    // must be visible and in Normal state.
                    IobWin.OnUi(() => main.Hide());
                    IobWin.OnUi(() => IobWin.ClickItem(tray, 0));
                    Assert.True(IobWin.OnUi(() => main.Visible && main.WindowState == FormWindowState.Normal), "shown");

                    // The child is captured before the close so its state can still be checked
                    // once the main form is disposed.
                    AdapterForm child = IobWin.OnUi(() => main.MdiChildren.OfType<AdapterForm>().Single());
                    IobWin.OnUi(() => IobWin.ClickItem(tray, 1));
                    // Closing from the tray disposes the main form together with its child, and
                    // the child's adapter must have stopped running.
                    Assert.True(IobWin.OnUi(() => main.IsDisposed && child.IsDisposed), "closed");
                    Assert.False(child.iob.adpRunning, "adapter running");
                }
                finally
                {
                    // Also reached after the tray close has already disposed the main form.
                    IobWin.Close(main);
                }
            }
        }

        [Fact]
        public void DemoCycleSendsSimDataAsInputAndFLog()
        {
            // The six samples 1, 1, 3, 3, 1, 0 produce four inputs: 01, 03, 01, 00 with cnt 0 to
            // 3. The repeated 1 and the repeated 3 add no request of their own.
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.SimData(1, 1, 3, 3, 1, 0))
            {
                AdapterForm form = IobWin.OpenAdapter("DEMO01");
                try
                {
                    // Waiting for cnt 3 ensures that all four inputs are on the server before they
                    // are read.
                    Assert.NotNull(server.WaitFor(r => r.Command == "flog" && r.Query["flux"] == "PROG", Wait));
                    Assert.NotNull(server.WaitFor(r => r.Command == "input" && r.Query["cnt"] == "3", Wait));
                    // Take(4) leaves out any request sent after the fourth.
                    var inputs = server.RequestsFor("input", "DEMO01").Take(4).ToList();
                    Assert.Equal(new[] { "01", "03", "01", "00" }, inputs.Select(r => r.Query["valore"]));
                    Assert.Equal(new[] { "0", "1", "2", "3" }, inputs.Select(r => r.Query["cnt"]));

                    // dataMonitor_1 shows a value in binary (00000011 is 3). dataMonitor_2 shows
                    // the input URL with its && separators, and dataMonitor_3 shows the flog flux
                    // in brackets.
                    Assert.Contains("0001|00000011", IobWin.OnUi(() => form.dataMonitor_1));
                    Assert.Contains("/MP/IO/IOB/input/DEMO01?valore=03&&", IobWin.OnUi(() => form.dataMonitor_2));
                    Assert.Contains("[PROG]", IobWin.OnUi(() => form.dataMonitor_3));
                    // Green means the server accepted the data.
                    Assert.Equal(Semaforo.VERDE, IobWin.OnUi(() => form.sOUT));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Fact]
        public void CheckForUpdatesFetchesTheBranchManifest()
        {
            // With updates true the server also answers manifest requests, and the main form makes
            // one update check of its own at start-up.
            using (MpIoServer server = IobWin.StartServer(updates: true))
            {
                MainForm main = IobWin.OpenMainForm();
                try
                {
                    // the start-up check first, then the menu's own
                    Assert.NotNull(server.WaitFor(r => r.Command == "manifest", Wait));
                    // Clearing after the start-up request makes the next WaitFor see only the
                    // request sent by the menu item.
                    server.ClearRequests();
                    IobWin.OnUi(() => IobWin.Field<ToolStripMenuItem>(main, "mCheckUpdates").PerformClick());
                    MpIoRequest manifest = server.WaitFor(r => r.Command == "manifest", Wait);
                    Assert.NotNull(manifest);
                    // The manifest comes from the master path on port 8083, not from the MP/IO
                    // port 8090 seen in UrlBuilding.
                    Assert.Equal("/MAPO/IOB-WIN/master/manifest.xml", manifest.RawUrl);
                    Assert.Equal(8083, manifest.Port);
                }
                finally
                {
                    IobWin.Close(main);
                }
            }
        }

        /// <summary>
        /// The server's Iob2Call reply decides which IOB opens. DEMO02 opens DEMO02, while an empty
        /// reply opens DEMO01, so DEMO01 is then open twice next to the start list's child.
        /// </summary>
        [Theory]
        [InlineData("DEMO02", "DEMO02")]
        [InlineData("", "DEMO01")]
        public void GetIobAssignmentsOpensTheIobTheServerNames(string iob2call, string opened)
        {
            using (MpIoServer server = IobWin.StartServer())
            {
                // Set before the main form opens, so the reply is ready before the menu is
                // clicked.
                server.Iob2Call = iob2call;
                MainForm main = IobWin.OpenMainForm();
                try
                {
                    IobWin.OnUi(() => IobWin.Field<ToolStripMenuItem>(main, "getIOBAssignmentsToolStripMenuItem").PerformClick());
                    // Only a getIob2call request with a non-empty Code counts.
                    Assert.NotNull(server.WaitFor(r => r.Command == "getIob2call" && r.Code != "", Wait));
                    Assert.Equal(new[] { "DEMO01", opened }, IobWin.OnUi(() => main.MdiChildren.OfType<AdapterForm>().Select(c => c.Text).ToArray()));
                    AdapterForm child = IobWin.OnUi(() => main.MdiChildren.OfType<AdapterForm>().Last());
                    // The newly opened child is the last MDI child. An input URL naming the opened
                    // code shows that its adapter is running.
                    Assert.True(IobWin.WaitUntil(() => child.dataMonitor_2.Contains("/IOB/input/" + opened + "?"), Wait));
                    // the Window menu lists the open IOBs and brings the chosen one forward
                    ToolStripMenuItem window = IobWin.OnUi(() => IobWin.Field<ToolStripMenuItem>(main, "windowToolStripMenuItem"));
                    // Entries are numbered by opening order with & mnemonics. The newest child is
                    // active until clicking entry 0 brings the first one forward.
                    Assert.Equal(new[] { "&1 DEMO01", "&2 " + opened }, IobWin.OnUi(() => window.DropDownItems.Cast<ToolStripItem>().Select(i => i.Text).ToArray()));
                    Assert.Same(child, IobWin.OnUi(() => main.ActiveMdiChild));
                    IobWin.OnUi(() => window.DropDownItems[0].PerformClick());
                    Assert.Same(IobWin.OnUi(() => main.MdiChildren.First()), IobWin.OnUi(() => main.ActiveMdiChild));
                }
                finally
                {
                    IobWin.Close(main);
                }
            }
        }

        /// <summary>
        /// Blink filter (BLINK_FILT bits stay on MAX_COUNTER_BLINK reads after they drop) and signal encoding (hex
        /// state, running cnt) of the inputs sent.
        /// </summary>
        [Theory]
        [InlineData(0, new[] { "1B", "19", "1B", "19", "00" })]
        [InlineData(2, new[] { "1B", "19", "00", "1B", "19" })]
        public void BlinkFilterAndSignalEncoding(int blinkFilt, string[] sent)
        {
            // 27 is 0x1B and 25 is 0x19, and the two differ only in bit value 2. The seven samples
            // yield the five sends listed in each case, and the cases differ only in BLINK_FILT, 0
            // against 2.
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.SimData(27, 25, 27, 25, 25, 25, 0))
            using (IobWin.IobIni("BLINK", "[IOB]\nTYPE=DEMO\n[OPTIONS]\nMAX_COUNTER_BLINK=3\nBLINK_FILT=" + blinkFilt + "\n"))
            {
                AdapterForm form = IobWin.OpenAdapter("BLINK");
                try
                {
                    // cnt 4 marks the fifth input, so all five compared values are present.
                    Assert.NotNull(server.WaitFor(r => r.Command == "input" && r.Query["cnt"] == "4", Wait));
                    var inputs = server.RequestsFor("input", "BLINK").Take(5).ToList();
                    Assert.Equal(sent, inputs.Select(r => r.Query["valore"]));
                    Assert.Equal(new[] { "0", "1", "2", "3", "4" }, inputs.Select(r => r.Query["cnt"]));
                    // dtEve must be exactly 17 digits.
                    Assert.All(inputs, r => Assert.Matches("^[0-9]{17}$", r.Query["dtEve"]));
                    // 00011011 is 27 in binary.
                    Assert.Contains("0000|00011011", IobWin.OnUi(() => form.dataMonitor_1));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        /// <summary>
        /// URLs of an IOB from its INI: server keys missing there come from the main INI (MPIP, MPURL with the port); a
        /// value holding '#' (the queue's separator) is sent whole.
        /// </summary>
        [Theory]
        [InlineData("", "http://127.0.0.1:8090/MP/IO/IOB/input/URL1?valore=1B&&dtEve=20240102030405006&&dtCurr=",
            "http://127.0.0.1:8090/MP/IO/IOB/flog/URL1?flux=DYNDATA&&valore=FEED 1200%23SPEED_RPM 8000&&dtEve=20240102030405006&&dtCurr=",
            "http://127.0.0.1:8090/MP/IO/IOB/setCounter/URL1?counter=")]
        [InlineData("[SERVER]\nMPIP=http://127.0.0.1\nMPURL=:9000/X\nCMDBASE=/in/\nCMDFLOG=/fl/\nCMDALIVE=/A\n",
            "http://127.0.0.1:9000/X/in/URL1?valore=1B&&dtEve=20240102030405006&&dtCurr=",
            "http://127.0.0.1:9000/X/fl/URL1?flux=DYNDATA&&valore=FEED 1200%23SPEED_RPM 8000&&dtEve=20240102030405006&&dtCurr=",
            "http://127.0.0.1:9000/X/A/setCounter/URL1?counter=")]
        public void UrlBuilding(string serverSection, string input, string flog, string setCounter)
        {
            // Only INI files are involved: the IobDemo gets a null form, and no request is sent.
            using (IobWin.IobIni("URL1", "[IOB]\nTYPE=DEMO\n" + serverSection))
            {
                IobConfiguration conf = AdapterForm.loadIobConf("URL1");
                IobDemo iob = new IobDemo(null, conf);
                // The queue item is split on '#' into event time, value and counter, which gives
                // valore=1B and cnt=7.
                string urlIn = iob.urlInput("20240102030405006#1B#7");
                Assert.StartsWith(input, urlIn);
                Assert.EndsWith("&&cnt=7", urlIn);
                // The middle fields FEED 1200 and SPEED_RPM 8000 form one value that contains '#'.
                // The URL carries it whole as %23 after flux DYNDATA, and the last field 12
                // becomes cnt.
                string urlFl = iob.urlFLog("20240102030405006#DYNDATA#FEED 1200#SPEED_RPM 8000#12");
                Assert.StartsWith(flog, urlFl);
                Assert.EndsWith("&&cnt=12", urlFl);
                // In the second case setCounter sits under the CMDALIVE path /A. In the first it
                // sits under the /MP/IO/IOB base.
                Assert.Equal(setCounter, iob.urlSetPzCount);
            }
        }

        /// <summary>
        /// An IOB whose INI names the server by host name sends to it while it runs: the alive check pings the name.
        /// </summary>
        [Fact]
        public void ServerNamedByHostNameGetsTheInput()
        {
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.IobIni("DEMO03", "[IOB]\nTYPE=DEMO\n[SERVER]\nMPIP=localhost\n"))
            {
                AdapterForm form = IobWin.OpenAdapter("DEMO03");
                try
                {
                    // Both the alive ping and an input for DEMO03 must reach the server that the
                    // INI addresses as localhost.
                    Assert.NotNull(server.WaitFor(r => r.Command == "alive", Wait));
                    Assert.NotNull(server.WaitFor(r => r.Command == "input" && r.Code == "DEMO03", Wait));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        /// <summary>
        /// The send light: green when the server takes the data, yellow when it does not enable the IOB, red when it
        /// is down.
        /// </summary>
        [Theory]
        [InlineData("up", Semaforo.VERDE)]
        [InlineData("disabled", Semaforo.GIALLO)]
        [InlineData("down", Semaforo.ROSSO)]
        public void SendLightFollowsServer(string state, Semaforo light)
        {
            // In the down case no server is started, so every send from the adapter fails.
            MpIoServer server = state == "down" ? null : IobWin.StartServer();
            try
            {
                // Only reached when a server exists, which lists DEMO01 as disabled.
                if (state == "disabled")
                    server.DisabledIob.Add("DEMO01");
                AdapterForm form = IobWin.OpenAdapter("DEMO01");
                try
                {
                    Assert.True(IobWin.WaitUntil(() => form.sOUT == light, Wait));
                    // Input requests for DEMO01 may exist only in the up case. A null server
                    // counts as none.
                    Assert.Equal(state == "up", server != null && server.RequestsFor("input", "DEMO01").Any());
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
            finally
            {
                // server is null in the down case.
                server?.Dispose();
            }
        }
    }
}
