using System;
using System.Collections.Generic;
using System.Linq;

using TwinCAT.Ads;
using TwinCAT.TypeSystem;
using TwinCAT.ValueAccess;

namespace TwinCAT.Mdp
{
    internal class MdpValueFactory : ValueFactory
    {
        MdpSession _session;
        IList<MdpModuleInfo> _modules;
        ModulesReaderService _moduleReaderService;

        internal MdpValueFactory(MdpSession session, ValueCreationMode mode)
            : base(mode)
        {
            _session = session;
            _moduleReaderService = PlugInFramework.SingletonPlugIn<ModulesReaderService>.Instance;
        }

        internal IList<MdpModuleInfo> Modules
        {
            get
            {
                // Modules are read from the device lazily on first access and cached until
                // ReloadModules is called.
                if (_modules == null)
                    this.ReloadModules();

                return _modules;
            }
        }

        internal void ReloadModules()
        {
            _modules = _moduleReaderService.ReadModules(_session, new Core.NullProgress());
        }

        /// <summary>
        /// The returned object is the value read; it stays null when no table or module instance
        /// is found or the branch reads nothing.
        /// </summary>
        public override object CreateValue(ISymbol symbol, byte[] rawData, int offset, DateTime utcTime)
        {
            int errOut = -1;
            int objSize = -1;
            object val = null;

            MdpSymbol instTable = GetTableInstance(symbol);
            MdpSymbol instModule = GetModuleInstance(symbol);

            // should be pretty save against different devices
            if (instTable != null && instModule != null)
            {
                ITableType dtTable = (ITableType)instTable.DataType;
                MdpModuleStructType dtModule = (MdpModuleStructType)instModule.DataType;
                // Exactly one loaded module must match the module type, otherwise Single throws.
                ushort tableAddress = Modules
                    .Single(module => { return module.Type == dtModule.ModuleType; })
                    .GetTableAddress(dtTable.AreaCode, dtTable.TableId);

                MdpAccessorReader rdr = new MdpAccessorReader( _session );

                if (instTable.Category == DataTypeCategory.Struct)
                {
                    // The symbol's instance name must match exactly one table member, otherwise
                    // Single throws.
                    MdpTableMember mbrTbl = (MdpTableMember)((MdpTableStructType)instTable.DataType).Members.Single(m => m.InstanceName == symbol.InstanceName);
                    if (mbrTbl is MdpDynamicTableMember)
                    {
                        // if the current symbol is a primitive type but not an array
                        if (symbol.IsPrimitiveType)
                        {
                            ushort num; // read the item count from the object at subIndex 0
                            // Dynamic table members store their element count at subindex 0; the
                            // array is read only after that count is read successfully.
                            errOut = (int)rdr.TryReadValue(tableAddress, (ushort)0, out num);
                            if (errOut == 0) // if it worked.
                            {
                                // read the table member at subIndex and num is the length of the item
                                errOut = (int)rdr.TryReadArrayValue(tableAddress, mbrTbl.SubIndex, (MdpDataType)symbol.DataType, num, out val, out objSize);
                            }
                        }
                    }
                    else
                    {
                        val = null;

                        if (symbol.IsPrimitiveType)
                        {
                            // returns the consumed bytes
                            objSize = valueConverter.Unmarshal(symbol, rawData, offset, out val);
                        }
                        else
                        {
                            // put the raw bytes into that
                            val = rawData;
                        }
                    }
                }
                else if (instTable.Category == DataTypeCategory.Array)
                {
                    MdpTableArrayType dtArray = (MdpTableArrayType)instTable.DataType;
                    MdpDataType dtElement = (MdpDataType)dtArray.ElementType;

                    // if the current symbol is a primitive type but not an array
                    if (symbol.IsPrimitiveType)
                    {
                        ushort num; // read the item count from the object at subIndex 0
                        // Array tables hold the count at subindex 0 and the elements starting at
                        // subindex 1.
                        errOut = (int)rdr.TryReadValue(tableAddress, (ushort)0, out num);
                        if (errOut == 0) // if it worked. 
                        {
                            // read the table member at subIndex and num is the length of the item
                            errOut = (int)rdr.TryReadArrayValue(tableAddress, (ushort)1, (MdpDataType)dtArray.ElementType, num, out val, out objSize);
                        }
                    }
                }
            }

            return val;
         }

        public override object CreateValue(ISymbol symbol, byte[] rawData, int offset, IValue parent)
        {
            return base.CreateValue(symbol, rawData, offset, parent);
        }

        internal MdpModuleStructType GetModuleStructType(ISymbol symbol)
        {
            return (MdpModuleStructType)((IInstance)GetModuleInstance(symbol)).DataType;
        }

        internal MdpTableStructType GetTableStruct(ISymbol symbol)
        {
            return (MdpTableStructType)((IInstance)GetTableInstance(symbol)).DataType;
        }

        /// <summary>
        /// Walks up the parent chain to the nearest module struct instance; returns null when there
        /// is none.
        /// </summary>
        internal MdpSymbol GetModuleInstance(ISymbol symbol)
        {
            MdpSymbol instModule = null;
            ISymbol current = symbol;
            // how to find upwards only using the interface? use Parent property
            while (current != null && !(current.DataType is MdpModuleStructType))
                current = current.Parent;
            if (current != null)
            {
                // Dynamic wrappers are unwrapped so the underlying symbol can be cast to
                // MdpSymbol.
                DynamicSymbol ds = current as DynamicSymbol;
                if (ds != null)
                    instModule = (MdpSymbol)ds.Unwrap();
                else
                    instModule = (MdpSymbol)current;
            }
            return instModule;
        }

        internal MdpSymbol GetTableInstance(ISymbol symbol)
        {
            MdpSymbol instTable = null;
            ISymbol current = symbol;
            // how to find upwards only using the interface? use Parent property
            while (current != null && !((current.DataType is MdpTableStructType) || (current.DataType is MdpTableArrayType)))
                current = current.Parent;
            if (current != null)
            {
                DynamicSymbol ds = current as DynamicSymbol;
                if (ds != null)
                    instTable = (MdpSymbol)ds.Unwrap();
                else
                    instTable = (MdpSymbol)current;
            }
            return instTable;
        }    
        
        
    }
}
