// Stand-in for the ADS devices behind the ADS router: an in-memory map of targets (net id, port), each a map of
// (index group, index offset) to bytes that reads return and writes change. A run fills it from a text file (Load).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;

namespace TwinCAT.Ads
{
    public partial class AdsDevice
    {
        /// <summary>Index group of the system service's route table: offsets past the last route give DeviceNoMoreHandles.</summary>
        public const uint RouteTableGroup = 803;

        static readonly Dictionary<AmsAddress, AdsDevice> _targets = new Dictionary<AmsAddress, AdsDevice>();
        readonly Dictionary<(uint Group, uint Offset), byte[]> _memory = new Dictionary<(uint, uint), byte[]>();

        public AdsDevice(AmsNetId netId, int port) { Address = new AmsAddress(netId, port); }

        public AmsAddress Address { get; }
        public AmsNetId NetId => Address.NetId;
        public int Port => (int)Address.Port;
        public string Name { get; set; }
        public object Sync { get; } = new object();

        /// <summary>Adds (or replaces) the device at netId:port.</summary>
        public static AdsDevice Add(AmsNetId netId, int port)
        {
            var device = new AdsDevice(netId, port);
            lock (_targets) _targets[device.Address] = device;
            return device;
        }

        public static AdsDevice Find(AmsNetId netId, int port)
        {
            lock (_targets) return _targets.TryGetValue(new AmsAddress(netId, port), out var d) ? d : null;
        }

        /// <summary>True when any port of the net id has a device.</summary>
        public static bool IsOnline(AmsNetId netId)
        {
            lock (_targets) return _targets.Keys.Any(a => a.NetId.Equals(netId));
        }

        public static IList<AdsDevice> All
        {
            get { lock (_targets) return _targets.Values.ToList(); }
        }

        public static void Remove(AmsNetId netId, int port)
        {
            lock (_targets) _targets.Remove(new AmsAddress(netId, port));
        }

        public static void Clear()
        {
            lock (_targets) _targets.Clear();
        }

        public void Set(uint indexGroup, uint indexOffset, byte[] data)
        {
            lock (Sync) _memory[(indexGroup, indexOffset)] = data;
        }

        public byte[] Get(uint indexGroup, uint indexOffset)
        {
            lock (Sync) return _memory.TryGetValue((indexGroup, indexOffset), out var d) ? (byte[])d.Clone() : null;
        }

        public void Delete(uint indexGroup, uint indexOffset)
        {
            lock (Sync) _memory.Remove((indexGroup, indexOffset));
        }

        /// <summary>Copies up to length bytes of the entry into buffer.</summary>
        public AdsErrorCode TryRead(uint indexGroup, uint indexOffset, byte[] buffer, int offset, int length, out int readBytes)
        {
            readBytes = 0;
            lock (Sync)
            {
                if (!_memory.TryGetValue((indexGroup, indexOffset), out var data))
                    return MissingEntryError(indexGroup);
                readBytes = Math.Min(length, data.Length);
                Buffer.BlockCopy(data, 0, buffer, offset, readBytes);
            }
            return AdsErrorCode.NoError;
        }

        /// <summary>Writes length bytes at the start of the entry (a new entry takes them as they are).</summary>
        public AdsErrorCode TryWrite(uint indexGroup, uint indexOffset, byte[] buffer, int offset, int length)
        {
            lock (Sync)
            {
                if (!_memory.TryGetValue((indexGroup, indexOffset), out var data))
                    _memory[(indexGroup, indexOffset)] = data = new byte[length];
                if (length > data.Length) return AdsErrorCode.DeviceInvalidSize;
                Buffer.BlockCopy(buffer, offset, data, 0, length);
            }
            OnWritten(indexGroup, indexOffset);
            return AdsErrorCode.NoError;
        }

        partial void OnWritten(uint indexGroup, uint indexOffset);

        partial void OnSymbol(string name, uint indexGroup, uint indexOffset);

        AdsErrorCode MissingEntryError(uint indexGroup)
        {
            if (indexGroup == RouteTableGroup) return AdsErrorCode.DeviceNoMoreHandles;
            return _memory.Keys.Any(k => k.Group == indexGroup) ? AdsErrorCode.DeviceInvalidOffset : AdsErrorCode.DeviceInvalidGroup;
        }

        /// <summary>
        /// Fills devices from a text file. Lines: "target NETID PORT [NAME]" starts a device; then
        /// "GROUP OFFSET KIND VALUE" entries, GROUP/OFFSET decimal or 0x hex, KIND one of
        /// u8 u16 u32 u64 i8 i16 i32 i64 f32 f64 (a number), hex (bytes), str or str:LEN (ANSI text, rest of the line,
        /// NUL padded to LEN). "symbol NAME GROUP OFFSET KIND VALUE" is an entry with a variable name. "#" starts a comment.
        /// </summary>
        public static IList<AdsDevice> Load(string path)
        {
            var loaded = new List<AdsDevice>();
            AdsDevice device = null;
            int lineNo = 0;
            foreach (var raw in File.ReadAllLines(path))
            {
                lineNo++;
                var line = raw.Trim();
                if (line.Length == 0 || line.StartsWith("#")) continue;
                var parts = line.Split(new[] { ' ', '\t' }, 4, StringSplitOptions.RemoveEmptyEntries);
                try
                {
                    if (parts[0] == "target")
                    {
                        device = Add(new AmsNetId(parts[1]), (int)ParseNumber(parts[2]));
                        if (parts.Length > 3) device.Name = parts[3];
                        loaded.Add(device);
                        continue;
                    }
                    if (parts[0] == "symbol")
                    {
                        if (device == null) throw new FormatException("no target line before the symbol");
                        var s = line.Split(new[] { ' ', '\t' }, 6, StringSplitOptions.RemoveEmptyEntries);
                        uint g = (uint)ParseNumber(s[2]), o = (uint)ParseNumber(s[3]);
                        device.Set(g, o, Encode(s[4], s.Length > 5 ? s[5] : ""));
                        device.OnSymbol(s[1], g, o);
                        continue;
                    }
                    if (device == null) throw new FormatException("no target line before the entry");
                    device.Set((uint)ParseNumber(parts[0]), (uint)ParseNumber(parts[1]), Encode(parts[2], parts.Length > 3 ? parts[3] : ""));
                }
                catch (Exception ex) when (ex is FormatException || ex is IndexOutOfRangeException || ex is OverflowException || ex is ArgumentException)
                {
                    throw new FormatException(path + "(" + lineNo + "): " + ex.Message, ex);
                }
            }
            return loaded;
        }

        static long ParseNumber(string s) => s.StartsWith("0x", StringComparison.OrdinalIgnoreCase)
            ? long.Parse(s.Substring(2), NumberStyles.HexNumber, CultureInfo.InvariantCulture)
            : long.Parse(s, CultureInfo.InvariantCulture);

        static byte[] Encode(string kind, string value)
        {
            if (kind == "hex")
            {
                var hex = value.Replace(" ", "");
                return Enumerable.Range(0, hex.Length / 2).Select(i => Convert.ToByte(hex.Substring(2 * i, 2), 16)).ToArray();
            }
            if (kind == "str" || kind.StartsWith("str:"))
            {
                var text = Encoding.Default.GetBytes(value);
                var length = kind == "str" ? text.Length + 1 : int.Parse(kind.Substring(4), CultureInfo.InvariantCulture);
                var bytes = new byte[length];
                Buffer.BlockCopy(text, 0, bytes, 0, Math.Min(text.Length, length));
                return bytes;
            }
            switch (kind)
            {
                case "u8": return new[] { (byte)ParseNumber(value) };
                case "i8": return new[] { (byte)(sbyte)ParseNumber(value) };
                case "u16": return BitConverter.GetBytes((ushort)ParseNumber(value));
                case "i16": return BitConverter.GetBytes((short)ParseNumber(value));
                case "u32": return BitConverter.GetBytes((uint)ParseNumber(value));
                case "i32": return BitConverter.GetBytes((int)ParseNumber(value));
                case "u64": return BitConverter.GetBytes((ulong)ParseNumber(value));
                case "i64": return BitConverter.GetBytes(ParseNumber(value));
                case "f32": return BitConverter.GetBytes(float.Parse(value, CultureInfo.InvariantCulture));
                case "f64": return BitConverter.GetBytes(double.Parse(value, CultureInfo.InvariantCulture));
            }
            throw new FormatException("unknown kind " + kind);
        }
    }
}
