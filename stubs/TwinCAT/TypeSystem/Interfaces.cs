// Stand-in for the vendor library's type-system interfaces and enums used by 005_TwinCAT.
using System;
using System.Collections.Generic;
using System.Text;
using TwinCAT.Ads;
using TwinCAT.TypeSystem.Generic;
using TwinCAT.ValueAccess;

namespace TwinCAT.TypeSystem
{
    public enum DataTypeCategory { Unknown, Primitive, String, Array, Struct, Pointer, Reference, SubRange, Alias, Enum, Union }

    [Flags]
    public enum PrimitiveTypeFlags { None = 0, System = 1, Unsigned = 2, Numeric = 4 }

    public enum MethodParamFlags { In = 1, Out = 2 }

    public enum InstanceCollectionMode { Names, PathHierarchy }

    public interface IDataType
    {
        string Name { get; }
        DataTypeCategory Category { get; }
        int Size { get; }
        int BitSize { get; }
        int ByteSize { get; }
        bool IsPointer { get; }
        bool IsReference { get; }
    }

    public interface IDataTypeResolver
    {
        bool TryResolveType(string name, out IDataType type);
    }

    public interface IStringType : IDataType
    {
        Encoding Encoding { get; }
        bool IsFixedLength { get; }
    }

    public interface IArrayType : IDataType
    {
        ReadOnlyDimensionCollection Dimensions { get; }
        IDataType ElementType { get; }
        int JaggedLevel { get; }
    }

    public interface IStructType : IDataType
    {
        ReadOnlyMemberCollection Members { get; }
    }

    public interface ISubRangeType { }

    /// <summary>A type whose values the primitive converter maps by its ADS data type id.</summary>
    public interface IPrimitiveType
    {
        AdsDatatypeId DataTypeId { get; }
    }

    public interface IBitSize { }
    public interface IRpcCallableType { }
    public interface IPointerType : IDataType { }
    public interface IReferenceType : IDataType { }
    public interface IAliasType : IDataType { }
    public interface IUnionType : IDataType { }

    public interface IInstance
    {
        string InstanceName { get; }
        string InstancePath { get; }
        string TypeName { get; }
        IDataType DataType { get; }
        DataTypeCategory Category { get; }
        int Size { get; }
        int ByteSize { get; }
    }

    public interface IAttributedInstance { }
    public interface IField : IInstance { }
    public interface IMember : IField { }

    public interface ISymbol : IInstance
    {
        ISymbol Parent { get; }
        bool IsPrimitiveType { get; }
        ReadOnlySymbolCollection SubSymbols { get; }
    }

    /// <summary>A symbol whose place in the tree the binder sets.</summary>
    public interface IHierarchicalSymbol : ISymbol
    {
        void SetParent(ISymbol parent);
    }

    public interface IArrayInstance : ISymbol
    {
        IDataType ElementType { get; }
        bool TryGetElement(int[] indices, out ISymbol symbol);
    }

    public interface IStringInstance { }
    public interface IStructInstance { }
    public interface IRpcStructInstance : IStructInstance { }

    public interface IVirtualStructInstance
    {
        bool AddMember(ISymbol memberInstance, IVirtualStructInstance parent);
    }

    public interface IPointerInstance { }
    public interface IReferenceInstance { }
    public interface IAliasInstance { }
    public interface IUnionInstance { }

    public interface ISymbolInfo
    {
        string InstancePath { get; }
        string TypeName { get; }
    }

    public interface IValue { }

    public interface IRpcMethod
    {
        string Name { get; }
        ReadOnlyMethodParameterCollection Parameters { get; }
        string ReturnType { get; }
        int ReturnTypeSize { get; }
    }

    public interface IRpcMethodParameter
    {
        string Name { get; }
        string TypeName { get; }
        int Size { get; }
    }

    public interface IBinder : IDataTypeResolver { }

    public interface IBindable
    {
        void Bind(IBinder binder);
    }

    public interface IBinderProvider { }

    public interface ISymbolServer
    {
        ReadOnlyDataTypeCollection DataTypes { get; }
        ReadOnlySymbolCollection Symbols { get; }
    }

    public interface ISymbolLoader
    {
        ReadOnlyDataTypeCollection DataTypes { get; }
        ReadOnlySymbolCollection Symbols { get; }
    }

    public interface ISymbolProvider { }
    public interface IDynamicSymbolLoader { }

    public interface IInternalSymbolProvider
    {
        ReadOnlyDataTypeCollection DataTypes { get; }
        ReadOnlyNamespaceCollection Namespaces { get; }
        INamespace<IDataType> RootNamespace { get; }
        ReadOnlySymbolCollection Symbols { get; }
        SymbolCollection<ISymbol> SymbolsInternal { get; }
    }

    public interface INamespace<T> where T : class, IDataType
    {
        string Name { get; }
        ReadOnlyDataTypeCollection<T> DataTypes { get; }
    }

    public interface ISymbolFactory
    {
        void Initialize(ISymbolFactoryServices services);
        ISymbol CreateInstance(ISymbolInfo entry, ISymbol parent);
        ISymbolCollection CreateFieldInstances(ISymbol parent, IStructType type);
        ISymbolCollection CreateArrayElementInstances(ISymbol parent, IArrayType type);
    }

    public interface ISymbolFactoryServices
    {
        IBinder Binder { get; }
        ISymbolFactory SymbolFactory { get; }
        IAccessorValue ValueAccessor { get; }
        ISession Session { get; }
    }

    public interface ISymbolCollection : IList<ISymbol> { }
}

namespace TwinCAT.TypeSystem.Generic
{
    public interface IInstanceCollection<T> : IEnumerable<T> { }
}
