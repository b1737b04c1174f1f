// Stand-in for the S7.Net library's bit helper (Siemens S7 PLC access).
namespace S7.Net
{
  public static class Conversion
  {
    /// <summary>True when bit bitPosition (0 = least significant) of data is set.</summary>
    public static bool SelectBit(this byte data, int bitPosition)
    {
      return ((data >> bitPosition) & 1) == 1;
    }
  }
}
