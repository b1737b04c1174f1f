/*
 * Describes members that live in an MDP table. Each one is addressed by a table index and a
 * subindex and is linked to its parent struct and to the module struct that owns it.
 * MdpDynamicTableMember extends it for entries whose length comes from another table. Both types
 * forward the typed and name-only forms to MdpMember.
 */
using System;
using System.Diagnostics;
using System.Linq;
using TwinCAT.TypeSystem;
using TwinCAT.Ads;

namespace TwinCAT.Mdp
{
    [DebuggerDisplay("Name = {InstancePath}, Offset = {Offset}, Size = {Size}, Type = {TypeName}, Category = {DataType.Category}")]
    public class MdpTableMember : MdpMember
    {
        private MdpStructType _parentType;
        ushort _tableIndex;
        /// <summary>
        /// Held as a byte, so subindexes above 255 cannot be stored; SubIndex widens the value to
        /// ushort.
        /// </summary>
        byte _subIndex;

        MdpModuleStructType _moduleType;

        public ushort TableIndex
        {
            get { return _tableIndex; }
        }

        public ushort SubIndex
        {
            get { return _subIndex; }
        }

        /// <summary>
        /// The owning module, which is separate from the parent struct passed to MdpMember.
        /// </summary>
        public MdpModuleStructType Module
        {
            get { return _moduleType; }
        }

        /// <summary>
        /// Takes the resolved member type. The overload below takes only a type name and leaves the
        /// type null, as in MdpInstance.
        /// </summary>
        public MdpTableMember(string name, ushort tableIndex, byte subIndex, IDataType memberType, MdpModuleStructType moduleType, MdpStructType structType)
            : base(name, memberType, structType)
        {
            _parentType = structType;
            _tableIndex = tableIndex;
            _subIndex = subIndex;
            _moduleType = moduleType;
        }

        public MdpTableMember(string name, ushort tableIndex, byte subIndex, string typeName, MdpModuleStructType moduleType, MdpStructType structType)
            : base(name, typeName, structType)
        {
            _parentType = structType;
            _tableIndex = tableIndex;
            _subIndex = subIndex;
            _moduleType = moduleType;
        }
    }

    /// <summary>
    /// A Table member that takes its length from another table
    /// e.g. strings
    /// </summary>
    public class MdpDynamicTableMember : MdpTableMember
    {
        public MdpDynamicTableMember(string name, ushort tableIndex, byte subIndex, IDataType memberType,
            MdpModuleStructType moduleType, MdpStructType structType, byte lengthTableIndex)
            : base(name, tableIndex, subIndex, memberType, moduleType, structType)
        { }

        public MdpDynamicTableMember(string name, ushort tableIndex, byte subIndex, string typeName,
            MdpModuleStructType moduleType, MdpStructType structType, byte lengthTableIndex)
            : base(name, tableIndex, subIndex, typeName, moduleType, structType)
        { }
    }
}
