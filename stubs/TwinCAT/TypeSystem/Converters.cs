// Stand-in for the vendor library's value converters and RPC marshaller base used by 005_TwinCAT.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using TwinCAT.Ads;

namespace TwinCAT.TypeSystem
{
    public static class ArrayIndexConverter
    {
        public static string IndicesToString(int[] indices) => "[" + string.Join(",", indices) + "]";

        public static bool TryCheckIndices(int[] indices, IArrayType type)
        {
            var dims = type.Dimensions;
            if (indices == null || indices.Length != dims.Count) return false;
            for (int i = 0; i < indices.Length; i++)
                if (indices[i] < dims[i].LowerBound || indices[i] >= dims[i].LowerBound + dims[i].ElementCount) return false;
            return true;
        }

        /// <summary>Position of the element in the flat element list, last index running fastest.</summary>
        public static int IndicesToSubIndex(int[] indices, IArrayType type)
        {
            var dims = type.Dimensions;
            int sub = 0;
            for (int i = 0; i < indices.Length; i++)
                sub = sub * dims[i].ElementCount + (indices[i] - dims[i].LowerBound);
            return sub;
        }
    }

    /// <summary>Little-endian conversion between primitive .NET values and bytes.</summary>
    public class PrimitiveTypeConverter
    {
        public static PrimitiveTypeConverter Default { get; } = new PrimitiveTypeConverter();

        public static bool IsContainerType(DataTypeCategory category)
            => category == DataTypeCategory.Array || category == DataTypeCategory.Struct || category == DataTypeCategory.Union;

        public static bool IsPrimitiveType(DataTypeCategory category)
            => category == DataTypeCategory.Primitive || category == DataTypeCategory.String || category == DataTypeCategory.SubRange || category == DataTypeCategory.Enum;

        public static int MarshalSize(Type type) => type == typeof(bool) ? 1 : System.Runtime.InteropServices.Marshal.SizeOf(type);

        /// <summary>The .NET type of an ADS data type id, or null.</summary>
        public static Type ManagedType(AdsDatatypeId id)
        {
            switch (id)
            {
                case AdsDatatypeId.ADST_BIT: return typeof(bool);
                case AdsDatatypeId.ADST_INT8: return typeof(sbyte);
                case AdsDatatypeId.ADST_UINT8: return typeof(byte);
                case AdsDatatypeId.ADST_INT16: return typeof(short);
                case AdsDatatypeId.ADST_UINT16: return typeof(ushort);
                case AdsDatatypeId.ADST_INT32: return typeof(int);
                case AdsDatatypeId.ADST_UINT32: return typeof(uint);
                case AdsDatatypeId.ADST_INT64: return typeof(long);
                case AdsDatatypeId.ADST_UINT64: return typeof(ulong);
                case AdsDatatypeId.ADST_REAL32: return typeof(float);
                case AdsDatatypeId.ADST_REAL64: return typeof(double);
                case AdsDatatypeId.ADST_STRING: return typeof(string);
                default: return null;
            }
        }

        public static void Marshal(AdsDatatypeId id, object value, out byte[] bytes)
        {
            var type = ManagedType(id) ?? throw new MarshalException("Cannot marshal data type " + id);
            bytes = type == typeof(string) ? PlcStringConverter.MarshalAnsi((string)value, ((string)value).Length + 1)
                : Default.Marshal(Convert.ChangeType(value, type));
        }

        public byte[] Marshal(object value)
        {
            switch (value)
            {
                case bool v: return new[] { (byte)(v ? 1 : 0) };
                case byte v: return new[] { v };
                case sbyte v: return new[] { (byte)v };
                case short v: return BitConverter.GetBytes(v);
                case ushort v: return BitConverter.GetBytes(v);
                case int v: return BitConverter.GetBytes(v);
                case uint v: return BitConverter.GetBytes(v);
                case long v: return BitConverter.GetBytes(v);
                case ulong v: return BitConverter.GetBytes(v);
                case float v: return BitConverter.GetBytes(v);
                case double v: return BitConverter.GetBytes(v);
                default: throw new MarshalException("Cannot marshal " + value?.GetType());
            }
        }

        public void UnmarshalPrimitive(Type type, byte[] data, int offset, int count, out object value)
        {
            if (count < MarshalSize(type)) throw new MarshalException(string.Format("{0} bytes are too few for {1}", count, type.Name));
            if (type == typeof(bool)) value = data[offset] != 0;
            else if (type == typeof(byte)) value = data[offset];
            else if (type == typeof(sbyte)) value = (sbyte)data[offset];
            else if (type == typeof(short)) value = BitConverter.ToInt16(data, offset);
            else if (type == typeof(ushort)) value = BitConverter.ToUInt16(data, offset);
            else if (type == typeof(int)) value = BitConverter.ToInt32(data, offset);
            else if (type == typeof(uint)) value = BitConverter.ToUInt32(data, offset);
            else if (type == typeof(long)) value = BitConverter.ToInt64(data, offset);
            else if (type == typeof(ulong)) value = BitConverter.ToUInt64(data, offset);
            else if (type == typeof(float)) value = BitConverter.ToSingle(data, offset);
            else if (type == typeof(double)) value = BitConverter.ToDouble(data, offset);
            else throw new MarshalException("Cannot unmarshal " + type);
        }
    }

    /// <summary>NUL-terminated single-byte strings in the system's default code page.</summary>
    public static class PlcStringConverter
    {
        public static string UnmarshalAnsi(byte[] data) => UnmarshalAnsi(data, 0, data.Length);

        public static string UnmarshalAnsi(byte[] data, int offset, int count)
        {
            int end = Array.IndexOf(data, (byte)0, offset, count);
            return Encoding.Default.GetString(data, offset, (end < 0 ? offset + count : end) - offset);
        }

        /// <summary>The string in byteLength bytes, cut to leave room for the terminating NUL.</summary>
        public static byte[] MarshalAnsi(string s, int byteLength)
        {
            var bytes = new byte[byteLength];
            var text = Encoding.Default.GetBytes(s ?? string.Empty);
            Buffer.BlockCopy(text, 0, bytes, 0, Math.Min(text.Length, Math.Max(byteLength - 1, 0)));
            return bytes;
        }
    }

    public class MarshalException : Exception
    {
        public MarshalException(string message) : base(message) { }
    }

    /// <summary>Marshals RPC method parameters one by one through the derived class's hooks.</summary>
    public abstract class RpcMarshaller
    {
        readonly IDataTypeResolver _resolver;

        protected RpcMarshaller(IDataTypeResolver resolver) { _resolver = resolver; }

        static RpcMethodParameterCollection Params(IRpcMethod method) => new RpcMethodParameterCollection(method.Parameters);

        IList<IDataType> Types(RpcMethodParameterCollection parameters)
            => parameters.Select(p => _resolver.TryResolveType(p.TypeName, out IDataType t) ? t : null).ToList();

        public int GetInMarshallingSize(IRpcMethod method, object[] values)
        {
            var parameters = Params(method);
            int size = 0;
            for (int i = 0; i < parameters.Count; i++) size += OnGetParameterSize(i, parameters, values);
            return size;
        }

        /// <summary>Size of the method's return value (its outputs are not in the parameter list).</summary>
        public int GetOutMarshallingSize(IRpcMethod method, object[] values)
        {
            return method.ReturnTypeSize;
        }

        public int MarshallParameters(IRpcMethod method, object[] values, byte[] buffer, int offset) => OnMarshalIn(method, values, buffer, offset);

        public int UnmarshalRpcMethod(IRpcMethod method, object[] values, byte[] buffer, out object returnValue)
        {
            _resolver.TryResolveType(method.ReturnType, out IDataType returnType);
            return UnmarshalReturnValue(method, returnType, buffer, 0, out returnValue);
        }

        protected int copyHelper(byte[] buffer, int offset, byte[] bytes)
        {
            Buffer.BlockCopy(bytes, 0, buffer, offset, bytes.Length);
            return bytes.Length;
        }

        protected virtual int OnGetParameterSize(int i, RpcMethodParameterCollection parameters, object[] values) => parameters[i].Size;

        protected virtual int OnMarshalIn(IRpcMethod method, object[] values, byte[] buffer, int offset)
        {
            var parameters = Params(method);
            var types = Types(parameters);
            int start = offset;
            for (int i = 0; i < parameters.Count; i++) offset += OnMarshalParameter(i, parameters, types, values, buffer, offset);
            return offset - start;
        }

        protected virtual int OnMarshalOut(IRpcMethod method, byte[] data, int offset, out object[] values)
        {
            var parameters = Params(method);
            var types = Types(parameters);
            values = new object[parameters.Count];
            int start = offset;
            for (int i = 0; i < parameters.Count; i++) offset += OnUnmarshalParameter(i, parameters, types, data, offset, ref values);
            return offset - start;
        }

        protected abstract int OnMarshalParameter(int i, RpcMethodParameterCollection parameters, IList<IDataType> types, object[] values, byte[] buffer, int offset);
        protected abstract int OnUnmarshalParameter(int i, RpcMethodParameterCollection parameters, IList<IDataType> types, byte[] buffer, int offset, ref object[] values);
        public abstract int UnmarshalReturnValue(IRpcMethod method, IDataType returnType, byte[] buffer, int offset, out object returnValue);
    }
}
