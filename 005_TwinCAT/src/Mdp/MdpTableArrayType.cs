/*
 * Describes an MDP table stored as an array type, adding the table's area code and table id to
 * MdpArrayType.
 */
using TwinCAT.TypeSystem;
using TwinCAT.Ads;


namespace TwinCAT.Mdp
{
    public class MdpTableArrayType : MdpArrayType, ITableType
    {
        private byte _tableId;
        private byte _areaCode;

        public MdpTableArrayType(string name, byte areaCode, byte tableId, DimensionCollection dims, MdpDataType elementType)
            : base(name, dims, elementType)
        {
            _tableId = tableId;
            _areaCode = areaCode;
        }

        internal void SetDimensions(int length)
        {
            // Replaces the whole dimension collection with a single Dimension(0, length),
            // discarding whatever dimensions the constructor received.
            var d = new Dimension(0, length);
            var dims = new DimensionCollection();
            dims.Add(d);
            this.dims = dims;
        }

        public byte TableId
        {
            get { return _tableId; }
        }

        public byte AreaCode
        {
            get { return _areaCode; }
        }
    }
}
