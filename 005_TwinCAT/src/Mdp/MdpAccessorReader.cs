using System;
using System.Linq;
using System.Text;
using TwinCAT.Ads;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
    /// <summary>
    /// Provides methods and properties to read information from modules.
    /// </summary>
    internal class MdpAccessorReader
    {
		private MdpSession _session;

        /// <summary>
        /// Initializes a new instance of the <see cref="MdpAccessorReader"/> class.
        /// </summary>
        /// <param name="session">The session.</param>
        /// <exception cref="System.ArgumentNullException">session</exception>
        internal MdpAccessorReader(MdpSession session)
        {
            if (session == null)
                throw new ArgumentNullException("session");
            
			_session = session;
        }

        /// <summary>
        /// Reads the value.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="moduleTableAddress">The module table address.</param>
        /// <param name="tableIndex">Index of the sub.</param>
        /// <returns></returns>
        /// <exception cref="System.NotSupportedException"></exception>
        public T ReadValue<T>(ushort moduleTableAddress, ushort tableIndex)
        {
            T value = default(T);
            
            // A failed read throws with its error code instead of returning default(T).
            AdsErrorCode result = TryReadValue(moduleTableAddress, tableIndex, out value);
            if (result != AdsErrorCode.NoError)
                throw new AdsErrorException("Reading the module value failed.", result);
            return value;
        }

        /// <summary>
        /// Tries to read a value from the module at the GET location and interprets the data as T.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="moduleTableAddress">The module table address.</param>
        /// <param name="subIndex">Index of the sub.</param>
        /// <param name="value">The value.</param>
        /// <returns></returns>
        public AdsErrorCode TryReadValue<T>(ushort moduleTableAddress, ushort subIndex, out T value)
        {
            object myValue = null;
            int readBytes = 0;

            AdsErrorCode result = TryReadValue(moduleTableAddress, subIndex, typeof(T), out myValue, out readBytes);

            if (result == AdsErrorCode.NoError)
            {
                // The cast only succeeds when T is the exact runtime type produced for typeof(T):
                // string for strings, the unmarshalled primitive otherwise.
                value = (T)myValue;
                return result;
            }

            value = default(T);
            return result;
        }
		
		/// <summary>
		/// Maps a module data type name to its .NET type. BYTE and UINT8 both give byte, and any
		/// other name gives null, which the callers treat as unsupported.
		/// </summary>
		internal static Type ConvertDataType(MdpDataType type)
        {
            switch (type.Name)
            {
                case "BOOL":
                    return typeof(bool);
                case "BYTE":
                    return typeof(byte);
                case "UINT8":
                    return typeof(byte);
                case "UINT16":
                    return typeof(UInt16);
                case "UINT32":
                    return typeof(UInt32);
                case "UINT64":
                    return typeof(UInt64);
                case "INT8":
                    return typeof(SByte);
                case "INT16":
                    return typeof(Int16);
                case "INT32":
                    return typeof(Int32);
                case "INT64":
                    return typeof(Int64);
                case "STRING":
                    return typeof(String);
                default:
                    return null;
            }    
        }
        /// <summary>
        /// Tries to read a string of length len and encoding encoding from the module at the GET location and stores the data in the buffer value.
        /// </summary>
        /// <param name="moduleTableAddress">The module table address.</param>
        /// <param name="subIndex">Index of the sub.</param>
        /// <param name="type">The type.</param>
        /// <param name="len">The length.</param>
        /// <param name="encoding">The encoding.</param>
        /// <param name="value">The value.</param>
        /// <param name="readBytes">The read bytes.</param>
        /// <returns></returns>
        /// <exception cref="System.ArgumentOutOfRangeException">type</exception>
        public AdsErrorCode TryReadString(ushort moduleTableAddress, ushort subIndex, MdpDataType type, Int32 len, Encoding encoding, out byte[] value, out Int32 readBytes)
        {
            AdsErrorCode result = AdsErrorCode.NoError;
            // -1 marks that nothing has been read yet; the connection overwrites it with the
            // actual byte count.
            readBytes = (Int32)(-1);

            // The request size is bytes per character times len. With a two-byte-per-character
            // encoding and len 10, 20 bytes are requested.
            Int32 lenCharBuffer = encoding.GetBytes(new char[] { 'a' }).Length * len;
            value = new byte[lenCharBuffer];

            // Only the string category is accepted; anything else throws before any read.
            if (type.Category == DataTypeCategory.String)
                result = _session.Connection.TryRead(62210u, (UInt32)moduleTableAddress << 16 | (UInt32)subIndex, value, 0, lenCharBuffer, out readBytes);
            else
                throw new ArgumentOutOfRangeException("type");

            return result;
        }

        /// <summary>
        /// Tries to read a variable of the given type from the module at the GET location and stores the data in the buffer value.
        /// </summary>
        /// <param name="moduleTableAddress">The module table address.</param>
        /// <param name="subIndex">Index of the sub.</param>
        /// <param name="type">The type.</param>
        /// <param name="value">The value.</param>
        /// <param name="readBytes">The read bytes.</param>
        /// <returns></returns>
        public AdsErrorCode TryReadValue(ushort moduleTableAddress, ushort subIndex, MdpDataType type, out byte[] value, out Int32 readBytes)
        {
            readBytes = (Int32)(-1);
            value = new byte[type.Size];

            // Reads exactly type.Size raw bytes with no conversion.
            return _session.Connection.TryRead(62210u, (UInt32)moduleTableAddress << 16 | (UInt32)subIndex, value, 0, type.Size, out readBytes);
        }
		
		/// <summary>
        /// Tried to read a variable of the given type from the module at the GET location and stores the data in the buffer value.
        /// </summary>
        /// <param name="moduleTableAddress">The module table address.</param>
        /// <param name="subIndex">Index of the sub.</param>
        /// <param name="type">The type.</param>
        /// <param name="value">The value.</param>
        /// <returns></returns>
        public AdsErrorCode TryReadValue(ushort moduleTableAddress, ushort subIndex, MdpDataType type, out object value)
        {
            // ClientError stays the result when the type name has no .NET mapping, and value is
            // then null.
            AdsErrorCode result = AdsErrorCode.ClientError;
            Type convType = ConvertDataType(type);
            Int32 readBytes = 0;

            if (convType != null)
                result = TryReadValue(moduleTableAddress, subIndex, convType, out value, out readBytes);
            else
                value = null;

            return result;
        }
        /// <summary>
        /// Tries to read a variable of the given type from the module at the GET location and stores the data in the buffer value.
        /// </summary>
        /// <param name="moduleTableAddress"></param>
        /// <param name="subIndex">Index of the sub.</param>
        /// <param name="type"></param>
        /// <param name="value"></param>
        /// <param name="readBytes"></param>
        /// <returns></returns>
        public AdsErrorCode TryReadValue(ushort moduleTableAddress, ushort subIndex, Type type, out byte[] value, out Int32 readBytes)
        {
            Int32 requestedLength = 0;

            // Strings use a fixed 256-byte buffer; other types read their marshal size, such as 4
            // bytes for UInt32.
            if (type == typeof(string))
                requestedLength = 256;
            else
                requestedLength = PrimitiveTypeConverter.MarshalSize(type);

            value = new byte[requestedLength];
            readBytes = 0;

            return _session.Connection.TryRead(62210u, (UInt32)moduleTableAddress << 16 | (UInt32)subIndex, value, 0, requestedLength, out readBytes);
        }
		
        /// <summary>
        /// Tries to read a variable from the module at the GET location and interprets the data as type.
        /// </summary>
        /// <param name="moduleTableAddress">The module table address.</param>
        /// <param name="subIndex">Index of the sub.</param>
        /// <param name="type">The type.</param>
        /// <param name="value">The value.</param>
        /// <param name="readBytes">The read bytes.</param>
        /// <returns></returns>
        /// <exception cref="System.NotSupportedException"></exception>
        public AdsErrorCode TryReadValue(ushort moduleTableAddress, ushort subIndex, Type type, out object value, out int readBytes)
        {
            Byte[] rawValue = null;
            readBytes = 0;

            AdsErrorCode errorCode = TryReadValue(moduleTableAddress, subIndex, type, out rawValue, out readBytes);

            if (errorCode == AdsErrorCode.NoError)
            {
                // Strings are decoded as ANSI from the whole buffer; other types only from the
                // readBytes actually received.
                if (type == typeof(string))
                    value = PlcStringConverter.UnmarshalAnsi(rawValue);
                else
                    PrimitiveTypeConverter.Default.UnmarshalPrimitive(type, rawValue, 0, readBytes, out value);

                return errorCode;
            }

            value = null;
            return errorCode;
        }
		
		public AdsErrorCode TryReadArrayValue(ushort moduleTableAddress, ushort subIndex, MdpDataType type, UInt16 length, out object value, out Int32 readBytes)
        {
            // A type name without a mapping gives a null memType, which is passed on unchanged.
            Type memType = ConvertDataType(type);

            return TryReadArrayValue(moduleTableAddress, subIndex, memType, length, out value, out readBytes);
        }

        public AdsErrorCode TryReadArrayValue(ushort moduleTableAddress, ushort subIndex, MdpDataType type, UInt16 length, out byte[] value, out Int32 readBytes)
        {
            Type memType = ConvertDataType(type);

            return TryReadArrayValue(moduleTableAddress, subIndex, memType, length, out value, out readBytes);
        }

        /// <summary>
        /// Reads up to <param name="length"></param> of variables of the given type from the GET location beginning at <param name="subIndex"></param> and stores the data in the buffer value.
        /// </summary>
        /// <param name="moduleTableAddress">The module table address.</param>
        /// <param name="subIndex">Index of the sub.</param>
        /// <param name="type">The type.</param>
        /// <param name="length">The length.</param>
        /// <param name="value">The value.</param>
        /// <param name="readBytes">The read bytes.</param>
        /// <returns></returns>
        public AdsErrorCode TryReadArrayValue(ushort moduleTableAddress, ushort subIndex, Type type, UInt16 length, out byte[] value, out Int32 readBytes)
        {
            AdsErrorCode result = AdsErrorCode.NoError;
            Int32 singleLength = 0;

            if (type != typeof(string))
                singleLength = PrimitiveTypeConverter.MarshalSize(type);
            else
                singleLength = 256;

            // The buffer holds element size times count: five Int16 elements need 10 bytes, and
            // three strings need 768.
            Int32 overallLength = singleLength * length;

            value = new byte[overallLength];
            Int32 start = 0;
            readBytes = 0;
            // Each element is a separate read at consecutive sub indices, so subIndex 3 with
            // length 4 reads sub indices 3 to 6.
            for (UInt16 i = subIndex; i < subIndex + length; i++)
            {
                byte[] intermVal;
                Int32 intermRead;

                result = TryReadValue(moduleTableAddress, i, type, out intermVal, out intermRead);

                // The first failing read stops the loop. Earlier elements stay in value, and
                // readBytes counts only those.
                if (result != AdsErrorCode.NoError)
                    break;

                Array.Copy(intermVal, 0, value, start, intermRead);
                // Advancing by the element size rather than by intermRead keeps element n at
                // offset n times singleLength, even after a short read.
                start += singleLength;
                readBytes += singleLength;
            }

            return result;
        }

        /// <summary>
        /// Tries to read <param name="length"></param>variables of the given type from the GET location beginning at <param name="subIndex"></param> and stores the data in the buffer value.
        /// </summary>
        /// <param name="moduleTableAddress">The module table address.</param>
        /// <param name="subIndex">Index of the sub.</param>
        /// <param name="type">The type.</param>
        /// <param name="length">The length.</param>
        /// <param name="value">The value.</param>
        /// <param name="readBytes">The read bytes.</param>
        /// <returns></returns>
        public AdsErrorCode TryReadArrayValue(ushort moduleTableAddress, ushort subIndex, Type type, UInt16 length, out object value, out Int32 readBytes)
        {
            AdsErrorCode result = AdsErrorCode.NoError;

            if (type != typeof(string))
            {
                byte[] rawValue;

                // primitive or structure
                readBytes = 0;
                result = TryReadArrayValue(moduleTableAddress, subIndex, type, length, out rawValue, out readBytes);
                if (result == AdsErrorCode.NoError)
                {
                    // Buffer.BlockCopy accepts only arrays of primitive element types, so type
                    // must be primitive on this path.
                    Array arr = Array.CreateInstance(type, length);

                    Buffer.BlockCopy(rawValue, 0, arr, 0, rawValue.Length);

                    value = arr;
                }
                else
                    value = null;

                return result;
            }

            // Strings cannot be block-copied, so each element is read and decoded individually.
            string[] values = new string[(int)length];

            for (UInt16 i = subIndex; i < subIndex + length; i++)
            {
                string intermVal;

                result = TryReadValue<string>(moduleTableAddress, i, out intermVal);

                if (result != AdsErrorCode.NoError)
                    break;

                values[(int)(i - subIndex)] = intermVal;
            }

            if (result == AdsErrorCode.NoError)
            {
                value = values;
                // -1 reports success for string arrays, for which no total byte count is given.
                readBytes = -1;
            }
            else
            {
                value = null;
                readBytes = 0;
            }

            return result;
        }
    }
}
