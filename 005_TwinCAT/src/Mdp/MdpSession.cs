/*
 * Always addresses the SystemService AMS port on the given NetId and passes the default
 * SessionSettings to the base class. It keeps its own MdpSessionSettings, whose DynamicSymbols
 * flag picks the kind of symbol server it creates.
 */
using TwinCAT.Ads;
using TwinCAT.ValueAccess;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
  public class MdpSession : AdsSession
  {
    private MdpSessionSettings _settings = MdpSessionSettings.Default;

    /// <summary>
    /// Initializes a new MdpSession instance.
    /// </summary> 
    public MdpSession(AmsNetId netId, MdpSessionSettings settings)
      : base(new AmsAddress(netId, AmsPort.SystemService), SessionSettings.Default)
    {
      // A null settings argument keeps MdpSessionSettings.Default, which turns dynamic symbols on.
      if (settings != null)
      {
        _settings = settings;
      }
    }

    #region AdsSession

    protected override ISymbolServer OnCreateSymbolServer()
    {
      if (_settings.DynamicSymbols)
      {
        return new MdpSymbolServer(this, true);
      }
      else
      {
        return new MdpSymbolServer(this, false);
      }
    }

    #endregion
  }
}
