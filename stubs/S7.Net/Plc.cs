// Stand-in for the S7.Net library's Plc class (a Siemens S7 PLC reached over the network): an in-memory S7 PLC.
//
// Its data blocks come from a text file, re-read whenever its content changes, so a run sets and changes them:
//   path: the environment variable S7NET_PLC_FILE, else S7Plc.txt beside this assembly.
//   format: one line per value, '#' starts a comment, blank lines are skipped:
//     DB<n>.<byte> HEX <hh> [<hh> ...]   raw bytes from that offset
//     DB<n>.<byte> B|W|DW <v> [<v> ...]   decimal values, 1, 2 or 4 bytes each, big-endian as on an S7
//     DB<n> SIZE <bytes>                  block length (else the end of its last value); unset bytes are 0
//   example: DB700.0 HEX 1B   /   DB700.19 B 100 80 1   /   DB700.28 DW 42
// The PLC answers only at 127.0.0.1: Open fails for any other address and nothing is ever sent on the network.
// Without a readable file the PLC is not available.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;

namespace S7.Net
{
  public class Plc
  {
    /// <summary>Environment variable naming the data block file.</summary>
    public const string DataFileEnv = "S7NET_PLC_FILE";

    private static readonly object fileLock = new object();
    private static string loadedPath;
    private static string loadedText;
    private static Dictionary<int, byte[]> dataBlocks = new Dictionary<int, byte[]>();

    public string IP { get; private set; }

    public bool IsConnected { get; private set; }
    public ErrorCode LastErrorCode { get; private set; }
    public string LastErrorString { get; private set; }

    public Plc(CpuType cpu, string ip, short rack, short slot)
    {
      IP = ip;
      LastErrorString = "";
    }

    /// <summary>True when the PLC answers: its address is 127.0.0.1 and its data block file can be read.</summary>
    public bool IsAvailable
    {
      get { return isLocal() && loadBlocks() != null; }
    }

    /// <summary>Connects to the PLC; on failure IsConnected stays false and the error is kept.</summary>
    public ErrorCode Open()
    {
      if (!IsAvailable)
      {
        IsConnected = false;
        return setError(ErrorCode.ConnectionError, string.Format("PLC at {0} not reachable", IP));
      }
      IsConnected = true;
      return ErrorCode.NoError;
    }

    public void Close()
    {
      IsConnected = false;
    }

    public void ClearLastError()
    {
      LastErrorCode = ErrorCode.NoError;
      LastErrorString = "";
    }

    /// <summary>Reads count bytes of data block db from startByteAdr; on error returns an empty array and keeps the error.</summary>
    public byte[] ReadBytes(DataType dataType, int db, int startByteAdr, int count)
    {
      Dictionary<int, byte[]> blocks = IsConnected ? loadBlocks() : null;
      if (blocks == null)
      {
        IsConnected = false;
        setError(ErrorCode.ConnectionError, "not connected");
        return new byte[0];
      }
      byte[] block;
      if (dataType != DataType.DataBlock || !blocks.TryGetValue(db, out block) || startByteAdr < 0 || count < 0 || startByteAdr + count > block.Length)
      {
        setError(ErrorCode.ReadData, string.Format("DB{0}: bytes {1}..{2} not present", db, startByteAdr, startByteAdr + count - 1));
        return new byte[0];
      }
      byte[] answ = new byte[count];
      Array.Copy(block, startByteAdr, answ, 0, count);
      return answ;
    }

    private ErrorCode setError(ErrorCode code, string text)
    {
      LastErrorCode = code;
      LastErrorString = text;
      return code;
    }

    private bool isLocal()
    {
      IPAddress addr;
      return IPAddress.TryParse(IP ?? "", out addr) && addr.Equals(IPAddress.Loopback);
    }

    /// <summary>Path of the data block file (see the top of this file).</summary>
    public static string DataFilePath
    {
      get
      {
        string path = Environment.GetEnvironmentVariable(DataFileEnv);
        if (string.IsNullOrEmpty(path))
        {
          path = Path.Combine(Path.GetDirectoryName(typeof(Plc).Assembly.Location), "S7Plc.txt");
        }
        return path;
      }
    }

    /// <summary>The data blocks of the current file, re-read when it changed; null when it can't be read.</summary>
    private static Dictionary<int, byte[]> loadBlocks()
    {
      lock (fileLock)
      {
        string path = DataFilePath;
        if (!File.Exists(path))
        {
          return null;
        }
        try
        {
          string text = File.ReadAllText(path);
          if (path != loadedPath || text != loadedText)
          {
            dataBlocks = parse(text.Split('\n'));
            loadedPath = path;
            loadedText = text;
          }
        }
        catch (Exception exc)
        {
          if (exc is IOException || exc is FormatException || exc is OverflowException || exc is UnauthorizedAccessException)
          {
            return null;
          }
          throw;
        }
        return dataBlocks;
      }
    }

    private static Dictionary<int, byte[]> parse(string[] lines)
    {
      Dictionary<int, List<byte>> blocks = new Dictionary<int, List<byte>>();
      foreach (string raw in lines)
      {
        string line = raw.Split('#')[0].Trim();
        if (line == "")
        {
          continue;
        }
        string[] parts = line.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
        string[] addr = parts[0].ToUpperInvariant().Split('.');
        if (parts.Length < 3 || !addr[0].StartsWith("DB") || addr.Length > 2)
        {
          throw new FormatException("bad line: " + raw);
        }
        int db = int.Parse(addr[0].Substring(2), CultureInfo.InvariantCulture);
        List<byte> block;
        if (!blocks.TryGetValue(db, out block))
        {
          block = new List<byte>();
          blocks[db] = block;
        }
        string kind = parts[1].ToUpperInvariant();
        if (kind == "SIZE" && addr.Length == 1)
        {
          setBytes(block, int.Parse(parts[2], CultureInfo.InvariantCulture), new byte[0]);
          continue;
        }
        int pos = int.Parse(addr[addr.Length - 1], CultureInfo.InvariantCulture);
        for (int i = 2; i < parts.Length; i++)
        {
          byte[] val;
          switch (kind)
          {
            case "HEX": val = new[] { byte.Parse(parts[i], NumberStyles.HexNumber, CultureInfo.InvariantCulture) }; break;
            case "B": val = new[] { byte.Parse(parts[i], CultureInfo.InvariantCulture) }; break;
            case "W": val = BitConverter.GetBytes(ushort.Parse(parts[i], CultureInfo.InvariantCulture)); break;
            case "DW": val = BitConverter.GetBytes(uint.Parse(parts[i], CultureInfo.InvariantCulture)); break;
            default: throw new FormatException("bad kind: " + raw);
          }
          if (val.Length > 1 && BitConverter.IsLittleEndian)
          {
            Array.Reverse(val);
          }
          setBytes(block, pos, val);
          pos += val.Length;
        }
      }
      Dictionary<int, byte[]> answ = new Dictionary<int, byte[]>();
      foreach (KeyValuePair<int, List<byte>> kv in blocks)
      {
        answ[kv.Key] = kv.Value.ToArray();
      }
      return answ;
    }

    /// <summary>Writes val at pos, growing the block to at least pos + val.Length bytes.</summary>
    private static void setBytes(List<byte> block, int pos, byte[] val)
    {
      while (block.Count < pos + val.Length)
      {
        block.Add(0);
      }
      for (int i = 0; i < val.Length; i++)
      {
        block[pos + i] = val[i];
      }
    }
  }
}
