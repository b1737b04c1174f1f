/*
 * Tests reading ADS routes from the system service of the targets MdpHost sets up.
 * GetRoutesCommand reads current or static routes and links sub-routes to their parent.
 * AdsSysAddRemoteMarshaler converts route records between native memory and
 * AdsSysAddRemoteRequest, and RouteControl and ShellScopeViewControl show the results in a form.
 * Record builds one raw route record, so a test can place it on a device at index group 803 and
 * check how the command filters it.
 */
using System;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using TwinCAT.Ads;
using TwinCAT.PlugInFramework;
using TwinCAT.SystemService;
using TwinCAT.SystemService.Commands;
using TwinCAT.SystemService.Controls;
using TwinCAT.UI.Controls.ObjectsControl;
using Xunit;

namespace TwinCAT.Tests
{
    public class RouteTests
    {
        /// <summary>
        /// Runs MdpHost.Setup for every test, since xUnit creates one instance per test.
        /// </summary>
        readonly AdsDevice _plc1 = MdpHost.Setup();

        static RouteTargetCollection Routes(AmsNetId target, RouteType type)
        {
            // ResultRoutes is read inside the using block, before the command is disposed.
            using (var command = new GetRoutesCommand(target, type, new SystemServiceContext()))
            {
                command.Execute();
                return command.ResultRoutes;
            }
        }

        /// <summary>A route record as the system service returns it (index group 803), with at most one sub-route.</summary>
        static byte[] Record(string netId, string address, string name, string subNetId = null, string subName = null)
        {
            var stream = new MemoryStream();
            var w = new BinaryWriter(stream);
            // The header is the six-byte net id, a short 1, an int 0, an int 1000, 16 zero bytes,
            // then three ints: address and name lengths with their terminators and the sub-route
            // count, 0 or 1. The marshaler test reads the 1 back as nTransType and the 1000 as
            // nTimeout.
            w.Write(new AmsNetId(netId).ToBytes());
            w.Write((short)1);
            w.Write(0);
            w.Write(1000);
            w.Write(new byte[16]);
            w.Write(address.Length + 1);
            w.Write(name.Length + 1);
            w.Write(subNetId == null ? 0 : 1);
            w.Write(Encoding.ASCII.GetBytes(address + "\0" + name + "\0"));
            if (subNetId != null)
            {
                // A sub-route is its six-byte net id, 10 zero bytes, an int 0, the name length
                // with terminator and the NUL-terminated name.
                w.Write(new AmsNetId(subNetId).ToBytes());
                w.Write(new byte[10]);
                w.Write(0);
                w.Write(subName.Length + 1);
                w.Write(Encoding.ASCII.GetBytes(subName + "\0"));
            }
            return stream.ToArray();
        }

        [Fact]
        public void GetRoutes_Current_ReadsEveryRouteWithSubRoutes()
        {
            var routes = Routes(MdpHost.Plc1, RouteType.Current);

            Assert.Equal(new[] { "IPC2/5.1.2.4.1.1/198.51.100.8", "EK1100/5.1.2.5.1.1/198.51.100.8", "ENGINEERING/5.1.2.6.1.1/198.51.100.20" },
                routes.Select(r => r.Name + "/" + r.NetId + "/" + r.Address));
            // IPC2's one sub-route is the same EK1100 object found at index 1 of the list, and its
            // owner is the target that was queried.
            var ipc2 = Assert.IsType<RegisteredRoute>(routes[0]);
            Assert.Same(routes[1], Assert.Single(ipc2.SubRoutes));
            Assert.Equal(MdpHost.Plc1, ipc2.Owner);
        }

        [Fact]
        public void GetRoutes_Static_ReadsTheRegistryRoutes()
        {
            // The only route expected is ENGINEERING, which Setup adds to the registry for PLC1
            // once per process.
            var route = Assert.Single(Routes(MdpHost.Plc1, RouteType.Static));

            Assert.Equal("ENGINEERING", route.Name);
        }

        [Fact]
        public void GetRoutes_UnreachableTarget_ThrowsTargetNotOnline()
        {
            // No device answers at this net id; the command wraps the underlying ErrorException in
            // TargetNotOnlineException.
            var ex = Assert.Throws<TargetNotOnlineException>(() => Routes(new AmsNetId("5.9.9.9.1.1"), RouteType.Current));

            Assert.IsType<TwinCAT.Core.ErrorException>(ex.InnerException);
        }

        [Fact]
        public void Marshaler_RoundTripsRecordHeaderAndDecodesSubRoutes()
        {
            var marshaler = AdsSysAddRemoteMarshaler.CreateInstance("test");
            var record = Record("5.1.2.4.1.1", "198.51.100.8", "IPC2", "5.1.2.5.1.1", "EK1100");
            // The record is copied to unmanaged memory because the marshaler decodes from a native
            // pointer; the block is freed right after decoding.
            var native = Marshal.AllocHGlobal(record.Length);
            Marshal.Copy(record, 0, native, record.Length);
            var decoded = (AdsSysAddRemoteRequest)marshaler.MarshalNativeToManaged(native);
            Marshal.FreeHGlobal(native);

            Assert.Equal("EK1100", Assert.Single(decoded.addNetIds).name);
            Assert.Equal(new AmsNetId("5.1.2.5.1.1"), new AmsNetId(decoded.addNetIds[0].netId));

            // Re-encodes the decoded request; decoding it again keeps net id, address, name,
            // timeout and transport type, but the sub-route does not come back.
            var encoded = marshaler.MarshalManagedToNative(decoded);
            try
            {
                var again = (AdsSysAddRemoteRequest)marshaler.MarshalNativeToManaged(encoded);
                Assert.Equal(decoded.netId, again.netId);
                Assert.Equal(("198.51.100.8", "IPC2", 1000u, (short)1), (again.address, again.name, again.nTimeout, (short)again.nTransType));
                Assert.Empty(again.addNetIds);
            }
            finally
            {
                // The native block from MarshalManagedToNative is released through the marshaler,
                // even if an assertion fails.
                marshaler.CleanUpNativeData(encoded);
            }
        }

        /// <summary>
        /// A loopback address drops the route entirely, a host name keeps the route without its
        /// sub-route, and an IP address keeps both.
        /// </summary>
        [Theory]
        [InlineData("127.0.0.1", new string[0])]
        [InlineData("plc-host", new[] { "R1" })]
        [InlineData("198.51.100.9", new[] { "R1", "SUB" })]
        public void GetRoutes_SkipsLoopbackAndGivesSubRoutesOnlyWithAnIPAddress(string address, string[] expected)
        {
            var target = new AmsNetId("5.1.2.77.1.1");
            var systemService = SingletonPlugIn<SystemServiceClass>.Instance;
            // Gives T77 a registered route so the command can reach it, then puts one record at
            // index group 803, offset 0, of its system-service device.
            systemService.Routes.Add(new RegisteredRoute("T77", target, "198.51.100.77", "", systemService.LocalNetId));
            AdsDevice.Add(target, (int)AmsPort.SystemService).Set(803, 0, Record("5.1.2.78.1.1", address, "R1", "5.1.2.79.1.1", "SUB"));
            try
            {
                Assert.Equal(expected, Routes(target, RouteType.Current).Select(r => r.Name));
            }
            finally
            {
                // The device is removed even when the assertion fails, so the next case adds it
                // anew.
                AdsDevice.Remove(target, (int)AmsPort.SystemService);
            }
        }

        [Fact]
        public void Controls_InAForm_ListRoutesAndShowScopeView()
        {
            using (var form = new Form())
            {
                // Both controls sit in a shown form so they get window handles;
                // Application.DoEvents below lets queued messages run before the controls are
                // inspected.
                var routes = new RouteControl { Dock = DockStyle.Fill };
                var scope = new ShellScopeViewControl { Dock = DockStyle.Top };
                form.Controls.Add(routes);
                form.Controls.Add(scope);
                form.Show();
                routes.Target = MdpHost.Plc1;
                scope.ShellScopeView = new ShellScopeView(SingletonPlugIn<SystemServiceClass>.Instance.LookupReachableRoute("PLC1"));
                Application.DoEvents();

                // The routes list is the single MaskObjectsListView in the group box; each item
                // shows the route name in column 0 and its kind, such as Current, Static or
                // Sub-route, in column 3.
                var list = routes.GroupBox.Controls.OfType<MaskObjectsListView>().Single();
                // sorted by the first column, which the columns box selects
                Assert.Equal(new[] { "EK1100 Sub-route", "ENGINEERING Current", "ENGINEERING Static", "IPC2 Current" },
                    list.Items.Cast<ListViewItem>().Select(i => i.SubItems[0].Text + " " + i.SubItems[3].Text));
                // The scope view shows the reachable route PLC1 with the net id and address Setup
                // registers for it.
                Assert.Equal(("PLC1", "5.1.2.3.1.1", "198.51.100.7"), (scope.RouteName, scope.NetId, scope.IPAddress));
                Assert.Contains(AllControls(scope).OfType<Label>(), l => l.Text == "NetId: 5.1.2.3.1.1");
            }
        }

        /// <summary>
        /// Walks depth-first, giving each control before its descendants, so labels nested in
        /// panels are found too.
        /// </summary>
        static System.Collections.Generic.IEnumerable<Control> AllControls(Control parent)
            => parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(AllControls(c)));
    }
}
