/*
 * Represents a named instance with an instance path. Its layout comes from an IDataType when one
 * is given, or only from a type name when the type is not yet known. Size, category, pointer and
 * reference answers are forwarded to the type, with fixed defaults while it is null. A binder can
 * be attached through Bind and read back through Binder. Subclasses can fill the protected
 * attribute collection, which Attributes exposes read-only.
 */
using System;
using System.Diagnostics;
using TwinCAT.TypeSystem;
using TwinCAT.Ads;


namespace TwinCAT.Mdp
{
    [DebuggerDisplay("InstancePath = { _instancePath }, Size = {Size}, Type = {TypeName}, Category = {Category}")]
    public class MdpInstance : IAttributedInstance, IBitSize, IBindable, IBinderProvider
    {
        protected IDataType _type;
        protected string _name;
        protected string _instancePath;
        private string _typeName;

        private IBinder _symbolBinder;

        /// <summary>
        /// Protected and mutable so derived instances can add attributes. Outside callers see it
        /// through the read-only view from Attributes.
        /// </summary>
        protected TypeAttributeCollection attributes = new TypeAttributeCollection();

        public MdpInstance(string name, string instancePath, IDataType type)
        {
            _name = name;
            _instancePath = instancePath;
            _type = type;
        }

        /// <summary>
        /// Leaves the type null, so TypeName returns this stored name, the size properties report 0
        /// and Category reports Struct.
        /// </summary>
        public MdpInstance(string name, string instancePath, string typeName)
        {
            _name = name;
            _instancePath = instancePath;
            _type = null;
            _typeName = typeName;
        }

        public DataTypeCategory Category
        {
            get
            {
                if (_type != null)
                {
                    return _type.Category;
                }

                // Without a resolved type, the instance is treated as a struct.
                return DataTypeCategory.Struct;
            }
        }

        public virtual int BitSize
        {
            get
            {
                if (_type != null)
                {
                    return _type.BitSize;
                }

                return 0;
            }
        }

        public virtual int ByteSize
        {
            get
            {
                if (_type != null)
                {
                    return _type.ByteSize;
                }

                return 0;
            }
        }

        public string Comment
        {
            get { return string.Empty; }
        }

        public IDataType DataType
        {
            get { return _type; }
        }

        public string InstanceName
        {
            get { return _name; }
        }

        public string InstancePath
        {
            get { return _instancePath; }
        }

        public bool IsBitType
        {
            get { return false; }
        }

        public bool IsByteAligned
        {
            // Reports false even though MdpDataType.IsByteAligned reports true, because this value
            // is not taken from the type.
            get { return false; }
        }

        public bool IsPointer
        {
            get { return (_type != null && _type.IsPointer); }
        }

        public bool IsReference
        {
            get { return (_type != null && _type.IsReference); }
        }

        public bool IsStatic
        {
            get { return false; }
        }

        public virtual int Size
        {
            get
            {
                if (_type != null)
                {
                    return _type.Size;
                }

                return 0;
            }
        }

        public string TypeName
        {
            get
            {
                if (_type != null)
                {
                    return _type.Name;
                }

                // Only the name-only constructor sets this field. An instance built through the
                // other constructor with a null IDataType therefore returns null here.
                return _typeName;
            }
        }

        public bool IsBound
        {
            get { return _symbolBinder != null; }
        }

        public IBinder Binder
        {
            get { return _symbolBinder; }
        }

        public TwinCAT.TypeSystem.ReadOnlyTypeAttributeCollection Attributes
        {
            get { return attributes.AsReadOnly(); }
        }

        public void Bind(IBinder binder) 
        {
            _symbolBinder = binder;
        }
    }
}
