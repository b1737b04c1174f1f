// Stand-in for the S7.Net library's enums (Siemens S7 PLC access): CPU families, memory areas and error codes.
namespace S7.Net
{
  /// <summary>CPU family of the PLC; IOB-WIN parses these names from its configuration.</summary>
  public enum CpuType
  {
    S7200 = 0,
    S7300 = 10,
    S7400 = 20,
    S71200 = 30,
    S71500 = 40
  }

  /// <summary>Memory area of a read; the in-memory PLC holds data blocks only.</summary>
  public enum DataType
  {
    DataBlock = 132
  }

  /// <summary>Result of the last operation, kept in Plc.LastErrorCode.</summary>
  public enum ErrorCode
  {
    NoError = 0,
    ConnectionError = 1,
    ReadData = 2
  }
}
