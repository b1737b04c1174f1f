/*
 * Hosts TcAdsService for one test class through the Hosting helper, with HTTP for simplex clients
 * and net.tcp for duplex clients, both on ports the system picks. NewDevice gives each test its
 * own ADS port under one shared net id, so tests don't see each other's device data. Callbacks
 * queues what a duplex session receives so a test can wait for it.
 */
using System;
using System.Collections.Concurrent;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.Threading;
using AdsWcfHost;
using TwinCAT.Ads;
using TwinCAT.Ads.Wcf;
using StateInfo = TwinCAT.Ads.Wcf.StateInfo;

namespace TwinCAT.Tests
{
    /// <summary>TcAdsService hosted as the AdsWcfHost example does it, on free loopback ports.</summary>
    public sealed class WcfHostFixture : IDisposable
    {
        public const string NetId = "10.6.6.1.1.1";
        /// <summary>
        /// Interlocked.Increment makes the first device port 901 and keeps ports distinct even if
        /// devices are created from several threads.
        /// </summary>
        static int _lastPort = 900;

        readonly ServiceHost _host;

        public WcfHostFixture()
        {
            // Each duplex session keeps a pool thread asleep between heartbeats; don't let that slow the callbacks.
            ThreadPool.SetMinThreads(32, 32);
            // Both ports are chosen before Hosting.Open binds them.
            HttpAddress = "http://127.0.0.1:" + FreePort() + "/TcAdsService";
            TcpAddress = "net.tcp://127.0.0.1:" + FreePort() + "/TcAdsService";
            _host = Hosting.Open(HttpAddress, TcpAddress);
        }

        public string HttpAddress { get; }
        public string TcpAddress { get; }

        /// <summary>A fresh device of the test's own (ADS port): an i32 variable MAIN.counter at 0x4020/0 and a 4-byte area at 0x4020/8.</summary>
        public static AdsDevice NewDevice(out int port)
        {
            port = Interlocked.Increment(ref _lastPort);
            AdsDevice device = AdsDevice.Add(new AmsNetId(NetId), port);
            device.Name = "TestPlc";
            // MAIN.counter names the four bytes at 0x4020/0, which start as 41; the area at offset
            // 8 starts as four zero bytes.
            device.Set(0x4020, 0, BitConverter.GetBytes(41));
            device.AddSymbol("MAIN.counter", 0x4020, 0);
            device.Set(0x4020, 8, new byte[4]);
            return device;
        }

        public IAdsSimplexClient Simplex() => Hosting.CreateSimplexClient(HttpAddress);

        public IAdsDuplexClient Duplex(Callbacks callbacks) => Hosting.CreateDuplexClient(callbacks, TcpAddress);

        static int FreePort()
        {
            // Port 0 lets the system pick a free loopback port; the listener is stopped at once so
            // the service can bind that port.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        /// <summary>
        /// Abort drops the host at once, without waiting for open sessions to close.
        /// </summary>
        public void Dispose() => _host.Abort();

        /// <summary>Records the callbacks a duplex session receives.</summary>
        [CallbackBehavior(ConcurrencyMode = ConcurrencyMode.Multiple, UseSynchronizationContext = false)]
        public sealed class Callbacks : ITcAdsServiceCallbacks
        {
            public readonly BlockingCollection<Sample> Notifications = new BlockingCollection<Sample>();
            public readonly ManualResetEventSlim HeartBeats = new ManualResetEventSlim();

            /// <summary>
            /// Returns null if nothing arrives in time, which tests use to show that no further
            /// callback came.
            /// </summary>
            public Sample Next(int milliseconds = 5000)
            {
                Notifications.TryTake(out Sample sample, milliseconds);
                return sample;
            }

            /// <summary>
            /// Each callback becomes one Sample, queued in arrival order; the offset argument is
            /// not kept.
            /// </summary>
            public void AdsNotification(string netId, int port, byte[] buffer, int length, int notificationHandle, int offset, long timeStamp, object userData)
                => Notifications.Add(new Sample { NetId = netId, Port = port, Buffer = buffer, Length = length, Handle = notificationHandle, TimeStamp = timeStamp, UserData = userData });

            public void AdsNotificationError(string netId, int port, Exception error) { }
            public void AdsStateChanged(string netId, int port, StateInfo state) { }
            public void AdsSymbolVersionChanged(string netId, int port) { }
            public void AmsRouterNotification(string netId, int port, AmsRouterState state) { }
            /// <summary>
            /// The event stays set after the first heartbeat, so a single Wait is enough to see
            /// one.
            /// </summary>
            public void HeartBeat() => HeartBeats.Set();
        }

        public sealed class Sample
        {
            public string NetId;
            public int Port;
            public byte[] Buffer;
            public int Length;
            public int Handle;
            public long TimeStamp;
            public object UserData;
        }
    }
}
