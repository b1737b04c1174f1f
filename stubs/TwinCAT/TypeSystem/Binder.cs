// Stand-in for the vendor library's binder, symbol factory base, dynamic symbols and symbol iterator used by 005_TwinCAT.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using TwinCAT.TypeSystem.Generic;
using TwinCAT.ValueAccess;

namespace TwinCAT.TypeSystem
{
    /// <summary>Creates the virtual struct instances the binder puts above dotted symbol paths.</summary>
    internal interface IVirtualStructFactory
    {
        ISymbol CreateVirtualStruct(string instanceName, string instancePath, ISymbol parent);
    }

    /// <summary>Registers types in the provider's build-in namespace and hangs symbols into the provider's tree.</summary>
    public class Binder : IBinder
    {
        readonly IInternalSymbolProvider _provider;
        readonly ISymbolFactory _factory;
        readonly bool _useVirtualInstances;

        public Binder(IInternalSymbolProvider provider, ISymbolFactory factory, bool useVirtualInstances)
        {
            _provider = provider;
            _factory = factory;
            _useVirtualInstances = useVirtualInstances;
        }

        /// <summary>Adds the types to the first namespace after the root namespace (the build-in one) and binds them.</summary>
        public void RegisterTypes(DataTypeCollection types)
        {
            var target = _provider.Namespaces.FirstOrDefault(n => n != _provider.RootNamespace) ?? _provider.RootNamespace;
            var list = ((Namespace)target).DataTypesInternal;
            foreach (var type in types)
            {
                list.Add(type);
                (type as IBindable)?.Bind(this);
            }
        }

        /// <summary>
        /// Binds the symbol and places it by its path: "A.B.c" goes below virtual struct instances A and A.B
        /// (created once), a path without dots goes to the top level.
        /// </summary>
        public void Bind(IHierarchicalSymbol symbol)
        {
            (Unwrap(symbol) as IBindable)?.Bind(this);
            var names = symbol.InstancePath.Split('.');
            if (!_useVirtualInstances || names.Length == 1)
            {
                _provider.SymbolsInternal.Add(symbol);
                return;
            }

            ISymbol parent = null;
            for (int i = 0; i < names.Length - 1; i++)
            {
                var path = string.Join(".", names, 0, i + 1);
                IEnumerable<ISymbol> level = parent == null ? (IEnumerable<ISymbol>)_provider.SymbolsInternal : parent.SubSymbols;
                var next = level.FirstOrDefault(s => s.InstancePath == path);
                if (next == null)
                {
                    next = ((IVirtualStructFactory)_factory).CreateVirtualStruct(names[i], path, parent);
                    (Unwrap(next) as IBindable)?.Bind(this);
                    if (parent == null) _provider.SymbolsInternal.Add(next);
                    else AddMember(parent, next);
                }
                parent = next;
            }
            symbol.SetParent(parent);
            AddMember(parent, symbol);
        }

        static void AddMember(ISymbol parent, ISymbol member)
        {
            var virtualStruct = (IVirtualStructInstance)Unwrap(parent);
            virtualStruct.AddMember(member, virtualStruct);
        }

        static ISymbol Unwrap(ISymbol symbol) => symbol is DynamicSymbol d ? d.Unwrap() : symbol;

        public bool TryResolveType(string name, out IDataType type)
        {
            type = null;
            foreach (var ns in _provider.Namespaces)
                if (ns.DataTypes.FirstOrDefault(t => t.Name == name) is IDataType found) { type = found; return true; }
            return false;
        }
    }

    public class SymbolFactoryServices : ISymbolFactoryServices
    {
        public SymbolFactoryServices(IBinder binder, ISymbolFactory factory, IAccessorValue accessor, ISession session)
        {
            Binder = binder;
            SymbolFactory = factory;
            ValueAccessor = accessor;
            Session = session;
        }

        public IBinder Binder { get; }
        public ISymbolFactory SymbolFactory { get; }
        public IAccessorValue ValueAccessor { get; }
        public ISession Session { get; }
    }

    /// <summary>Creates symbols by the category of their resolved data type through the derived factory's hooks.</summary>
    public abstract class SymbolFactoryBase : ISymbolFactory, IVirtualStructFactory
    {
        protected ISymbolFactoryServices services;
        /// <summary>
        /// The flag is stored but never read in this stub, so array elements are built the same way
        /// whatever it says; in the library it decides whether array element instances are cached.
        /// </summary>
        readonly bool _nonCachedArrayElements;

        protected SymbolFactoryBase(bool nonCachedArrayElements) { _nonCachedArrayElements = nonCachedArrayElements; }

        protected string CombinePath(IField member, ISymbol parent) => parent == null ? member.InstanceName : parent.InstancePath + "." + member.InstanceName;

        public void Initialize(ISymbolFactoryServices services) { this.services = services; }

        /// <summary>Resolves the entry's type name; an unresolved type gives a struct instance without type.</summary>
        public ISymbol CreateInstance(ISymbolInfo entry, ISymbol parent)
        {
            services.Binder.TryResolveType(entry.TypeName, out IDataType type);
            switch (type?.Category ?? DataTypeCategory.Struct)
            {
                case DataTypeCategory.Primitive: return OnCreatePrimitive(entry, type, parent);
                case DataTypeCategory.String: return OnCreateString(entry, (IStringType)type, parent);
                case DataTypeCategory.Array: return OnCreateArrayInstance(entry, (IArrayType)type, parent);
                case DataTypeCategory.Pointer: return (ISymbol)OnCreatePointerInstance(entry, (IPointerType)type, parent);
                case DataTypeCategory.Reference: return (ISymbol)OnCreateReferenceInstance(entry, (IReferenceType)type, parent);
                case DataTypeCategory.Alias: return (ISymbol)OnCreateAlias(entry, (IAliasType)type, parent);
                case DataTypeCategory.Union: return (ISymbol)OnCreateUnion(entry, (IUnionType)type, parent);
                case DataTypeCategory.Struct: return (ISymbol)OnCreateStruct(entry, (IStructType)type, parent);
                default: return OnCreatePrimitive(entry, type, parent);
            }
        }

        public ISymbolCollection CreateFieldInstances(ISymbol parent, IStructType type)
        {
            var symbols = new SymbolCollection(InstanceCollectionMode.Names);
            foreach (var member in type.Members)
            {
                var symbol = OnCreateFieldInstance(member, parent);
                if (symbol != null) symbols.Add(symbol);
            }
            return symbols;
        }

        /// <summary>One element per index of the type's dimensions, last index running fastest.</summary>
        public ISymbolCollection CreateArrayElementInstances(ISymbol parent, IArrayType type)
        {
            var symbols = new SymbolCollection(InstanceCollectionMode.Names);
            var dims = type.Dimensions;
            if (dims.Count == 0) return symbols;
            var index = dims.Select(d => d.LowerBound).ToArray();
            for (int n = 0; n < dims.ElementCount; n++)
            {
                symbols.Add(OnCreateArrayElement((int[])index.Clone(), parent, type));
                for (int d = dims.Count - 1; d >= 0; d--)
                {
                    if (++index[d] < dims[d].LowerBound + dims[d].ElementCount) break;
                    index[d] = dims[d].LowerBound;
                }
            }
            return symbols;
        }

        ISymbol IVirtualStructFactory.CreateVirtualStruct(string instanceName, string instancePath, ISymbol parent)
            => OnCreateVirtualStruct(instanceName, instancePath, parent);

        protected abstract ISymbol OnCreateArrayElement(int[] currentIndex, ISymbol parent, IArrayType arrayType);
        protected abstract IArrayInstance OnCreateArrayInstance(ISymbolInfo entry, IArrayType type, ISymbol parent);
        protected abstract ISymbol OnCreateFieldInstance(IField member, ISymbol parent);
        protected abstract IPointerInstance OnCreatePointerInstance(ISymbolInfo entry, IPointerType type, ISymbol parent);
        protected abstract ISymbol OnCreateString(ISymbolInfo entry, IStringType type, ISymbol parent);
        protected abstract ISymbol OnCreatePrimitive(ISymbolInfo entry, IDataType type, ISymbol parent);
        protected abstract ISymbol OnCreateReference(IPointerType type, ISymbol parent);
        protected abstract IReferenceInstance OnCreateReferenceInstance(ISymbolInfo entry, IReferenceType type, ISymbol parent);
        protected abstract IAliasInstance OnCreateAlias(ISymbolInfo entry, IAliasType type, ISymbol parent);
        protected abstract IStructInstance OnCreateStruct(ISymbolInfo entry, IStructType type, ISymbol parent);
        protected abstract IUnionInstance OnCreateUnion(ISymbolInfo entry, IUnionType type, ISymbol parent);
        protected abstract ISymbol OnCreateVirtualStruct(string instanceName, string instancePath, ISymbol parent);
    }

    /// <summary>Wraps every symbol of the inner factory in a DynamicSymbol.</summary>
    public class DynamicSymbolFactory : ISymbolFactory, IVirtualStructFactory
    {
        readonly ISymbolFactory _inner;

        /// <summary>
        /// nonCachedArrayElements is ignored in this stub, and the inner factory keeps whatever
        /// setting it was built with; in the library this flag decides whether array element
        /// instances are cached.
        /// </summary>
        public DynamicSymbolFactory(ISymbolFactory inner, bool nonCachedArrayElements) { _inner = inner; }

        public void Initialize(ISymbolFactoryServices services) => _inner.Initialize(services);

        public ISymbol CreateInstance(ISymbolInfo entry, ISymbol parent) => DynamicSymbol.Wrap(_inner.CreateInstance(entry, parent));

        public ISymbolCollection CreateFieldInstances(ISymbol parent, IStructType type) => Wrap(_inner.CreateFieldInstances(parent, type));

        public ISymbolCollection CreateArrayElementInstances(ISymbol parent, IArrayType type) => Wrap(_inner.CreateArrayElementInstances(parent, type));

        ISymbol IVirtualStructFactory.CreateVirtualStruct(string instanceName, string instancePath, ISymbol parent)
            => DynamicSymbol.Wrap(((IVirtualStructFactory)_inner).CreateVirtualStruct(instanceName, instancePath, parent));

        static ISymbolCollection Wrap(ISymbolCollection symbols)
        {
            var wrapped = new SymbolCollection(InstanceCollectionMode.Names);
            foreach (var s in symbols) wrapped.Add(DynamicSymbol.Wrap(s));
            return wrapped;
        }
    }

    /// <summary>A symbol that also answers dynamic member access with its sub-symbols ("symbol.Table.Entry").</summary>
    public class DynamicSymbol : DynamicObject, IHierarchicalSymbol
    {
        readonly ISymbol _inner;

        DynamicSymbol(ISymbol inner) { _inner = inner; }

        internal static ISymbol Wrap(ISymbol symbol) => symbol == null || symbol is DynamicSymbol ? symbol : new DynamicSymbol(symbol);

        public ISymbol Unwrap() => _inner;

        public string InstanceName => _inner.InstanceName;
        public string InstancePath => _inner.InstancePath;
        public string TypeName => _inner.TypeName;
        public IDataType DataType => _inner.DataType;
        public DataTypeCategory Category => _inner.Category;
        public int Size => _inner.Size;
        public int ByteSize => _inner.ByteSize;
        public ISymbol Parent => _inner.Parent;
        public bool IsPrimitiveType => _inner.IsPrimitiveType;
        public ReadOnlySymbolCollection SubSymbols => _inner.SubSymbols;

        public void SetParent(ISymbol parent) => ((IHierarchicalSymbol)_inner).SetParent(parent);

        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            result = Wrap(SubSymbols.FirstOrDefault(s => s.InstanceName == binder.Name));
            return result != null;
        }

        public override IEnumerable<string> GetDynamicMemberNames() => SubSymbols.Select(s => s.InstanceName);

        public override string ToString() => InstancePath;
    }

    /// <summary>The top-level symbols as dynamic members.</summary>
    public class DynamicSymbolsContainer : DynamicObject
    {
        readonly SymbolCollection<ISymbol> _symbols;

        public DynamicSymbolsContainer(SymbolCollection<ISymbol> symbols) { _symbols = symbols; }

        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            result = DynamicSymbol.Wrap(_symbols.FirstOrDefault(s => s.InstanceName == binder.Name));
            return result != null;
        }

        public override IEnumerable<string> GetDynamicMemberNames() => _symbols.Select(s => s.InstanceName);
    }
}

namespace TwinCAT.TypeSystem.Generic
{
    /// <summary>Enumerates the symbols of a collection (and, when recursing, their sub-symbols depth first) that match the predicate; null means all.</summary>
    public class SymbolIterator<T> : IEnumerable<T> where T : class, ISymbol
    {
        readonly IEnumerable<T> _symbols;
        readonly bool _recurse;
        readonly Func<T, bool> _predicate;

        public SymbolIterator(IInstanceCollection<T> coll, Func<T, bool> predicate) : this(coll, true, predicate) { }

        public SymbolIterator(IEnumerable<T> coll, bool recurse, Func<T, bool> predicate)
        {
            _symbols = coll;
            _recurse = recurse;
            _predicate = predicate;
        }

        public IEnumerator<T> GetEnumerator() => Walk(_symbols).GetEnumerator();

        IEnumerable<T> Walk(IEnumerable<T> symbols)
        {
            foreach (var symbol in symbols)
            {
                if (_predicate == null || _predicate(symbol)) yield return symbol;
                if (_recurse)
                    foreach (var sub in Walk(symbol.SubSymbols.OfType<T>()))
                        yield return sub;
            }
        }

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
