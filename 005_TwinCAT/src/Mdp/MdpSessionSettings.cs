/*
 * Holds one read-only option, whether dynamic symbols are used. Default returns a new instance on
 * each call, with the option set to true.
 */
namespace TwinCAT.Mdp
{
  public class MdpSessionSettings : ISessionSettings
  {
    private bool _dynamicSymbols;

    public static MdpSessionSettings Default
    {
      get
      {
        return new MdpSessionSettings(true);
      }
    }

    public MdpSessionSettings(bool dyn)
    {
      _dynamicSymbols = dyn;
    }

    public bool DynamicSymbols
    {
      get
      {
        return _dynamicSymbols;
      }
    }
  }
}
