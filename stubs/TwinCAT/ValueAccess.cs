// Stand-in for the vendor library's value access layer used by 005_TwinCAT: accessors read raw bytes, value factories
// turn them into .NET values.
using System;
using TwinCAT.Ads;
using TwinCAT.TypeSystem;

namespace TwinCAT.ValueAccess
{
    public enum ValueCreationMode { Primitives, Default }

    public interface IAccessorValue
    {
        IAccessorValueFactory ValueFactory { get; }
        int TryReadValue(ISymbol symbol, out byte[] value, out DateTime utcReadTime);
        object ReadValue(ISymbol symbol, out DateTime utcReadTime);
    }

    public interface IAccessorValueFactory
    {
        object CreateValue(ISymbol symbol, byte[] rawData, int offset, DateTime utcTime);
    }

    public interface IAccessorRpc
    {
        int TryInvokeRpcMethod(IInstance instance, IRpcMethod method, object[] parameters, out object returnValue, out DateTime utcInvokeTime);
    }

    public interface IValueConverter
    {
        /// <summary>Converts the symbol's bytes at offset; returns the bytes consumed.</summary>
        int Unmarshal(ISymbol symbol, byte[] data, int offset, out object value);
    }

    /// <summary>Primitive values by the ADS data type id of the symbol's type; strings as NUL-terminated ANSI.</summary>
    internal class PrimitiveValueConverter : IValueConverter
    {
        public int Unmarshal(ISymbol symbol, byte[] data, int offset, out object value)
        {
            if (symbol.Category == DataTypeCategory.String)
            {
                value = PlcStringConverter.UnmarshalAnsi(data, offset, data.Length - offset);
                return data.Length - offset;
            }
            var type = symbol.DataType is IPrimitiveType p ? PrimitiveTypeConverter.ManagedType(p.DataTypeId) : null;
            if (type == null) throw new MarshalException("No primitive type for " + symbol.TypeName);
            int size = PrimitiveTypeConverter.MarshalSize(type);
            PrimitiveTypeConverter.Default.UnmarshalPrimitive(type, data, offset, data.Length - offset, out value);
            return size;
        }
    }

    public abstract class ValueAccessor : IAccessorValue
    {
        protected ISession session;

        protected ValueAccessor(IAccessorValueFactory factory, ISession session)
        {
            ValueFactory = factory;
            this.session = session;
        }

        public IAccessorValueFactory ValueFactory { get; }

        public abstract int TryReadValue(ISymbol symbol, out byte[] value, out DateTime utcReadTime);

        public abstract int TryReadArrayElementValue(ISymbol arrayInstance, int[] indices, out byte[] value, out DateTime utcReadTime);

        /// <summary>Reads the symbol's bytes and lets the value factory make the value; a read error throws AdsErrorException.</summary>
        public object ReadValue(ISymbol symbol, out DateTime utcReadTime)
        {
            int err = TryReadValue(symbol, out byte[] raw, out utcReadTime);
            if (err != 0) throw new AdsErrorException("Reading '" + symbol.InstancePath + "' failed", (AdsErrorCode)err);
            return ValueFactory.CreateValue(symbol, raw, 0, utcReadTime);
        }
    }

    public class ValueFactory : IAccessorValueFactory
    {
        protected IValueConverter valueConverter = new PrimitiveValueConverter();

        public ValueFactory(ValueCreationMode mode) { Mode = mode; }

        public ValueCreationMode Mode { get; }

        /// <summary>Primitive (and string) symbols give their .NET value, others the raw bytes.</summary>
        public virtual object CreateValue(ISymbol symbol, byte[] rawData, int offset, DateTime utcTime)
        {
            if (!symbol.IsPrimitiveType) return rawData;
            valueConverter.Unmarshal(symbol, rawData, offset, out object value);
            return value;
        }

        public virtual object CreateValue(ISymbol symbol, byte[] rawData, int offset, IValue parent)
            => CreateValue(symbol, rawData, offset, DateTime.UtcNow);
    }

    public class DynamicValueFactory : ValueFactory
    {
        public DynamicValueFactory(ValueCreationMode mode) : base(mode) { }
    }

    /// <summary>Reads through the inner accessor (and its value factory).</summary>
    public class DynamicValueAccessor : IAccessorValue
    {
        readonly IAccessorValue _inner;

        public DynamicValueAccessor(IAccessorValue inner, IAccessorValueFactory factory, ValueCreationMode mode)
        {
            _inner = inner;
            DynamicFactory = factory;
        }

        public IAccessorValueFactory DynamicFactory { get; }
        public IAccessorValueFactory ValueFactory => _inner.ValueFactory;
        public IAccessorValue Inner => _inner;

        public int TryReadValue(ISymbol symbol, out byte[] value, out DateTime utcReadTime) => _inner.TryReadValue(symbol, out value, out utcReadTime);

        public object ReadValue(ISymbol symbol, out DateTime utcReadTime) => _inner.ReadValue(symbol, out utcReadTime);
    }
}
