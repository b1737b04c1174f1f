/*
 * Keeps the parent link, the factory services and a lazily built child collection for one node of
 * a symbol tree. Derived types override OnCreateSubSymbols to supply children, and SubSymbols
 * wraps whatever they return in a read-only collection. ValueAccessor forwards to the services
 * given at construction, and SetParent can replace the parent afterwards.
 */
using TwinCAT.TypeSystem;
using TwinCAT.ValueAccess;

namespace TwinCAT.Mdp
{
    /// <summary>
    /// A symbol of the MDP tree; base of the string, struct and array instances. Its sub-symbols
    /// are created once, on first access, by OnCreateSubSymbols.
    /// </summary>
    public class MdpSymbol : MdpInstance, IHierarchicalSymbol
    {
        private ISymbol _parent;
        private ISymbolFactoryServices _factoryServices;
        private ReadOnlySymbolCollection _subSymbols;

        public MdpSymbol(string name, string path, IDataType type, ISymbol parent, ISymbolFactoryServices services)
            : base(name, path, type)
        {
            _parent = parent;
            _factoryServices = services;
        }

        public MdpSymbol(string name, string path, string typeName, ISymbol parent, ISymbolFactoryServices services)
            : base(name, path, typeName)
        {
            _parent = parent;
            _factoryServices = services;
        }

        public ISymbol Parent
        {
            get { return _parent; }
        }

        /// <summary>
        /// Primitives and strings hold a value of their own.
        /// </summary>
        public bool IsPrimitiveType
        {
            get { return this.Category == DataTypeCategory.Primitive || this.Category == DataTypeCategory.String; }
        }

        public virtual bool HasValue
        {
            get { return true; }
        }

        public ReadOnlySymbolCollection SubSymbols
        {
            get
            {
                // Once the wrapper is cached, every later read returns it, so children are never
                // rebuilt for this instance.
                if (_subSymbols == null)
                {
                    // A null from an override becomes an empty collection, so SubSymbols never
                    // returns null.
                    ISymbolCollection symbols = OnCreateSubSymbols(this) ?? new SymbolCollection();
                    _subSymbols = new ReadOnlySymbolCollection(symbols);
                }
                return _subSymbols;
            }
        }

        protected virtual ISymbolCollection OnCreateSubSymbols(ISymbol parentSymbol)
        {
            // A symbol without its own override reports an empty child collection in Names mode.
            return new SymbolCollection(InstanceCollectionMode.Names);
        }

        protected ISymbolFactoryServices FactoryServices
        {
            get { return _factoryServices; }
        }

        public IAccessorValue ValueAccessor
        {
            // Reads through the services passed to the constructor, so it needs them to be
            // non-null.
            get { return _factoryServices.ValueAccessor; }
        }

        public void SetParent(ISymbol parent)
        {
            // Only the stored reference changes; the path given to the base constructor is not
            // rebuilt here.
            _parent = parent;
        }
    }
}
