// Stand-in for the vendor ADS session, connection and type-system pieces used by 005_TwinCAT.
// A session talks to the in-memory AdsDevice registered at its address.
using System;
using System.Text;
using TwinCAT.TypeSystem;

namespace TwinCAT.Ads
{
    public enum AdsTransportType : short { None = 0, TcpIP = 1, Udp = 2 }

    public class AdsNotificationSettings
    {
        public AdsNotificationSettings(AdsTransMode mode, int cycleTime, int maxDelay)
        {
            NotificationMode = mode;
            CycleTime = cycleTime;
            MaxDelay = maxDelay;
        }

        public AdsTransMode NotificationMode { get; }
        public int CycleTime { get; }
        public int MaxDelay { get; }
    }

    /// <summary>ADS data type ids; the names are the dataTypeId vocabulary of MdpInfoModel.xml.</summary>
    public enum AdsDatatypeId
    {
        ADST_VOID = 0,
        ADST_INT16 = 2,
        ADST_INT32 = 3,
        ADST_REAL32 = 4,
        ADST_REAL64 = 5,
        ADST_INT8 = 16,
        ADST_UINT8 = 17,
        ADST_UINT16 = 18,
        ADST_UINT32 = 19,
        ADST_INT64 = 20,
        ADST_UINT64 = 21,
        ADST_STRING = 30,
        ADST_WSTRING = 31,
        ADST_BIT = 33,
        ADST_BIGTYPE = 65,
    }

    [Flags]
    public enum AdsDataTypeFlags { None = 0, DataType = 1, DataItem = 2, BitValues = 0x20 }

    public class SessionSettings
    {
        public static SessionSettings Default => new SessionSettings();
    }

    /// <summary>A session to one ADS device (net id and port).</summary>
    public class AdsSession : ISession, IDisposable
    {
        ISymbolServer _symbolServer;

        public AdsSession(AmsAddress address, SessionSettings settings)
        {
            Address = address;
            Settings = settings;
            Connection = new AdsConnection(address);
        }

        public AmsAddress Address { get; }
        public SessionSettings Settings { get; }
        public AdsConnection Connection { get; }
        public ISessionProvider Provider { get; set; }
        public bool IsConnected => Connection.IsConnected;

        /// <summary>The session's symbol server, created on first use.</summary>
        public ISymbolServer SymbolServer => _symbolServer ?? (_symbolServer = OnCreateSymbolServer());

        public void Connect() => Connection.Connect();

        protected virtual ISymbolServer OnCreateSymbolServer() => null;

        public void Dispose() => Connection.Close();
    }

    /// <summary>Reads and writes the AdsDevice registered at the connection's address.</summary>
    public class AdsConnection
    {
        public AdsConnection(AmsAddress address) { Address = address; }

        public AmsAddress Address { get; }
        public bool IsConnected { get; private set; }

        public void Connect()
        {
            if (Device == null) throw new AdsErrorException("Cannot connect to " + Address, AdsErrorCode.TargetMachineNotFound);
            IsConnected = true;
        }

        public void Close() => IsConnected = false;

        AdsDevice Device => AdsDevice.Find(Address.NetId, (int)Address.Port);

        public AdsErrorCode TryRead(uint indexGroup, uint indexOffset, byte[] buffer, int offset, int length, out int readBytes)
        {
            readBytes = 0;
            var device = Device;
            if (device == null) return AdsDevice.IsOnline(Address.NetId) ? AdsErrorCode.TargetPortNotFound : AdsErrorCode.TargetMachineNotFound;
            return device.TryRead(indexGroup, indexOffset, buffer, offset, length, out readBytes);
        }

        /// <summary>Reads into the stream's array; the timeout has no effect on the in-memory device.</summary>
        public AdsErrorCode TryRead(uint indexGroup, uint indexOffset, AdsStream stream, int offset, int length, int timeout, out int readBytes)
            => TryRead(indexGroup, indexOffset, stream.GetBuffer(), offset, length, out readBytes);

        public AdsErrorCode TryWrite(uint indexGroup, uint indexOffset, byte[] buffer, int offset, int length)
        {
            var device = Device;
            // Any missing device gives TargetMachineNotFound here, even when another port of the
            // same net id has a device; an ADS router answers that case with TargetPortNotFound,
            // as TryRead above does.
            if (device == null) return AdsErrorCode.TargetMachineNotFound;
            return device.TryWrite(indexGroup, indexOffset, buffer, offset, length);
        }

        public object ReadAny(uint indexGroup, uint indexOffset, Type type)
        {
            int size = PrimitiveTypeConverter.MarshalSize(type);
            var buffer = new byte[size];
            Check(TryRead(indexGroup, indexOffset, buffer, 0, size, out int read), indexGroup, indexOffset);
            PrimitiveTypeConverter.Default.UnmarshalPrimitive(type, buffer, 0, read, out object value);
            return value;
        }

        public string ReadAnyString(uint indexGroup, uint indexOffset, int len, Encoding encoding)
        {
            var buffer = new byte[len * encoding.GetByteCount("a")];
            Check(TryRead(indexGroup, indexOffset, buffer, 0, buffer.Length, out int read), indexGroup, indexOffset);
            var text = encoding.GetString(buffer, 0, read);
            int end = text.IndexOf('\0');
            return end >= 0 ? text.Substring(0, end) : text;
        }

        static void Check(AdsErrorCode err, uint indexGroup, uint indexOffset)
        {
            if (err != AdsErrorCode.NoError)
                throw new AdsErrorException(string.Format("Read of 0x{0:X}/0x{1:X} failed", indexGroup, indexOffset), err);
        }
    }

    public class AdsSessions { }
}

namespace TwinCAT.Ads.Internal
{
    public class AdsDataTypeEntry
    {
        public string Name { get; set; }
        public int Size { get; set; }
    }
}

namespace TwinCAT.Ads.TypeSystem
{
    using TwinCAT.Ads.Internal;

    /// <summary>Base of the ADS data types (SubRangeType derives from it).</summary>
    public class DataType : IDataType
    {
        protected DataTypeCategory category;
        protected int size;
        protected string name;
        protected IDataTypeResolver resolver;
        protected AdsDataTypeFlags flags;
        protected Type dotnetType;

        protected DataType() { }

        protected DataType(DataTypeCategory cat, AdsDataTypeEntry entry)
        {
            category = cat;
            name = entry?.Name;
            size = entry?.Size ?? 0;
        }

        public string Name => name;
        public DataTypeCategory Category => category;
        public bool IsBitType => (flags & AdsDataTypeFlags.BitValues) != 0;
        public int BitSize => IsBitType ? size : size * 8;
        public int ByteSize => IsBitType ? (size + 7) / 8 : size;
        public int Size => size;
        public bool IsPointer => category == DataTypeCategory.Pointer;
        public bool IsReference => category == DataTypeCategory.Reference;
        public AdsDataTypeFlags Flags => flags;
        public virtual Type ManagedType => dotnetType;
    }
}
