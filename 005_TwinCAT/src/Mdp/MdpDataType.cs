/*
 * Describes one MDP data type as a fixed record. The constructor sets the category, name, byte
 * size, primitive flags and ADS type id once, and the type only reads them afterwards. The string,
 * struct and table subtypes pass their own fixed category, size and ADS id to this constructor.
 * Container and primitive checks go to PrimitiveTypeConverter with the stored category, and a
 * binder can be attached later through Bind.
 */
using System.Diagnostics;
using TwinCAT.Ads;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
    [DebuggerDisplay("Name = { _name }, Size = {_byteSize}, Category = {_category}")]
    public class MdpDataType : IDataType, IBitSize, IPrimitiveType, IBindable
    {
        private AdsDatatypeId _dataTypeId;
        private PrimitiveTypeFlags _typeFlags;
        private int _byteSize;
        private DataTypeCategory _category;
        private int _id;
        private string _name;
        private IBinder _typeBinder;
        /// <summary>
        /// Shared by all instances: each constructor call takes the current value and advances it.
        /// The first type built in the process gets id 1, the next gets 2, and so on.
        /// </summary>
        private static int s_id = 1;

        public MdpDataType(DataTypeCategory category, string name, int size, PrimitiveTypeFlags flags, AdsDatatypeId dataTypeId)
        {
            this._name = name;
            this._byteSize = size;
            this._id = s_id++;
            this._category = category;
            _typeFlags = flags;
            _dataTypeId = dataTypeId;
        }

        public AdsDatatypeId DataTypeId
        {
            get { return _dataTypeId; }
        }

        public PrimitiveTypeFlags PrimitiveFlags
        {
            get { return _typeFlags; }
        }

        public ReadOnlyTypeAttributeCollection Attributes
        {
            // Returns null rather than an empty collection, so callers must handle a missing
            // attribute collection.
            get { return null; }
        }

        public int BitSize
        {
            // Derived from the byte size, so a 4-byte type reports 32 bits. No sub-byte sizes
            // exist here, which matches IsBitType being false.
            get { return this.ByteSize * 8; }
        }

        public int ByteSize
        {
            get { return this._byteSize; }
        }

        public DataTypeCategory Category
        {
            get { return _category; }
        }

        public string Comment
        {
            get { return string.Empty; }
        }

        public string FullName
        {
            get { return this.Name; }
        }

        public int Id
        {
            get { return this._id; }
        }

        public bool IsBitType
        {
            get { return false; }
        }

        public bool IsByteAligned
        {
            get { return true; }
        }

        public bool IsContainer
        {
            get { return PrimitiveTypeConverter.IsContainerType(_category); }
        }

        public bool IsPointer
        {
            get { return (this._category == DataTypeCategory.Pointer); }
        }

        public bool IsPrimitive
        {
            get { return PrimitiveTypeConverter.IsPrimitiveType(_category); }
        }

        public bool IsReference
        {
            get { return (this._category == DataTypeCategory.Reference); }
        }

        public string Name
        {
            get { return this._name; }
        }

        public string Namespace
        {
            get { return string.Empty; }
        }

        public int Size
        {
            // Same value as ByteSize.
            get { return this._byteSize; }
        }

        public bool IsBound
        {
            get { return _typeBinder != null; }
        }

        public void Bind(IBinder binder)
        {
            // Replaces any earlier binder. Passing null makes IsBound false again.
            _typeBinder = binder;
        }
    }
}
