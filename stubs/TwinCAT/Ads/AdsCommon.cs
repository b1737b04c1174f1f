// Stand-in for the vendor ADS library types that both 005_TwinCAT and 006_TwinCATAdsWcf use
// (addresses, error codes, streams, state and device info). Values of the enums are this stand-in's choice.
using System;
using System.IO;
using System.Linq;

namespace TwinCAT.Ads
{
    /// <summary>Six-byte AMS net id, written "a.b.c.d.e.f".</summary>
    public partial class AmsNetId : IEquatable<AmsNetId>
    {
        readonly byte[] _id;

        public AmsNetId(byte[] id)
        {
            if (id == null || id.Length != 6) throw new ArgumentException("An AmsNetId has 6 bytes.", nameof(id));
            _id = (byte[])id.Clone();
        }

        public AmsNetId(string netId) : this(netId.Split('.').Select(byte.Parse).ToArray()) { }

        public static AmsNetId Local { get; } = new AmsNetId("127.0.0.1.1.1");

        public static AmsNetId Parse(string netId) => new AmsNetId(netId);

        public byte[] ToBytes() => (byte[])_id.Clone();

        public bool Equals(AmsNetId other) => other != null && _id.SequenceEqual(other._id);
        public override bool Equals(object obj) => Equals(obj as AmsNetId);
        public override int GetHashCode() => BitConverter.ToInt32(_id, 0) ^ (_id[4] << 8 | _id[5]);
        public override string ToString() => string.Join(".", _id);
    }

    public enum AmsPort
    {
        None = 0,
        Router = 1,
        R0_PlcRuntime1 = 851,
        SystemService = 10000,
    }

    /// <summary>Net id and port of an ADS device; equal when both are equal.</summary>
    public partial class AmsAddress : IEquatable<AmsAddress>
    {
        public AmsAddress(AmsNetId netId, AmsPort port) { NetId = netId; Port = port; }
        public AmsAddress(AmsNetId netId, int port) : this(netId, (AmsPort)port) { }

        public AmsNetId NetId { get; }
        public AmsPort Port { get; }

        public bool Equals(AmsAddress other) => other != null && Equals(NetId, other.NetId) && Port == other.Port;
        public override bool Equals(object obj) => Equals(obj as AmsAddress);
        public override int GetHashCode() => (NetId?.GetHashCode() ?? 0) ^ (int)Port;
        public override string ToString() => NetId + ":" + (int)Port;
    }

    public enum AdsErrorCode
    {
        NoError = 0,
        InternalError = 1,
        TargetPortNotFound = 6,
        TargetMachineNotFound = 7,
        DeviceError = 0x700,
        DeviceServiceNotSupported = 0x701,
        DeviceInvalidGroup = 0x702,
        DeviceInvalidOffset = 0x703,
        DeviceInvalidAccess = 0x704,
        DeviceInvalidSize = 0x705,
        DeviceInvalidData = 0x706,
        DeviceNotReady = 0x707,
        DeviceBusy = 0x708,
        DeviceSymbolNotFound = 0x710,
        DeviceNoMoreHandles = 0x716,
        DeviceInvalidState = 0x712,
        DeviceNotifyHandleInvalid = 0x714,
        DeviceTimeout = 0x719,
        ClientError = 0x740,
        ClientInvalidParameter = 0x741,
        ClientPortNotOpen = 0x748,
        ClientSyncTimeout = 0x745,
        ClientNotConnected = 0x74F,
    }

    public partial class AdsException : Exception
    {
        public AdsException(string message) : base(message) { }
        public AdsException(string message, Exception inner) : base(message, inner) { }
    }

    public partial class AdsErrorException : AdsException
    {
        public AdsErrorException(string message, AdsErrorCode errorCode) : base(message + " (" + errorCode + ")") { ErrorCode = errorCode; }
        public AdsErrorCode ErrorCode { get; }
    }

    /// <summary>A memory stream over a fixed array: the caller's own array, or a new one of the given length.</summary>
    public partial class AdsStream : MemoryStream
    {
        public AdsStream(int length) : this(new byte[length]) { }
        public AdsStream(byte[] data) : base(data, 0, data.Length, true, true) { }
    }

    public partial class AdsBinaryReader : BinaryReader
    {
        public AdsBinaryReader(AdsStream stream) : base(stream) { }
    }

    public enum AdsState : short
    {
        Invalid = 0, Idle = 1, Reset = 2, Init = 3, Start = 4, Run = 5, Stop = 6,
        SaveConfig = 7, LoadConfig = 8, PowerFailure = 9, PowerGood = 10, Error = 11,
        Shutdown = 12, Suspend = 13, Resume = 14, Config = 15, Reconfig = 16,
    }

    public enum AdsTransMode { None = 0, ClientCycle = 1, ClientOnChange = 2, Cyclic = 3, OnChange = 4 }

    public enum AmsRouterState { Stop = 0, Start = 1, Removed = 2 }

    public enum AdsReservedIndexGroups
    {
        SymbolTable = 0xF000, SymbolName = 0xF001, SymbolValue = 0xF002,
        SymbolHandleByName = 0xF003, SymbolValueByName = 0xF004, SymbolValueByHandle = 0xF005,
        SymbolReleaseHandle = 0xF006, IOImageRWIB = 0xF020, IOImageRWOB = 0xF030,
        DeviceData = 0xF100,
    }

    public enum AdsReservedIndexOffset { DeviceDataAdsState = 0, DeviceDataDeviceState = 2 }

    public partial class StateInfo
    {
        public StateInfo() { }
        public StateInfo(AdsState adsState, short deviceState) { AdsState = adsState; DeviceState = deviceState; }
        public AdsState AdsState { get; set; }
        public short DeviceState { get; set; }
    }

    public partial class AdsVersion
    {
        public AdsVersion() { }
        public AdsVersion(int version, int revision, int build) { Version = version; Revision = revision; Build = build; }
        public int Version { get; set; }
        public int Revision { get; set; }
        public int Build { get; set; }
    }

    public partial class DeviceInfo
    {
        public DeviceInfo() { }
        public DeviceInfo(string name, AdsVersion version) { Name = name; Version = version; }
        public string Name { get; set; }
        public AdsVersion Version { get; set; }
    }
}
