using System;

namespace TwinCAT.Mdp
{
    /// <summary>
    /// MDP name and ID
    /// </summary>
    internal class MdpModuleInfo
    {
        private int _index;
        private string _name;
        private ushort _mdpType;
        private ushort _mdpId;
        
        /// <summary>
        /// Initializes a new instance of the <see cref="MdpModuleInfo" /> class.
        /// </summary>
        /// <param name="moduleName">Name of the module.</param>
        /// <param name="moduleId">The module id.</param><param name="idx">Index of the module.</param>
        public MdpModuleInfo(string moduleName, uint moduleId, int idx)
        {
            this._name = moduleName;
            // The upper 16 bits of the module id are the module type and the lower 16 bits the
            // module id proper. Example: 0x00050003 gives type 5 and id 3.
            this._mdpType = (ushort)(((int)moduleId & 4294901760U) >> 16);
            this._mdpId = (ushort)(moduleId & ushort.MaxValue);
            this._index = idx;
        }

        public int Index
        {
            get
            {
                return this._index;
            }
        }

        public string Name
        {
            get
            {
                return this._name;
            }
        }

        public ModuleType Type
        {
            get
            {
                return (ModuleType)this._mdpType;
            }
        }


        public ushort Id
        {
            get
            {
                return this._mdpId;
            }
        }

        private uint BaseAddress
        {
            get
            {
                // The id is shifted into bits 20 and up of a 32-bit address; ids above 4095 lose
                // their top bits.
                return (uint)this._mdpId << 20;
            }
        }

        public uint GetAddress(ushort areaCode, ushort subIndex)
        {
            // Address layout: id in bits 20 to 31, area code ORed in from bit 16, subindex in the
            // low 16 bits. Example: id 3, area 1, subindex 2 gives 0x00310002. Area codes wider
            // than 4 bits overlap the id bits.
            return this.BaseAddress | (uint)areaCode << 16 | (uint)subIndex;
        }

        public ushort GetTableAddress(byte areaCode, byte tableId)
        {
            // Table address layout: area in bits 12 to 15, id in bits 4 to 11, table id in bits 0
            // to 3. Example: area 0x8, id 3, table 1 gives 0x8031. Values wider than their field
            // overlap the neighbouring field.
            return (ushort)((uint)areaCode << 12 | (uint)((int)this._mdpId << 4) | (uint)tableId);
        }

        public ushort GetModuleHeaderAddress()
        {
            // The module header is properties table 0.
            return this.GetPropertiesAddress(0);
        }

        public ushort GetPropertiesAddress(int index)
        {
            // Properties tables live in area 0x8, which fills bits 12 to 15 of the table address.
            return this.GetTableAddress((byte)0x8, (byte)index);
        }
    }
}
