/*
 * Runs a self-check of the ADS WCF service. Main loads the device file, opens the host through
 * Hosting, and then calls the service jobs first over the simplex HTTP endpoint and then over the
 * duplex TCP endpoint, printing each result. RunDuplex pairs a duplex proxy, which receives
 * callbacks, with a separate simplex writer whose writes trigger the notifications. The nested
 * Callbacks class counts notification and state-change callbacks so that RunDuplex can wait for
 * them. The host is closed in a finally block whatever a client call throws.
 */
using System;
using System.IO;
using System.ServiceModel;
using System.Threading;
using TwinCAT.Ads;
using TwinCAT.Ads.Wcf;
using TwinCAT.Ads.Wcf.ErrorFaults;
using DeviceInfo = TwinCAT.Ads.Wcf.DeviceInfo;
using StateInfo = TwinCAT.Ads.Wcf.StateInfo;

namespace AdsWcfHost
{
    /// <summary>
    /// Loads the in-memory ADS device (AdsWcfHost.device or the file given as first argument), hosts TcAdsService on
    /// 127.0.0.1 (http 8733 simplex, net.tcp 8734 duplex) and calls each service job as a WCF client.
    /// With --serve it then keeps serving until Enter is pressed.
    /// </summary>
    public static class Program
    {
        const string HttpAddress = "http://127.0.0.1:8733/TcAdsService";
        const string TcpAddress = "net.tcp://127.0.0.1:8734/TcAdsService";
        const string NetId = "";   // the local router
        const int Port = 851;

        public static int Main(string[] args)
        {
            // The first argument is taken as the device file unless it is --serve. For example,
            // "my.device --serve" loads my.device, while "--serve my.device" and an empty argument
            // list both load AdsWcfHost.device from beside the executable.
            string deviceFile = args.Length > 0 && args[0] != "--serve" ? args[0] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AdsWcfHost.device");
            AdsDevice.Load(deviceFile);
            ServiceHost host = Hosting.Open(HttpAddress, TcpAddress);
            Console.WriteLine("TcAdsService: " + HttpAddress + " (simplex), " + TcpAddress + " (duplex)");
            try
            {
                RunSimplex(Hosting.CreateSimplexClient(HttpAddress));
                RunDuplex();
                // --serve is searched for anywhere in args, not only in the first position.
                if (Array.IndexOf(args, "--serve") >= 0)
                {
                    Console.WriteLine("Serving; press Enter to stop.");
                    Console.ReadLine();
                }
                return 0;
            }
            finally
            {
                // This runs both after a normal return and when an exception leaves the try, so
                // the host's ports are released in either case.
                host.Close();
            }
        }

        static void RunSimplex(IAdsSimplexClient client)
        {
            client.Write(NetId, Port, 0x4020, 100, BitConverter.GetBytes(1234));
            Console.WriteLine("Read2 0x4020/100: " + BitConverter.ToInt32(client.Read(NetId, Port, 0x4020, 100, 4), 0));
            // This overload sends a slice of the array, here two bytes starting at position 2. The
            // Read that follows prints the resulting four bytes at that address.
            client.Write(NetId, Port, 0x4020, 100, new byte[] { 0, 0, 7, 0 }, 2, 2);
            // The long arguments select a different Read overload from the int ones above.
            // ToString prints the raw bytes rather than an Int32.
            Console.WriteLine("Write5 slice, Read3: " + BitConverter.ToString(client.Read(NetId, Port, 0x4020L, 100L, 4)));

            // These overloads address a variable by its symbol name instead of by index group and
            // offset.
            Console.WriteLine("Read1 MAIN.counter: " + BitConverter.ToInt32(client.Read(NetId, Port, "MAIN.counter", 4), 0));
            client.Write(NetId, Port, "MAIN.counter", BitConverter.GetBytes(42));
            Console.WriteLine("Write1 42, Read1 MAIN.counter: " + BitConverter.ToInt32(client.Read(NetId, Port, "MAIN.counter", 4), 0));

            // Writes the two bytes 0x12 0x34 and reads back two bytes in a single call.
            Console.WriteLine("ReadWrite1 0xF020/0: " + BitConverter.ToString(client.ReadWrite(NetId, Port, 0xF020, 0, 2, new byte[] { 0x12, 0x34 })));

            DeviceInfo info = client.ReadDeviceInfo(NetId, Port);
            Console.WriteLine("ReadDeviceInfo: " + info.Name + " " + info.Version.Version + "." + info.Version.Revision + "." + info.Version.Build);
            Console.WriteLine("ReadState: " + client.ReadState(NetId, Port));
            client.WriteControl(NetId, Port, new StateInfo { AdsState = TwinCAT.Ads.Wcf.AdsState.Stop, DeviceState = 1 });
            Console.WriteLine("WriteControl Stop/1, ReadState: " + client.ReadState(NetId, Port));
            // Restores Run/0 before the duplex part, so that its later WriteControl to Config is a
            // real change of state.
            client.WriteControl(NetId, Port, new StateInfo { AdsState = TwinCAT.Ads.Wcf.AdsState.Run, DeviceState = 0 });

            try
            {
                // The device has no symbol by this name. The catch expects the service to return a
                // typed fault; any other exception goes on up to the finally in Main.
                client.Read(NetId, Port, "MAIN.missing", 4);
            }
            catch (FaultException<AdsErrorErrorFault> fault)
            {
                Console.WriteLine("Read1 MAIN.missing: AdsErrorErrorFault " + fault.Detail.ErrorCode + ": " + fault.Detail.Message);
            }
            ((IClientChannel)client).Close();
        }

        static void RunDuplex()
        {
            Callbacks callbacks = new Callbacks();
            IAdsDuplexClient duplex = Hosting.CreateDuplexClient(callbacks, TcpAddress);
            // A second channel performs the writes, so the changes it makes reach the duplex
            // channel only as callbacks.
            IAdsSimplexClient writer = Hosting.CreateSimplexClient(HttpAddress);
            try
            {
                // Registers this duplex channel for notification and state-change callbacks. The
                // Add calls below return handles, which are later used to delete the
                // notifications.
                duplex.SubscribeAdsNotificationEvent(NetId, Port);
                duplex.SubscribeAdsStateChangedEvent(NetId, Port);
                int plain = duplex.AddDeviceNotification(NetId, Port, "MAIN.counter", 4, AdsTransMode.OnChange, 0, 0, "counter");
                int buffered = duplex.AddBufferedDeviceNotification(NetId, Port, 0x4020, 100, 4, AdsTransMode.OnChange, 0, 0, 2, 7);
                Console.WriteLine("AddDeviceNotification1: handle " + plain + "; AddBufferedDeviceNotification2 (2 values): handle " + buffered);

                writer.Write(NetId, Port, "MAIN.counter", BitConverter.GetBytes(43));
                writer.Write(NetId, Port, 0x4020, 100, BitConverter.GetBytes(1));
                writer.Write(NetId, Port, 0x4020, 100, BitConverter.GetBytes(2));
                // The counter in Callbacks covers both notifications and state changes. WaitFor(2)
                // therefore returns once the total reaches 2, and WaitFor(3) once it reaches 3;
                // each call gives up silently after 5 seconds.
                callbacks.WaitFor(2);
                duplex.WriteControl(NetId, Port, new StateInfo { AdsState = TwinCAT.Ads.Wcf.AdsState.Config, DeviceState = 0 });
                callbacks.WaitFor(3);

                duplex.SetTimeout(NetId, Port, 2000);
                Console.WriteLine("SetTimeout 2000, GetTimeout: " + duplex.GetTimeout(NetId, Port));

                duplex.DeleteDeviceNotification(NetId, Port, plain);
                duplex.DeleteDeviceNotification(NetId, Port, buffered);
                // Written after both deletions, so no callback line should appear for the value
                // 44.
                writer.Write(NetId, Port, "MAIN.counter", BitConverter.GetBytes(44));
                Console.WriteLine("DeleteDeviceNotification: both deleted");
                // Waits up to 6 seconds for a heartbeat. The event is never reset, so a heartbeat
                // that arrived earlier also counts as received.
                Console.WriteLine("HeartBeat: " + (callbacks.HeartBeats.Wait(TimeSpan.FromSeconds(6)) ? "received" : "missing"));
            }
            finally
            {
                ((IClientChannel)duplex).Abort();
                ((IClientChannel)writer).Abort();
            }
        }

        /// <summary>
        /// Callbacks can arrive on WCF threads while the main thread is blocked in a duplex call or
        /// in WaitFor, and several can arrive at once. That is why the counter is only changed
        /// through Interlocked.
        /// </summary>
        [CallbackBehavior(ConcurrencyMode = ConcurrencyMode.Multiple, UseSynchronizationContext = false)]
        sealed class Callbacks : ITcAdsServiceCallbacks
        {
            int _count;
            public readonly ManualResetEventSlim HeartBeats = new ManualResetEventSlim();

            public void WaitFor(int count)
            {
                // The bool result of SpinUntil is discarded, so a timeout is not reported and the
                // caller simply carries on.
                SpinWait.SpinUntil(() => Volatile.Read(ref _count) >= count, TimeSpan.FromSeconds(5));
            }

            public void AdsNotification(string netId, int port, byte[] buffer, int length, int notificationHandle, int offset, long timeStamp, object userData)
            {
                // Only the first length bytes of the buffer are printed.
                Console.WriteLine("  callback AdsNotification " + netId + ":" + port + " handle " + notificationHandle + " length " + length
                    + " userData " + userData + " data " + BitConverter.ToString(buffer, 0, length));
                Interlocked.Increment(ref _count);
            }

            public void AdsNotificationError(string netId, int port, Exception error)
            {
                // Errors are printed but not counted, so they do not release WaitFor.
                Console.WriteLine("  callback AdsNotificationError " + error.Message);
            }

            public void AdsStateChanged(string netId, int port, StateInfo state)
            {
                Console.WriteLine("  callback AdsStateChanged " + state);
                Interlocked.Increment(ref _count);
            }

            public void AdsSymbolVersionChanged(string netId, int port)
            {
                Console.WriteLine("  callback AdsSymbolVersionChanged");
            }

            public void AmsRouterNotification(string netId, int port, AmsRouterState state)
            {
                Console.WriteLine("  callback AmsRouterNotification " + state);
            }

            public void HeartBeat()
            {
                HeartBeats.Set();
            }
        }
    }
}
