/*
 * Tests TcAdsService end to end through the clients WcfHostFixture provides. Simplex calls over
 * HTTP read, write, query and control the device each test creates, and duplex sessions over
 * net.tcp add notifications and get them back as callbacks. Errors come back as typed SOAP faults:
 * one test posts raw SOAP to see the HTTP status of a fault, and another calls ProvideFault
 * directly to check how exceptions map to fault details. Every test closes its channels in finally
 * and uses its own device port.
 */
using System;
using System.IO;
using System.Net;
using System.Runtime.Serialization;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Dispatcher;
using System.Text;
using System.Xml;
using AdsWcfHost;
using TwinCAT.Ads;
using TwinCAT.Ads.Wcf;
using TwinCAT.Ads.Wcf.ErrorFaults;
using Xunit;
using StateInfo = TwinCAT.Ads.Wcf.StateInfo;

namespace TwinCAT.Tests
{
    /// <summary>TcAdsService hosted under WCF (simplex over BasicHttp, duplex over net.tcp) against the in-memory device.</summary>
    public class WcfServiceTests : IClassFixture<WcfHostFixture>
    {
        const string NetId = WcfHostFixture.NetId;
        readonly WcfHostFixture _fixture;

        public WcfServiceTests(WcfHostFixture fixture) { _fixture = fixture; }

        /// <summary>
        /// Abort ends the client channel at once, without the closing handshake.
        /// </summary>
        static void Close(object channel) => ((IClientChannel)channel).Abort();

        [Fact]
        public void ReadsAndWritesByIndexGroupAndOffset()
        {
            AdsDevice device = WcfHostFixture.NewDevice(out int port);
            IAdsSimplexClient client = _fixture.Simplex();
            try
            {
                client.Write(NetId, port, 0x4020, 8, new byte[] { 1, 2, 3, 4 });
                Assert.Equal(new byte[] { 1, 2, 3, 4 }, device.Get(0x4020, 8));
                // Writes 2 bytes from offset 2 of the buffer, so 7 and 8 replace the first two
                // bytes at 0x4020/8 while 3 and 4 stay: {7, 8, 3, 4}.
                client.Write(NetId, port, 0x4020, 8, new byte[] { 9, 9, 7, 8 }, 2, 2);
                Assert.Equal(new byte[] { 7, 8, 3, 4 }, client.Read(NetId, port, 0x4020, 8, 4));
                // The long group and offset overload must reach the same data as the int one.
                Assert.Equal(new byte[] { 7, 8, 3, 4 }, client.Read(NetId, port, 0x4020L, 8L, 4));
            }
            finally { Close(client); }
        }

        [Fact]
        public void ReadsAndWritesBySymbolName()
        {
            AdsDevice device = WcfHostFixture.NewDevice(out int port);
            IAdsSimplexClient client = _fixture.Simplex();
            try
            {
                // 41 is the value NewDevice stored under MAIN.counter.
                Assert.Equal(41, BitConverter.ToInt32(client.Read(NetId, port, "MAIN.counter", 4), 0));
                client.Write(NetId, port, "MAIN.counter", BitConverter.GetBytes(-7));
                // The write by name lands at 0x4020/0, the address the symbol was added with.
                Assert.Equal(-7, BitConverter.ToInt32(device.Get(0x4020, 0), 0));
            }
            finally { Close(client); }
        }

        [Fact]
        public void ReadWriteWritesThenReadsInOneRequest()
        {
            AdsDevice device = WcfHostFixture.NewDevice(out int port);
            IAdsSimplexClient client = _fixture.Simplex();
            try
            {
                // The data {5, 6} goes in first, and the 4-byte read that follows sees it over the
                // zeroed rest of the area.
                Assert.Equal(new byte[] { 5, 6, 0, 0 }, client.ReadWrite(NetId, port, 0x4020, 8, 4, new byte[] { 5, 6 }));
                Assert.Equal(new byte[] { 5, 6, 0, 0 }, device.Get(0x4020, 8));
            }
            finally { Close(client); }
        }

        [Fact]
        public void ReadStateReturnsTheDeviceState()
        {
            AdsDevice device = WcfHostFixture.NewDevice(out int port);
            // The device holds TwinCAT.Ads state types and the client gets TwinCAT.Ads.Wcf ones,
            // so this checks the mapping between the two enums.
            device.State = new TwinCAT.Ads.StateInfo(TwinCAT.Ads.AdsState.Config, 7);
            IAdsSimplexClient client = _fixture.Simplex();
            try
            {
                StateInfo state = client.ReadState(NetId, port);
                Assert.Equal(TwinCAT.Ads.Wcf.AdsState.Config, state.AdsState);
                Assert.Equal(7, state.DeviceState);
            }
            finally { Close(client); }
        }

        [Fact]
        public void ReadDeviceInfoReturnsNameAndVersion()
        {
            AdsDevice device = WcfHostFixture.NewDevice(out int port);
            // "TestPlc" is the name NewDevice gives; the version parts come back as Version,
            // Revision and Build.
            device.Version = new TwinCAT.Ads.AdsVersion(3, 1, 4024);
            IAdsSimplexClient client = _fixture.Simplex();
            try
            {
                TwinCAT.Ads.Wcf.DeviceInfo info = client.ReadDeviceInfo(NetId, port);
                Assert.Equal("TestPlc", info.Name);
                Assert.Equal(new[] { 3, 1, 4024 }, new[] { info.Version.Version, info.Version.Revision, info.Version.Build });
            }
            finally { Close(client); }
        }

        [Fact]
        public void WriteControlChangesTheDeviceState()
        {
            AdsDevice device = WcfHostFixture.NewDevice(out int port);
            IAdsSimplexClient client = _fixture.Simplex();
            try
            {
                // The request carries the WCF StateInfo, and the assertions check that it reached
                // the device as its own state.
                client.WriteControl(NetId, port, new StateInfo { AdsState = TwinCAT.Ads.Wcf.AdsState.Stop, DeviceState = 3 });
                Assert.Equal(TwinCAT.Ads.AdsState.Stop, device.State.AdsState);
                Assert.Equal(3, device.State.DeviceState);
            }
            finally { Close(client); }
        }

        /// <summary>Errors of the device and of the arguments reach the simplex client as their typed faults.</summary>
        [Theory]
        [InlineData("MAIN.missing", 0, 4, "AdsErrorErrorFault", AdsErrorCode.DeviceSymbolNotFound)]
        [InlineData("MAIN.counter", 1, 4, "AdsErrorErrorFault", AdsErrorCode.TargetPortNotFound)]
        [InlineData("MAIN.counter", 0, 0, "ArgumentErrorFault", AdsErrorCode.NoError)]
        public void ErrorsReachTheClientAsTypedFaults(string variable, int portShift, int length, string fault, AdsErrorCode code)
        {
            // Case one names a symbol the device lacks; case two shifts the port 10000 up, to one
            // this test adds no device for; case three asks for zero bytes, an argument error with
            // no ADS code to check.
            WcfHostFixture.NewDevice(out int port);
            IAdsSimplexClient client = _fixture.Simplex();
            try
            {
                FaultException error = Assert.ThrowsAny<FaultException>(() => client.Read(NetId, port + portShift * 10000, variable, length));
                // The fault's kind is the generic argument of FaultException<T>, compared by type
                // name.
                Assert.Equal(fault, error.GetType().GetGenericArguments()[0].Name);
                // Only AdsErrorErrorFault carries an ErrorCode, so the argument case skips this
                // check.
                if (error is FaultException<AdsErrorErrorFault> adsError) Assert.Equal(code, adsError.Detail.ErrorCode);
            }
            finally { Close(client); }
        }

        [Fact]
        public void FaultRepliesGoOutWithHttpStatus200()
        {
            // A raw POST shows the HTTP status of the reply, which the WCF client does not expose.
            var request = (HttpWebRequest)WebRequest.Create(_fixture.HttpAddress);
            request.Method = "POST";
            request.ContentType = "text/xml; charset=utf-8";
            // SOAP 1.1 picks the operation by this header; the body asks Read2 for zero bytes at
            // group 16416 (0x4020), offset 0, which the service answers with an argument fault.
            request.Headers["SOAPAction"] = "\"http://automation.example/TwinCAT/Ads/Wcf/TcAdsServiceSimplex/ITcAdsServiceSimplex/Read2\"";
            byte[] body = Encoding.UTF8.GetBytes("<s:Envelope xmlns:s=\"http://schemas.xmlsoap.org/soap/envelope/\"><s:Body>"
                + "<Read2 xmlns=\"http://automation.example/TwinCAT/Ads/Wcf/TcAdsServiceSimplex\"><netId>" + NetId + "</netId><port>851</port>"
                + "<indexGroup>16416</indexGroup><indexOffset>0</indexOffset><length>0</length></Read2></s:Body></s:Envelope>");
            using (Stream stream = request.GetRequestStream()) stream.Write(body, 0, body.Length);
            // GetResponse throws WebException on error statuses, so reaching this block already
            // means the fault went out as a normal reply.
            using (var response = (HttpWebResponse)request.GetResponse())
            using (var reader = new StreamReader(response.GetResponseStream()))
            {
                Assert.Equal(HttpStatusCode.OK, response.StatusCode);
                Assert.Contains("<ArgumentErrorFault", reader.ReadToEnd());
            }
        }

        /// <summary>ProvideFault: the service's own faults pass, ADS exceptions get their faults, the rest is unexpected.</summary>
        [Theory]
        [InlineData("argument", "ArgumentErrorFault", "bad length")]
        [InlineData("adsError", "AdsErrorErrorFault", "ADS request failed (DeviceInvalidSize)")]
        [InlineData("ads", "AdsErrorFault", "not connected")]
        [InlineData("other", "UnexpectedErrorFault", "An Unexpected Error occured")]
        public void ProvideFaultMapsExceptionsToFaultDetails(string kind, string detail, string message)
        {
            // One exception per kind: a ready FaultException<ArgumentErrorFault>, an
            // AdsErrorException with a code, a plain AdsException, and an
            // InvalidOperationException that matches none of the others.
            Exception error =
                kind == "argument" ? new FaultException<ArgumentErrorFault>(new ArgumentErrorFault("bad length"), "bad length") :
                kind == "adsError" ? new AdsErrorException("ADS request failed", AdsErrorCode.DeviceInvalidSize) :
                kind == "ads" ? new AdsException("not connected") :
                (Exception)new InvalidOperationException("boom");
            Message reply = null;
            ((IErrorHandler)new TcAdsService()).ProvideFault(error, MessageVersion.Soap11, ref reply);

            // int.MaxValue removes the size limit on reading the fault back from the message.
            MessageFault fault = MessageFault.CreateFault(reply, int.MaxValue);
            // For the ADS error case the reason text is the exception message followed by the code
            // in parentheses.
            Assert.Equal(message, fault.Reason.GetMatchingTranslation().Text);
            XmlDictionaryReader reader = fault.GetReaderAtDetailContents();
            // The name of the detail's root element identifies the fault contract.
            Assert.Equal(detail, reader.LocalName);
            if (kind == "adsError")
                Assert.Equal(AdsErrorCode.DeviceInvalidSize, ((AdsErrorErrorFault)new DataContractSerializer(typeof(AdsErrorErrorFault)).ReadObject(reader)).ErrorCode);
        }

        [Fact]
        public void NotificationCallsBackWithTheDeviceData()
        {
            WcfHostFixture.NewDevice(out int port);
            var callbacks = new WcfHostFixture.Callbacks();
            IAdsDuplexClient duplex = _fixture.Duplex(callbacks);
            IAdsSimplexClient writer = _fixture.Simplex();
            try
            {
                // The session subscribes to the device's notifications before adding one, as every
                // duplex test here does.
                duplex.SubscribeAdsNotificationEvent(NetId, port);
                // Watches the 4 bytes of MAIN.counter on change; "tag" is user data that must come
                // back unchanged in the callback.
                int handle = duplex.AddDeviceNotification(NetId, port, "MAIN.counter", 4, AdsTransMode.OnChange, 0, 0, "tag");
                // The change comes from a separate simplex client, so the callback shows the
                // service watching the device, not echoing the session's own call.
                writer.Write(NetId, port, "MAIN.counter", BitConverter.GetBytes(1234));

                // Next waits up to 5 seconds and gives null on timeout, so NotNull separates a
                // missing callback from wrong data.
                WcfHostFixture.Sample sample = callbacks.Next();
                Assert.NotNull(sample);
                Assert.Equal(new object[] { NetId, port, handle, 4, "tag" }, new object[] { sample.NetId, sample.Port, sample.Handle, sample.Length, sample.UserData });
                Assert.Equal(1234, BitConverter.ToInt32(sample.Buffer, 0));
            }
            finally { Close(duplex); Close(writer); }
        }

        /// <summary>maxValues samples go out in one callback: [data, int64 LE timestamp] per sample, in write order.</summary>
        [Fact]
        public void BufferedNotificationSendsMaxValuesSamplesInOneCallback()
        {
            WcfHostFixture.NewDevice(out int port);
            var callbacks = new WcfHostFixture.Callbacks();
            IAdsDuplexClient duplex = _fixture.Duplex(callbacks);
            IAdsSimplexClient writer = _fixture.Simplex();
            try
            {
                duplex.SubscribeAdsNotificationEvent(NetId, port);
                // Watches 4 bytes at 0x4020/8 on change, collecting 3 samples per callback, with
                // user data 42.
                int handle = duplex.AddBufferedDeviceNotification(NetId, port, 0x4020, 8, 4, AdsTransMode.OnChange, 0, 0, 3, 42);
                // A FILETIME taken before the writes is the lower bound for the first sample's
                // timestamp.
                long before = DateTime.UtcNow.ToFileTimeUtc();
                for (int value = 1; value <= 3; value++) writer.Write(NetId, port, 0x4020, 8, BitConverter.GetBytes(value));

                WcfHostFixture.Sample sample = callbacks.Next();
                Assert.NotNull(sample);
                // Three samples of 4 data bytes plus an 8-byte timestamp each make 36 bytes.
                Assert.Equal(new object[] { handle, 3 * (4 + 8), 42 }, new object[] { sample.Handle, sample.Length, sample.UserData });
                long last = before;
                for (int i = 0; i < 3; i++)
                {
                    // Sample i starts at i * 12, with its value there and its timestamp 4 bytes
                    // on; sample 2 has its value at byte 24 and its timestamp at byte 28.
                    Assert.Equal(i + 1, BitConverter.ToInt32(sample.Buffer, i * 12));
                    long timeStamp = BitConverter.ToInt64(sample.Buffer, i * 12 + 4);
                    // Each timestamp lies between the previous one and now, so samples come in
                    // write order and never go back in time.
                    Assert.InRange(timeStamp, last, DateTime.UtcNow.ToFileTimeUtc());
                    last = timeStamp;
                }
                // The callback's own timestamp is that of the last sample.
                Assert.Equal(last, sample.TimeStamp);
                // A short wait finds no second callback: the three writes filled exactly one.
                Assert.Null(callbacks.Next(300));
            }
            finally { Close(duplex); Close(writer); }
        }

        [Fact]
        public void DeletedNotificationSendsNoMoreCallbacks()
        {
            WcfHostFixture.NewDevice(out int port);
            var callbacks = new WcfHostFixture.Callbacks();
            IAdsDuplexClient duplex = _fixture.Duplex(callbacks);
            IAdsSimplexClient writer = _fixture.Simplex();
            try
            {
                duplex.SubscribeAdsNotificationEvent(NetId, port);
                int deleted = duplex.AddDeviceNotification(NetId, port, 0x4020, 8, 4, AdsTransMode.OnChange, 0, 0, "deleted");
                // Both notifications watch the same four bytes, so one write shows whether the
                // deleted one still fires.
                int kept = duplex.AddDeviceNotification(NetId, port, 0x4020, 8, 4, AdsTransMode.OnChange, 0, 0, "kept");
                duplex.DeleteDeviceNotification(NetId, port, deleted);
                writer.Write(NetId, port, 0x4020, 8, new byte[] { 1, 2, 3, 4 });

                // The null-conditional turns a missing callback into a failed comparison; the 300
                // ms wait after it shows the deleted handle stayed quiet.
                Assert.Equal(kept, callbacks.Next()?.Handle);
                Assert.Null(callbacks.Next(300));
            }
            finally { Close(duplex); Close(writer); }
        }

        [Fact]
        public void TimeoutIsSetAndReadOnTheSessionClient()
        {
            WcfHostFixture.NewDevice(out int port);
            IAdsDuplexClient duplex = _fixture.Duplex(new WcfHostFixture.Callbacks());
            try
            {
                duplex.SubscribeAdsNotificationEvent(NetId, port);
                // The timeout is set and read back through the same duplex session for this net id
                // and port.
                duplex.SetTimeout(NetId, port, 1234);
                Assert.Equal(1234, duplex.GetTimeout(NetId, port));
            }
            finally { Close(duplex); }
        }

        [Fact]
        public void DuplexSessionReceivesHeartBeats()
        {
            WcfHostFixture.NewDevice(out int port);
            var callbacks = new WcfHostFixture.Callbacks();
            IAdsDuplexClient duplex = _fixture.Duplex(callbacks);
            try
            {
                duplex.SubscribeAdsNotificationEvent(NetId, port);
                // Passes once any heartbeat has set the event within six seconds, with no
                // notification added.
                Assert.True(callbacks.HeartBeats.Wait(TimeSpan.FromSeconds(6)));
            }
            finally { Close(duplex); }
        }
    }
}
