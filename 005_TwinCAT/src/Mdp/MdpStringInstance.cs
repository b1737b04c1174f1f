using System.Text;
using System.Diagnostics;

using TwinCAT.TypeSystem;
using TwinCAT.TypeSystem.Generic;

namespace TwinCAT.Mdp
{
    /// <summary>
    /// Represents a string instance.
    /// </summary>
    /// <threadsafety static="false" instance="false" />
    public class MdpStringInstance : MdpSymbol, IStringInstance
    {
        #region Ctor

        /// <summary>
        /// Constructs an MdpStringInstance.
        /// </summary>
        public MdpStringInstance(string name, string path, IStringType type, ISymbol parent, ISymbolFactoryServices services)
            : base(name, path, type, parent, services)
        {
        }
        #endregion Ctor

        #region IStringInstance implementation

        /// <summary>
        /// Gets the encoding used within the string or to null, if the encoding is not specified.
        /// </summary>
        /// <value><see cref="System.Text.Encoding" /> of this string or <c>null</c>.</value>
        public Encoding Encoding
        {
            get { return ((IStringType)this.DataType).Encoding; }
        }

        /// <summary>
        /// Returns whether the type is a fixed length instance or a variable length instance.
        /// </summary>
        /// <value><c>true</c> if this string instance is fixed length, <c>false</c> if not.</value>
        public bool IsFixedLength
        {
            get { return ((IStringType)this.DataType).IsFixedLength; }
        }
        #endregion

        /// <summary>
        /// -1 marks a variable length string whose size has not been set yet; Size and ByteSize
        /// then return -1.
        /// </summary>
        private int _size = -1;

        /// <summary>
        /// Only variable length strings take a size; for fixed length strings the call is ignored
        /// in release builds.
        /// </summary>
        internal void SetSize(int sz)
        {
            Debug.Assert(!this.IsFixedLength);
            if (!this.IsFixedLength)
                _size = sz;
        }

        /// <summary>
        /// Gets the size of the structured data type in bytes.
        /// </summary>
        public override int Size
        {
            get
            {
                if (this.IsFixedLength)
                    return base.Size;
                else
                    return _size;
            }
        }

        /// <summary>
        /// Gets the size of the value in bits.
        /// </summary>
        /// <value>The size in bits.</value>
        public override int BitSize
        {
            get
            {
                if (this.IsFixedLength)
                    return base.BitSize;
                else
                    return _size * 8;
            }
        }

        /// <summary>
        /// Gets the size of the value in bytes. If the last 8 bit are used, the last byte is counted too.
        /// </summary>
        /// <value>The size in bytes.</value>
        public override int ByteSize
        {
            get
            {
                if (this.IsFixedLength)
                    return base.ByteSize;
                else
                    return _size;
            }
        }
    }
}
