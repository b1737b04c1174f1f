/*
 * Adds nothing to Binder: the constructor passes its provider, factory and virtual-instance flag
 * straight to the base class.
 */
using TwinCAT.Ads;
using TwinCAT.Ads.TypeSystem;
using TwinCAT.PlugInFramework;
using TwinCAT.TypeSystem;
using TwinCAT.TypeSystem.Generic;

namespace TwinCAT.Mdp
{
  public class MdpBinder : Binder
  {
    public MdpBinder(IInternalSymbolProvider provider, ISymbolFactory factory, bool useVirtualInstances)
      : base(provider, factory, useVirtualInstances)
    {
    }
  }
}
