/*
 * Runs the Siemens adapters against a simulated S7 PLC and checks the inputs, flogs and counters
 * that reach the MP/IO server. The PLC's data blocks are written as text into a temporary file
 * named by S7NET_PLC_FILE. The constructor points the variable at a new file per test, and Dispose
 * clears it and deletes the file. TORRI01 is read from that PLC, while SIEMENS01 runs on simulated
 * inputs. The last two tests call the address parser and the piece-count decoding directly, with
 * no server.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using IOB_WIN;
using MPIOServer;
using Xunit;

namespace IOBWIN.Tests
{
    /// <summary>
    /// Siemens adapters (SIEMENS and SIEMENS_TORRI cycles): SIEMENS_TORRI reads the in-memory S7 PLC (stubs/S7.Net, its
    /// data blocks in the file named by S7NET_PLC_FILE), SIEMENS runs as IobGeneric; asserting on what the MP/IO server
    /// stand-in received.
    /// </summary>
    public class SiemensTests : IDisposable
    {
        private static readonly TimeSpan Wait = TimeSpan.FromSeconds(15);
        /// <summary>
        /// A new temporary file for each test, since xUnit creates the class once per test.
        /// </summary>
        private readonly string plcFile = Path.GetTempFileName();

        public SiemensTests()
        {
            Environment.SetEnvironmentVariable("S7NET_PLC_FILE", plcFile);
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("S7NET_PLC_FILE", null);
            File.Delete(plcFile);
        }

        [Fact]
        public void TorriSendsPlcBlockAsInputFLogAndCounter()
        {
            // byte 0 all on; feed 80 %, rapid 25 %, mode JOG + TEACH-IN; spindle 1500 rpm; 2 pieces made
            File.WriteAllText(plcFile, "DB700 SIZE 36\nDB700.0 HEX FF\nDB700.19 B 80 25 12\nDB700.24 DW 1500\nDB700.32 DW 2\n");
            // Each line of the text written above either sets a block size or writes at a byte
            // offset. HEX gives a byte in hex, B gives consecutive bytes (offsets 19, 20 and 21
            // get 80, 25 and 12), and DW gives a value at that offset.
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.Setting("DemoIn", "False"))
            using (IobWin.Setting("enableDynData", "False"))
            using (IobWin.Setting("enableSysInfo", "False"))
            {
                // The server holds ODL 7 for TORRI01 before the adapter starts.
                server.SetODL("TORRI01", 7);
                AdapterForm form = IobWin.OpenAdapter("TORRI01");
                try
                {
                    // bits 2, 5, 6, 7 of byte 0 are masked: FF -> 1B
                    MpIoRequest first = server.WaitFor(r => r.Command == "input" && r.Code == "TORRI01", Wait);
                    Assert.NotNull(first);
                    // FF is 11111111. Clearing bits 2, 5, 6 and 7 leaves 00011011, which is 0x1B.
                    Assert.Equal("1B", first.Query["valore"]);

                    Assert.NotNull(server.WaitFor(r => r.Command == "flog" && r.Code == "TORRI01" && r.Query["flux"] == "RPM_02", Wait));
                    // GroupBy keeps the first value seen for each flux, so repeated flogs do not
                    // break the dictionary.
                    var flog = server.RequestsFor("flog", "TORRI01").GroupBy(r => r.Query["flux"]).ToDictionary(g => g.Key, g => g.First().Query["valore"]);
                    Assert.Equal("80", flog["FEED_OVER"]);
                    Assert.Equal("25", flog["RAPID_OVER"]);
                    Assert.Equal("JOG | TEACH-IN", flog["CURR_MODE"]);
                    Assert.Equal("1500", flog["RPM_01"]);

                    // the PLC's count reaches the server one piece a pulse (bit 2 of the input)
                    Assert.NotNull(server.WaitFor(r => r.Command == "setCounter" && r.Code == "TORRI01" && r.Query["counter"] == "2", Wait));
                    // Zeros are dropped and repeats merged, which leaves the counter climbing 1
                    // then 2.
                    Assert.Equal(new[] { "1", "2" }, server.RequestsFor("setCounter", "TORRI01").Select(r => r.Query["counter"]).Where(c => c != "0").Distinct());
                    // 1F is 1B with bit 2 (value 4) set, which is the pulse itself.
                    Assert.Contains(server.RequestsFor("input", "TORRI01"), r => r.Query["valore"] == "1F");

                    // the PLC's data block changes: the new input follows
                    File.WriteAllText(plcFile, "DB700 SIZE 36\nDB700.0 HEX 01\nDB700.19 B 80 25 12\nDB700.32 DW 2\n");
                    // The file is rewritten while the adapter runs. Byte 0 of 01 passes the mask
                    // unchanged and is sent as 01.
                    Assert.NotNull(server.WaitFor(r => r.Command == "input" && r.Code == "TORRI01" && r.Query["valore"] == "01", Wait));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Fact]
        public void SiemensRunsAsGenericOnSimulatedInputs()
        {
            // IobSiemens adds nothing to IobGeneric: with the shipped DemoIn=True its inputs come from the sim file
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.SimData(1, 3))
            {
                AdapterForm form = IobWin.OpenAdapter("SIEMENS01");
                try
                {
                    // SimData(1, 3) gives the inputs 01 then 03, and cnt 1 is the second of them.
                    Assert.NotNull(server.WaitFor(r => r.Command == "input" && r.Code == "SIEMENS01" && r.Query["cnt"] == "1", Wait));
                    Assert.Equal(new[] { "01", "03" }, server.RequestsFor("input", "SIEMENS01").Take(2).Select(r => r.Query["valore"]));
                    Assert.IsType<IobSiemens>(form.iob);
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Theory]
        [InlineData("DB700.DBB0", 700, 0, "B")]
        [InlineData("DB30.DBW12", 30, 12, "W")]
        [InlineData("db5.dbd8", 5, 8, "DW")]
        [InlineData("DB30.28", 30, 28, "DW")]
        public void MemAreaSiemensParsesAddress(string addr, int db, int index, string type)
        {
            // The parser yields the block number, the byte offset and the width. DB30.28 has no
            // width letter and gives DW, and lower case (db5.dbd8) is accepted.
            memAreaSiemens mem = new memAreaSiemens(addr);
            Assert.Equal(db, mem.DbNum);
            Assert.Equal(index, mem.indiceMem);
            Assert.Equal(type, mem.tipoMem);
        }

        [Theory]
        [InlineData("STD.DB700.DBB5", 5)]
        [InlineData("STD.DB700.DBW6", 0x0607)]
        [InlineData("STD.DB700.DBD8", 0x08090A0B)]
        public void TorriDecodesPieceCountBigEndian(string pzCountMode, int expected)
        {
            // 36 bytes cover the DBD8 case, which reads bytes 8 to 11.
            File.WriteAllText(plcFile, "DB700 SIZE 36\n");
            IobConfiguration conf = AdapterForm.loadIobConf("TORRI01");
            conf.optPar["PZCOUNT_MODE"] = pzCountMode;
            // The form is needed only to construct the adapter, so it is created and disposed on
            // the UI thread before any decoding.
            AdapterForm form = IobWin.OnUi(() => new AdapterForm("TORRI01"));
            IobSiemensTorri torri = IobWin.OnUi(() => new IobSiemensTorri(form, conf));
            IobWin.OnUi(() => form.Dispose());
            // the block read holds byte i at offset i
            torri.RawInput = Enumerable.Range(0, 36).Select(i => (byte)i).ToArray();
            // The count is read big-endian at the PZCOUNT_MODE offset: DBB5 gives 5, DBW6 gives
            // bytes 6 and 7 as 0x0607, and DBD8 gives bytes 8 to 11 as 0x08090A0B.
            torri.processContapezzi();
            // lastCountCNC is a non-public field declared on IobGeneric, hence reflection on that
            // type.
            Assert.Equal(expected, typeof(IobGeneric).GetField("lastCountCNC", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(torri));
        }
    }
}
