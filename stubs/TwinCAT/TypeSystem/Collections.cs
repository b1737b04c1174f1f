// Stand-in for the vendor library's type-system collections used by 005_TwinCAT (lists with name lookup and read-only views).
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using TwinCAT.TypeSystem.Generic;

namespace TwinCAT.TypeSystem.Generic
{
    public class DataTypeCollection<T> : List<T> where T : class, IDataType
    {
        public DataTypeCollection() { }
        public DataTypeCollection(IEnumerable<T> types) : base(types) { }

        /// <summary>The type of that name; throws when there is none.</summary>
        public T this[string name]
        {
            get
            {
                if (TryGetType(name, out T type)) return type;
                throw new KeyNotFoundException("Data type '" + name + "' not found.");
            }
        }

        public bool TryGetType(string name, out T type)
        {
            type = this.FirstOrDefault(t => t.Name == name);
            return type != null;
        }
    }

    public class ReadOnlyDataTypeCollection<T> : ReadOnlyCollection<T> where T : class, IDataType
    {
        public ReadOnlyDataTypeCollection(IList<T> types) : base(types) { }

        public T this[string name] => this.FirstOrDefault(t => t.Name == name) ?? throw new KeyNotFoundException(name);
    }

    public class SymbolCollection<T> : List<T> where T : ISymbol
    {
        public SymbolCollection() { }
        public SymbolCollection(InstanceCollectionMode mode) { Mode = mode; }

        public InstanceCollectionMode Mode { get; }
    }

    public class NamespaceCollection<TNamespace, TType> : List<TNamespace>
        where TNamespace : INamespace<TType> where TType : class, IDataType
    {
        public TNamespace this[string name] => this.First(n => n.Name == name);
    }
}

namespace TwinCAT.TypeSystem
{
    public class DataTypeCollection : DataTypeCollection<IDataType> { }

    public class ReadOnlyDataTypeCollection : ReadOnlyDataTypeCollection<IDataType>
    {
        public ReadOnlyDataTypeCollection(DataTypeCollection<IDataType> types) : base(types) { }
    }

    public class MemberCollection : List<IMember>
    {
        public new ReadOnlyMemberCollection AsReadOnly() => new ReadOnlyMemberCollection(this);
    }

    public class ReadOnlyMemberCollection : ReadOnlyCollection<IMember>
    {
        public ReadOnlyMemberCollection(IList<IMember> members) : base(members) { }
    }

    public class RpcMethodCollection : List<IRpcMethod>
    {
        public new ReadOnlyRpcMethodCollection AsReadOnly() => new ReadOnlyRpcMethodCollection(this);
    }

    public class ReadOnlyRpcMethodCollection : ReadOnlyCollection<IRpcMethod>
    {
        public ReadOnlyRpcMethodCollection(IList<IRpcMethod> methods) : base(methods) { }

        public IRpcMethod this[string name] => this.FirstOrDefault(m => m.Name == name) ?? throw new KeyNotFoundException(name);
    }

    public class RpcMethodParameterCollection : List<IRpcMethodParameter>
    {
        public RpcMethodParameterCollection() { }
        public RpcMethodParameterCollection(IEnumerable<IRpcMethodParameter> parameters) : base(parameters) { }

        public new ReadOnlyMethodParameterCollection AsReadOnly() => new ReadOnlyMethodParameterCollection(this);
    }

    public class ReadOnlyMethodParameterCollection : ReadOnlyCollection<IRpcMethodParameter>
    {
        public ReadOnlyMethodParameterCollection(IList<IRpcMethodParameter> parameters) : base(parameters) { }
    }

    public class Dimension
    {
        public Dimension(int lowerBound, int elementCount) { LowerBound = lowerBound; ElementCount = elementCount; }

        public int LowerBound { get; }
        public int ElementCount { get; }
    }

    public class DimensionCollection : List<Dimension>
    {
        /// <summary>Product of the dimensions' counts; 0 without dimensions.</summary>
        public int ElementCount => Count == 0 ? 0 : this.Aggregate(1, (n, d) => n * d.ElementCount);

        public new ReadOnlyDimensionCollection AsReadOnly() => new ReadOnlyDimensionCollection(this);
    }

    public class ReadOnlyDimensionCollection : ReadOnlyCollection<Dimension>
    {
        public ReadOnlyDimensionCollection(IList<Dimension> dims) : base(dims) { }

        public int ElementCount => Count == 0 ? 0 : this.Aggregate(1, (n, d) => n * d.ElementCount);
    }

    public class SymbolCollection : SymbolCollection<ISymbol>, ISymbolCollection
    {
        public SymbolCollection() { }
        public SymbolCollection(InstanceCollectionMode mode) : base(mode) { }

        public new ReadOnlySymbolCollection AsReadOnly() => new ReadOnlySymbolCollection(this);
    }

    public class ReadOnlySymbolCollection : ReadOnlyCollection<ISymbol>, IInstanceCollection<ISymbol>
    {
        public ReadOnlySymbolCollection(IList<ISymbol> symbols) : base(symbols) { }

        /// <summary>The symbol with that instance name; throws when there is none.</summary>
        public ISymbol this[string instanceName] => this.FirstOrDefault(s => s.InstanceName == instanceName) ?? throw new KeyNotFoundException(instanceName);
    }

    public class Namespace : INamespace<IDataType>
    {
        public Namespace(string name) { Name = name; }

        public string Name { get; }
        internal DataTypeCollection<IDataType> DataTypesInternal { get; } = new DataTypeCollection<IDataType>();
        public ReadOnlyDataTypeCollection<IDataType> DataTypes => new ReadOnlyDataTypeCollection<IDataType>(DataTypesInternal);
    }

    public class NamespaceCollection : NamespaceCollection<INamespace<IDataType>, IDataType>
    {
        /// <summary>The types of all namespaces in one collection.</summary>
        public DataTypeCollection<IDataType> AllTypesInternal => new DataTypeCollection<IDataType>(this.SelectMany(n => n.DataTypes));

        public new ReadOnlyNamespaceCollection AsReadOnly() => new ReadOnlyNamespaceCollection(this);
    }

    public class ReadOnlyNamespaceCollection : ReadOnlyCollection<INamespace<IDataType>>
    {
        public ReadOnlyNamespaceCollection(IList<INamespace<IDataType>> namespaces) : base(namespaces) { }

        public INamespace<IDataType> this[string name] => this.FirstOrDefault(n => n.Name == name) ?? throw new KeyNotFoundException(name);
    }

    public class TypeAttributeCollection : List<KeyValuePair<string, string>>
    {
        public new ReadOnlyTypeAttributeCollection AsReadOnly() => new ReadOnlyTypeAttributeCollection(this);
    }

    public class ReadOnlyTypeAttributeCollection : ReadOnlyCollection<KeyValuePair<string, string>>
    {
        public ReadOnlyTypeAttributeCollection(IList<KeyValuePair<string, string>> attributes) : base(attributes) { }
    }
}
