/*
 * Starts the KAWASAKI01 adapter against the in-memory controller and checks the commands it
 * received and its variable maps. The tests cover the start-up sequence, the counter handling, the
 * cycle stop and the program save and load. The controller state is reached through static
 * members, so the constructor and Dispose reset it around each test. DemoIn is set to False so the
 * adapter reads the controller instead of simulated inputs.
 */
using System;
using System.IO;
using System.Reflection;
using IOB_WIN;
using KRcc;
using MPIOServer;
using Xunit;

namespace IOBWIN.Tests
{
    /// <summary>
    /// Kawasaki adapter (KAWASAKI start-up): IobKawasaki's start-up against the in-memory controller of stubs/KRcc
    /// (conf/KAWASAKI01.ini, initial state KRcc.state: i_cicli 4711, cycle RUN, program default under execution).
    /// </summary>
    public class KawasakiTests : IDisposable
    {
        private const string Code = "KAWASAKI01";
        private const string SavedFile = "prog/default.as";

        /// <summary>
        /// xUnit creates a new instance for each test, so this reset runs before every test.
        /// </summary>
        public KawasakiTests()
        {
            Controller.Reset();
            // Deleting the file means File.ReadAllText below can only read what this run saved.
            if (File.Exists(SavedFile))
                File.Delete(SavedFile);
        }

        public void Dispose()
        {
            Controller.Reset();
        }

        [Fact]
        public void StartRunsTestCommandsRestoresCounterStopsCycleSavesAndLoadsProgram()
        {
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.Setting("DemoIn", "False"))
            {
                AdapterForm form = IobWin.OpenAdapter(Code);
                try
                {
                    // At returns the controller that the adapter connected to at this address.
                    Controller robot = Controller.At("127.0.0.1");
                    Assert.NotNull(robot);
                    // where is the first command sent, and its reply decides whether start-up goes
                    // on.
                    Assert.Equal("where", robot.received[0]);
                    Assert.Contains("TYPE TASK (1004)", robot.received);
                    // A write of 100 is received, yet i_cicli ends at its starting 4711, so the
                    // counter is set back after that write.
                    Assert.Contains("i_cicli=100", robot.received);
                    Assert.Equal(4711, robot.reals["i_cicli"]);
                    // HOLD and an empty exe show that the cycle was stopped and the program taken
                    // off.
                    Assert.Equal("HOLD", robot.state["cycle"]);
                    Assert.Equal("", robot.state["exe"]);
                    // SAVE must come after both ferma and togli, and LOAD with /Q must come after
                    // SAVE.
                    int save = robot.received.IndexOf("SAVE " + SavedFile);
                    Assert.True(save > robot.received.IndexOf("ferma") && save > robot.received.IndexOf("togli"));
                    Assert.True(robot.received.IndexOf("LOAD " + SavedFile + " /Q") > save);

                    string saved = File.ReadAllText(SavedFile);
                    Assert.Contains(".PROGRAM default()", saved);
                    Assert.Contains("i_cicli = 4711", saved);
                    Assert.Equal("Adapter Started!", IobWin.OnUi(() => IobWin.Field<System.Windows.Forms.ToolStripStatusLabel>(form, "lblStatus").Text));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        [Fact]
        public void StartLeavesACounterThatDoesNotReadAsANumberAlone()
        {
            // This state defines no i_cicli, so TYPE i_cicli gets no number back and start-up must
            // not write the counter.
            string state = Path.GetTempFileName();
            File.WriteAllText(state, ".STATE\ncycle = RUN\nexe = default\n.END\n");
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.Setting("DemoIn", "False"))
            {
                // Set inside the using block and cleared in the finally block, so later tests load
                // the default state.
                Environment.SetEnvironmentVariable("KRCC_STATE", state);
                AdapterForm form = IobWin.OpenAdapter(Code);
                try
                {
                    Controller robot = Controller.At("127.0.0.1");
                    Assert.Contains("TYPE i_cicli", robot.received);
                    Assert.DoesNotContain(robot.received, c => c.StartsWith("i_cicli="));
                    Assert.False(robot.reals.ContainsKey("i_cicli"));
                }
                finally
                {
                    IobWin.Close(form);
                    Environment.SetEnvironmentVariable("KRCC_STATE", null);
                    File.Delete(state);
                }
            }
        }

        [Fact]
        public void StartThatACommandFailsReportsTheAdapterNotStarted()
        {
            // A where value of x makes the first start-up command fail. Connect runs before the
            // form opens so the adapter meets the altered controller.
            Controller.Connect("127.0.0.1").state["where"] = "x";
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.Setting("DemoIn", "False"))
            {
                AdapterForm form = IobWin.OpenAdapter(Code);
                try
                {
                    // A failed start leaves the form without an IOB.
                    Assert.Null(form.iob);
                    Assert.StartsWith("Adapter NOT STARTED", IobWin.OnUi(() => IobWin.Field<System.Windows.Forms.ToolStripStatusLabel>(form, "lblStatus").Text));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }

        /// <summary>
        /// The piece count comes from the reply to TYPE i_cicli. When the variable is removed the
        /// reply is an error text, and pzCounter yields 0.
        /// </summary>
        [Theory]
        [InlineData(true, 4711)]   // "4711\r\n"
        [InlineData(false, 0)]     // undefined variable: the error reply is not a number
        public void PieceCountParsesTheReplyOfTypeICicli(bool defined, int expected)
        {
            using (MpIoServer server = IobWin.StartServer())
            using (IobWin.Setting("DemoIn", "False"))
            {
                AdapterForm form = IobWin.OpenAdapter(Code);
                try
                {
                    Controller robot = Controller.At("127.0.0.1");
                    if (!defined)
                        robot.reals.Remove("i_cicli");
                    // pzCounter is non-public, hence reflection. It is read after start-up, when
                    // the controller exists.
                    PropertyInfo pzCounter = typeof(IobKawasaki).GetProperty("pzCounter", BindingFlags.Instance | BindingFlags.NonPublic);
                    Assert.Equal(expected, (int)pzCounter.GetValue(form.iob));
                }
                finally
                {
                    IobWin.Close(form);
                }
            }
        }
    }
}
