using System;
using System.Collections.Generic;
using System.Linq;

using TwinCAT.TypeSystem;
using TwinCAT.TypeSystem.Generic;

namespace TwinCAT.Mdp
{
    /// <summary>
    /// Represents an array instance.
    /// </summary>
    /// <threadsafety static="false" instance="false" />
    public class MdpArrayInstance : MdpSymbol, IArrayInstance
    {
        #region Ctor

        /// <summary>
        /// Constructs a MdpArrayInstance.
        /// </summary>
        public MdpArrayInstance(string name, string path, IArrayType type, ISymbol parent, ISymbolFactoryServices services)
            : base(name, path, type, parent, services)
        {
        }
        #endregion Ctor

        #region IArrayInstance Members

        /// <summary>
        /// Gets the <see cref="ReadOnlyDimensionCollection"/> of this array instance.
        /// </summary>
        /// <value>A collection of <see cref="IDimension"/>,</value>
        public ReadOnlyDimensionCollection Dimensions
        {
            get { return ((IArrayType)_type).Dimensions; }
        }

        /// <summary>
        /// Gets the collection of array elements.
        /// </summary>
        /// <value>A collection of <see cref="ISymbol"/>.</value>
        public ReadOnlySymbolCollection Elements
        {
            get { return this.SubSymbols; }
        }

        /// <summary>
        /// Gets the element type of this array.
        /// </summary>
        /// <value>The data type.</value>
        public IDataType ElementType
        {
            get { return ((IArrayType)this._type).ElementType; }
        }

        #endregion

        #region IArrayInstance Members

        /// <summary>
        /// Gets an element at the specified indices. If the indices are invalid an exception is thrown.
        /// </summary>
        /// <param name="indices">The list of indices.</param>
        /// <param name="symbol">. Is set to null, if return code is false.</param>
        /// <returns>false, if an invalid index was specified, otherwise true.</returns>
        public bool TryGetElement(int[] indices, out ISymbol symbol)
        {
            // Indices are checked against the array type before conversion, so an out-of-range
            // index yields false here instead of an exception from the subindex lookup.
            if (ArrayIndexConverter.TryCheckIndices(indices, (IArrayType)(MdpArrayType)this.DataType))
            {
                // The indices are flattened to a single position in SubSymbols, so the element
                // order produced by CreateArrayElementInstances must match this conversion.
                int subIdx = ArrayIndexConverter.IndicesToSubIndex(indices, (IArrayType)this.DataType);
                symbol = this.SubSymbols[subIdx];
                return true;
            }
            symbol = null;
            return false;
        }

        /// <summary>
        /// Converts the array into a ISymbol collection.
        /// </summary>
        /// <param name="parentSymbol">The Symbol embedding this data type instance.</param>
        /// <returns>The list of resulting ISymbol objects.</returns>
        protected override ISymbolCollection OnCreateSubSymbols(ISymbol parentSymbol)
        {
            ISymbolCollection symbols = null;

            IArrayType arrayDt = (IArrayType)this.DataType;
            if (arrayDt != null)
            {
                // SubSymbols is built from this collection, and Elements and TryGetElement index
                // into it.
                symbols = FactoryServices.SymbolFactory.CreateArrayElementInstances(this, arrayDt);
            }
            else
            {
                symbols = new SymbolCollection(InstanceCollectionMode.Names);
            }

            return symbols;
        }

        #endregion
            
        /// <summary>
        /// Gets an element at the specified indices. If the indices are invalid an exception is thrown.
        /// </summary>
        /// <param name="jaggedIndices">The list of indices.</param>
        /// <param name="symbol">. Is set to null, if return code is false.</param>
        /// <returns>false, if an invalid index was specified, otherwise true.</returns>
        public bool TryGetElement(IList<int[]> jaggedIndices, out ISymbol symbol)
        {
            if(jaggedIndices == null)
                throw new ArgumentNullException("jaggedIndices");
            // More index arrays than jagged levels cannot be resolved and is rejected up front;
            // fewer is allowed and returns an intermediate array element.
            if(((IArrayType)this.DataType).JaggedLevel < jaggedIndices.Count)
                throw new ArgumentOutOfRangeException("jaggedIndices");
            bool result = true;
            IArrayInstance curArray = this;
            ISymbol curSymbol = null;

            symbol = null;

            for(int i = 0 ; i < jaggedIndices.Count ; i++)
            {
                // Each index array selects within one jagged level; its result becomes the array
                // searched by the next index array.
                result &= curArray.TryGetElement(jaggedIndices[i], out curSymbol);
                if(!result)
                    break;
                // If an element is not itself an array, curArray becomes null, so a following
                // index array would fail; the level check above keeps the count within the nesting
                // depth.
                curArray = curSymbol as IArrayInstance;
            }

            // An empty index list skips the loop and returns true with a null symbol.
            if(result)
            {
                symbol = curSymbol;
            }

            return result;
        }

        /// <summary>
        /// Gets the jagged dimension level of this instance.
        /// </summary>
        public int JaggedLevel
        {
            get { return ((IArrayType)this.DataType).JaggedLevel; }
        }
    }
}
