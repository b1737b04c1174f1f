using System;
using System.Collections.Generic;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
    /// <summary>
    /// Represents an array type.
    /// </summary>
    /// <threadsafety static="true" instance="false" />
    public class MdpArrayType : MdpDataType, IArrayType
    {
		private IDataType _elementType;
		protected DimensionCollection dims;

        /// <summary>
        /// Constructs a <see cref="MdpArrayType"/> with the specified values.
        /// </summary>
        /// <param name="name">The name of the array type.</param>
        /// <param name="dims">The dimensions of the array.</param>
        /// <param name="elementType">The array element type.</param>
		public MdpArrayType(string name, DimensionCollection dims, MdpDataType elementType)
            : base(DataTypeCategory.Array,
                   name,
                   dims.ElementCount * elementType.Size,
                   PrimitiveTypeFlags.None,
                   Ads.AdsDatatypeId.ADST_BIGTYPE)
		{
            this.dims = dims;
			_elementType = elementType;
		}

        #region IArrayType Members

        /// <summary>
        /// Gets the dimensions of this array.
        /// </summary>
        /// <value>The dimensions.</value>
		public ReadOnlyDimensionCollection Dimensions
		{
			get { return dims.AsReadOnly(); }
		}

        /// <summary>
        /// Gets the element type of this array.
        /// </summary>
        /// <value>The type of the element.</value>
		public IDataType ElementType
		{
			get { return _elementType; }
		}

		/// <summary>
        /// Gets whether the array type is a jagged array.
		/// </summary>
        /// <value><c>true</c> if this array is jagged; otherwise <c>false</c>.</value>
        /// <example>
        /// An array type that consists ot first - an array type - and second - a normal type either a struct or
        /// another basic type - is a jagged array type.</example>
		public bool IsJagged
		{
			// Jagged means at least one nested array level, i.e. the element type is itself an
			// array.
			get { return this.JaggedLevel > 1; }
		}

        /// <summary>
        /// Gets the jagged level of this array type.
        /// </summary>
        /// <value>The jagged level.</value>
        /// <example>
        /// The jagged level of an array of a basic type equals one (1). The jagged level of an array of array of a basic type equals two (2).
        /// </example>
        public int JaggedLevel
        {
            get
            {
                int level = 1;
                IArrayType current = this;

				// The level grows by one for each nested array element type; for example an array
				// of array of INT gives 2.
				while (current.ElementType != null && current.ElementType.Category == DataTypeCategory.Array)
				{
					level++;
                    current = (IArrayType)current.ElementType;
				}
                
                return level;
            }
        }

        #endregion


    }
}
