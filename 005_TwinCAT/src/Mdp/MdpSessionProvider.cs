using System.ComponentModel.Composition;

using TwinCAT.Ads;
using TwinCAT.PlugInFramework;
using TwinCAT.SystemService;

namespace TwinCAT.Mdp
{
  // SessionProvider ist auch ein Library-PlugIn
  [Export(typeof(ISessionProvider))]
  [ExportMetadata("SessionProvider", "Mdp")]
  public class MdpSessionProvider : SessionProvider<MdpSession,string, MdpSessionSettings>
  {
    #region IProvider

    public override string Name
    {
      get { return "MDP"; }
    }

    private SystemServiceClass SystemService
    {
      get { return SingletonPlugIn<SystemServiceClass>.Instance; }
    }

    #endregion
    #region CompositeProvider

    /// <summary>
    /// Creates an MdpSession for the reachable route of the given address.
    /// </summary>
    public override MdpSession Create(string address, MdpSessionSettings settings)
    {
      // Systemdienst fragt das TargetMedium nach der verfügbaren Route
      RouteTarget route = this.SystemService.LookupReachableRoute(address);
      if (route != null)
      // Wenn die Route existiert, wird eine MdpSession mit dieser Session erstellt
      {
        return new MdpSession(route.NetId, settings);
      }
      else
      {
        throw new TargetNotRegisteredException(address);
      }
    }
    #endregion

  }

}
