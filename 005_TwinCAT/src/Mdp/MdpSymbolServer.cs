/*
 * Builds its MdpSymbolLoader in the constructor, so reading the module list and creating the
 * symbols happen when the server is constructed. After that it only exposes the loader's data
 * types and symbols.
 */
using TwinCAT.Ads;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
  public class MdpSymbolServer : ISymbolServer
  {
    private ISymbolLoader _loader;
    private ISession _session;

    public MdpSymbolServer(MdpSession session, bool dynamicObjects)
    {
      _session = session;
      _loader = new MdpSymbolLoader(session, dynamicObjects);
    }
    #region ISymbolServer Members

    public ReadOnlyDataTypeCollection DataTypes
    {
      get { return _loader == null ? null : _loader.DataTypes; }
    }

    public ReadOnlySymbolCollection Symbols
    {
      get { return _loader == null ? null : _loader.Symbols; }
    }
    #endregion
  }
}
