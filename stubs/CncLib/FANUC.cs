// Stand-in for the FANUC controller class (CncLib.CNC.FANUC) of the FANUC CNC wrapper library, which is not to be had:
// an in-memory FANUC CNC. It opens no connection and sends no traffic; Connect accepts only a loopback address.
// PMC areas G, X, Y, R and D are byte arrays that F_RW_Byte/Word/DWord read and write (Word and DWord little-endian),
// parameters are integers for F_RW_Param_Integer, and the program name, system info and dynamic data are values too.
//
// Initial content: the file named by the environment variable CNCLIB_STATE, else "CncLib.state" beside CncLib.dll.
// The file is read again whenever it changes (last write time or length): its entries overwrite those addresses, the
// rest keeps what the program wrote. No file means an all-zero CNC. Format, one KEY=VALUE a line, '#' or ';' comments:
//   G43=3                 PMC bytes: area letter G X Y R D, byte index; a list fills the following bytes: X0=5,0,255
//   D2000.D=1234          16-bit value at that byte (.W too; .DW: 32-bit; .B or none: bytes, as above), little-endian;
//                         numbers are decimal, 0x.. hex or 0b.. binary
//   PAR6711=42            integer parameter
//   PRG=O1234             main program name
//   SYS.CNC_TYPE=31       also SYS.MT_TYPE, SYS.SERIES, SYS.VERSION, SYS.AXES (fixed-width text, space-padded)
//                         and SYS.MAX_AXIS (number)
//   DYN.ACTF=1200         also DYN.ACTS (numbers) and DYN.ABS=100,200,300 (absolute axis positions)
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;

namespace CncLib.CNC
{
    public class FANUC : CNC
    {
        /// <summary>PMC areas: G (to the PMC), Y (machine outputs), X (machine inputs), R (internal relays), D (data table)</summary>
        public enum MemType { MT_G, MT_MACHINE_OUTPUT, MT_MACHINE_INPUT, MT_SPINDLE_MEM, MT_DISPLAY_MEM }

        /// <summary>Bytes held per PMC area</summary>
        public const int AreaSize = 65536;

        private readonly object sync = new object();
        private readonly Dictionary<MemType, byte[]> areas = new Dictionary<MemType, byte[]>();
        private readonly Dictionary<int, int> parameters = new Dictionary<int, int>();
        private readonly Dictionary<string, string> sysText = new Dictionary<string, string>();
        private string prgName = "";
        private short maxAxis;
        private int actf, acts;
        private int[] absPos = new int[0];
        private DateTime loadedTime = DateTime.MinValue;
        private long loadedLength = -1;

        public bool Connected { get; private set; }

        /// <summary>Initial-content file in use</summary>
        public string StateFile { get; private set; }

        public FANUC(string ip, string port)
        {
            IpAddress = ip;
            Port = port;
            foreach (MemType t in Enum.GetValues(typeof(MemType)))
                areas[t] = new byte[AreaSize];
            StateFile = Environment.GetEnvironmentVariable("CNCLIB_STATE");
            if (string.IsNullOrEmpty(StateFile))
                StateFile = Path.Combine(Path.GetDirectoryName(typeof(FANUC).Assembly.Location), "CncLib.state");
            Reload();
        }

        public void Connect(ref string status)
        {
            IPAddress addr;
            if (!IPAddress.TryParse(IpAddress ?? "", out addr) || !IPAddress.IsLoopback(addr))
            {
                Connected = false;
                status = $"FANUC {IpAddress}:{Port} refused: the in-memory CNC answers on 127.0.0.1 only";
                throw new InvalidOperationException(status);
            }
            Reload();
            Connected = true;
            status = $"FANUC {IpAddress}:{Port} connected (state file {StateFile})";
        }

        public void Disconnect(ref string status)
        {
            Connected = false;
            status = $"FANUC {IpAddress}:{Port} disconnected";
        }

        public bool F_RW_Byte(bool write, MemType type, int index, ref byte value)
        {
            byte[] one = { value };
            bool ok = F_RW_Byte(write, type, index, ref one);
            value = one[0];
            return ok;
        }

        public bool F_RW_Byte(bool write, MemType type, int index, ref byte[] value)
        {
            lock (sync)
            {
                if (!Ready() || value == null || index < 0 || index + value.Length > AreaSize)
                    return false;
                if (write)
                    Array.Copy(value, 0, areas[type], index, value.Length);
                else
                    Array.Copy(areas[type], index, value, 0, value.Length);
                return true;
            }
        }

        public bool F_RW_Word(bool write, MemType type, int index, ref ushort value)
        {
            byte[] b = BitConverter.GetBytes(value);
            bool ok = RwLittleEndian(write, type, index, b);
            value = BitConverter.ToUInt16(b, 0);
            return ok;
        }

        public bool F_RW_DWord(bool write, MemType type, int index, ref uint value)
        {
            byte[] b = BitConverter.GetBytes(value);
            bool ok = RwLittleEndian(write, type, index, b);
            value = BitConverter.ToUInt32(b, 0);
            return ok;
        }

        /// <summary>
        /// Reads or writes the integer parameter paramNo; a parameter never written reads 0. The callers pass 3 as kind;
        /// the in-memory CNC keeps one integer per parameter number whatever kind says.
        /// </summary>
        public bool F_RW_Param_Integer(bool write, int paramNo, int kind, ref object value)
        {
            lock (sync)
            {
                if (!Ready())
                    return false;
                if (write)
                {
                    parameters[paramNo] = Convert.ToInt32(value, CultureInfo.InvariantCulture);
                    return true;
                }
                int v;
                parameters.TryGetValue(paramNo, out v);
                value = v;
                return true;
            }
        }

        /// <summary>Main program name, '\0'-padded to 32 characters</summary>
        public char[] getPrgNameMain()
        {
            lock (sync)
            {
                Check();
                char[] name = new char[Math.Max(32, prgName.Length)];
                prgName.CopyTo(0, name, 0, prgName.Length);
                return name;
            }
        }

        public Focas1.ODBSYS getSysInfo()
        {
            lock (sync)
            {
                Check();
                return new Focas1.ODBSYS
                {
                    cnc_type = Chars("CNC_TYPE", 2),
                    mt_type = Chars("MT_TYPE", 2),
                    series = Chars("SERIES", 4),
                    version = Chars("VERSION", 4),
                    axes = Chars("AXES", 2),
                    max_axis = maxAxis,
                };
            }
        }

        public Focas1.ODBDY2_1 getAllDynData()
        {
            lock (sync)
            {
                Check();
                Focas1.ODBDY2_1 d = new Focas1.ODBDY2_1 { actf = actf, acts = acts };
                d.pos.absolute = (int[])absPos.Clone();
                return d;
            }
        }

        private bool RwLittleEndian(bool write, MemType type, int index, byte[] b)
        {
            if (!BitConverter.IsLittleEndian) Array.Reverse(b);
            bool ok = F_RW_Byte(write, type, index, ref b);
            if (!BitConverter.IsLittleEndian) Array.Reverse(b);
            return ok;
        }

        private void Check()
        {
            if (!Ready())
                throw new InvalidOperationException($"FANUC {IpAddress}:{Port} not connected");
        }

        private bool Ready()
        {
            if (Connected)
                Reload();
            return Connected;
        }

        private char[] Chars(string key, int len)
        {
            string s;
            sysText.TryGetValue(key, out s);
            return (s ?? "").PadRight(len).Substring(0, len).ToCharArray();
        }

        /// <summary>Applies the state file when it is new or changed since the last load</summary>
        private void Reload()
        {
            lock (sync)
            {
                FileInfo fi = new FileInfo(StateFile);
                if (!fi.Exists || (fi.LastWriteTimeUtc == loadedTime && fi.Length == loadedLength))
                    return;
                loadedTime = fi.LastWriteTimeUtc;
                loadedLength = fi.Length;
                foreach (string raw in File.ReadAllLines(StateFile))
                {
                    string line = raw.Split('#', ';')[0].Trim();
                    int eq = line.IndexOf('=');
                    if (eq < 1)
                        continue;
                    Apply(line.Substring(0, eq).Trim().ToUpperInvariant(), line.Substring(eq + 1).Trim());
                }
            }
        }

        private void Apply(string key, string val)
        {
            if (key == "PRG")
                prgName = val;
            else if (key == "SYS.MAX_AXIS")
                maxAxis = (short)Num(val);
            else if (key.StartsWith("SYS."))
                sysText[key.Substring(4)] = val;
            else if (key == "DYN.ACTF")
                actf = (int)Num(val);
            else if (key == "DYN.ACTS")
                acts = (int)Num(val);
            else if (key == "DYN.ABS")
                absPos = Array.ConvertAll(val.Split(','), v => (int)Num(v));
            else if (key.StartsWith("PAR"))
                parameters[int.Parse(key.Substring(3))] = (int)Num(val);
            else
            {
                string[] addr = key.Split('.');
                MemType type = Area(addr[0][0]);
                int index = int.Parse(addr[0].Substring(1));
                string width = addr.Length > 1 ? addr[1] : "B";
                byte[] bytes;
                if (width == "D" || width == "W")
                    bytes = BitConverter.GetBytes((ushort)Num(val));
                else if (width == "DW")
                    bytes = BitConverter.GetBytes((uint)Num(val));
                else
                    bytes = Array.ConvertAll(val.Split(','), v => (byte)Num(v));
                if (width != "B" && !BitConverter.IsLittleEndian) Array.Reverse(bytes);
                Array.Copy(bytes, 0, areas[type], index, bytes.Length);
            }
        }

        private static MemType Area(char letter)
        {
            switch (letter)
            {
                case 'G': return MemType.MT_G;
                case 'X': return MemType.MT_MACHINE_INPUT;
                case 'Y': return MemType.MT_MACHINE_OUTPUT;
                case 'R': return MemType.MT_SPINDLE_MEM;
                case 'D': return MemType.MT_DISPLAY_MEM;
                default: throw new FormatException($"CncLib state: unknown PMC area '{letter}'");
            }
        }

        private static long Num(string s)
        {
            s = s.Trim().ToLowerInvariant();
            if (s.StartsWith("0x")) return Convert.ToInt64(s.Substring(2), 16);
            if (s.StartsWith("0b")) return Convert.ToInt64(s.Substring(2), 2);
            return long.Parse(s, CultureInfo.InvariantCulture);
        }
    }
}
