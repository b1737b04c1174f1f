using System.Collections.Generic;

using TwinCAT.TypeSystem;
using TwinCAT.TypeSystem.Generic;

namespace TwinCAT.Mdp
{
  /// <summary>
  /// Holds two namespaces, root and build-in, plus one path-ordered symbol collection for all
  /// module symbols.
  /// </summary>
  public class MdpSymbolProvider : IInternalSymbolProvider
  {
    private string _rootName;
    private string _buildInName;

    private NamespaceCollection _namespaces = new NamespaceCollection();
    /// <summary>
    /// PathHierarchy lets child symbols be found by their dotted path under "Modules".
    /// </summary>
    private SymbolCollection _symbols = new SymbolCollection(InstanceCollectionMode.PathHierarchy);

    public MdpSymbolProvider(string rootNamespace, string buildInNamespace)
    {
      _rootName = rootNamespace;
      _buildInName = buildInNamespace;

      // root namespace must always exist
      Namespace rootNs = new Namespace(rootNamespace);

      // build in namespace must always exist, since it is use as data type of prototype instances
      Namespace buildInNs = new Namespace(buildInNamespace);

      // Both namespaces must be added before any lookup, since RootNamespace and BuildInTypes
      // index them by name.
      _namespaces.Add(rootNs);
      _namespaces.Add(buildInNs);
    }
    #region IInternalSymbolProvider Members

    public ReadOnlyDataTypeCollection DataTypes
    {
      get { return new ReadOnlyDataTypeCollection(_namespaces.AllTypesInternal); }
    }
    /// <summary>
    /// Gets a the DataTypesInternal
    /// </summary>
    public DataTypeCollection<IDataType> DataTypesInternal
    {
      get { return _namespaces.AllTypesInternal; }
    }
    public ReadOnlyNamespaceCollection Namespaces
    {
      get { return _namespaces.AsReadOnly(); }
    }
    /// <summary>
    /// Gets the collection of namespaces.
    /// </summary>
    public NamespaceCollection<INamespace<IDataType>, IDataType> NamespacesInternal
    {
      get { return _namespaces; }
    }

    public INamespace<IDataType> RootNamespace
    {
      get { return _namespaces[_rootName]; }
    }

    public string RootNamespaceName
    {
      get { return _rootName; }
    }

    public ReadOnlySymbolCollection Symbols
    {
      get { return _symbols.AsReadOnly(); }
    }
    /// <summary>
    /// Gets a symbol collection that is internally used.
    /// </summary>
    public SymbolCollection<ISymbol> SymbolsInternal
    {
      get { return _symbols; }
    }

    #endregion
  }
}
