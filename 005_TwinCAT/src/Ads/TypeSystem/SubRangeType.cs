/*
 * Describes a subrange data type by its base type name, lower bound and element count, and
 * resolves the base type lazily through the inherited resolver on first access to BaseType. That
 * resolution also copies the base type's size (the bit size for bit types) and flags. Until
 * BaseType or ManagedType has been read, size keeps its constructor value.
 */
using System;
using TwinCAT.Ads.Internal;
using System.ComponentModel;
using TwinCAT.Ads.TypeSystem;
using TwinCAT.TypeSystem;

namespace TwinCAT.Ads.TypeSystem
{
    internal sealed class SubRangeType : DataType, ISubRangeType
    {
        IDataType baseType;
        string baseTypeName = String.Empty;

        int _elements = -1;
        int _lowerBound;

		[EditorBrowsable(EditorBrowsableState.Never)]
        internal SubRangeType(string name, string baseType, int lowerBound, int upperBound)
        {
            this.category = DataTypeCategory.SubRange;
            this.baseTypeName = baseType;
            this.size = 0;
            this.name = name;
            this._lowerBound = lowerBound;

            // Both bounds are counted: 0..9 gives 10 elements, and 5..5 gives 1.
            this._elements = (upperBound - lowerBound) + 1;
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        internal SubRangeType(AdsDataTypeEntry entry, string baseType, int lowerBound, int upperBound)
            : base(DataTypeCategory.SubRange, entry)
        {
            this.baseTypeName = baseType;
            this._lowerBound = lowerBound;

            this._elements = (upperBound - lowerBound) + 1;
        }

        #region ISubRangeType Members

        public IDataType BaseType
        {
            get
            {
                // The field stays null until resolution succeeds, so a failed lookup is retried on
                // every access and returns null.
                if (baseType == null)
                {
                    IDataType baseType;

                    if (resolver.TryResolveType(baseTypeName, out baseType))
                    {
                        this.baseType = baseType;

                        // Throws InvalidCastException if the resolver yields an IDataType that is
                        // not a DataType.
                        DataType resolvedBaseType = (DataType)this.baseType;

                        if (resolvedBaseType.IsBitType)
                            this.size = resolvedBaseType.BitSize;
                        else
                            this.size = resolvedBaseType.Size;

                        flags = resolvedBaseType.Flags;
                    }
                }

                return baseType;
            }
        }

        public int LowerBound
        {
            get { return _lowerBound; }
        }

        public int ElementCount
        {
            get { return _elements; }
        }

        #endregion
        public override Type ManagedType
        {
            get
            {
                if (dotnetType == null)
                {
                    // Reading BaseType here triggers resolution; an unresolved base leaves
                    // ManagedType null and uncached.
                    DataType baseType = (DataType)BaseType;

                    if (baseType != null)
                        dotnetType = baseType.ManagedType;
                }

                return dotnetType;
            }
        }

    }
}
