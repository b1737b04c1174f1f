/*
 * Defines two struct types. A table struct also carries an area code and a table id. A module
 * struct carries a module type and its RPC method collection.
 */
using System.Collections.Generic;
using TwinCAT.TypeSystem;
using TwinCAT.Ads;

namespace TwinCAT.Mdp
{
    public class MdpTableStructType : MdpStructType, ITableType
    {
        private byte _tableId;
        private byte _areaCode;

        public MdpTableStructType(string name, byte areaCode, byte tableId, MemberCollection members)
            : base(name, members)
        {
            _tableId = tableId;
            _areaCode = areaCode;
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


    public class MdpModuleStructType : MdpStructType, IRpcCallableType
    {
        private int _moduleType;

        private RpcMethodCollection _methods;

        public MdpModuleStructType(string name, int moduleType, MemberCollection members, RpcMethodCollection methods)
            : base(name, members)
        {
            _moduleType = moduleType;
            _methods = methods;
        }

        public ModuleType ModuleType
        {
            // The stored int is cast straight to ModuleType, so values without a named member pass
            // through unchanged.
            get { return (ModuleType)_moduleType; }
        }

        public ReadOnlyRpcMethodCollection RpcMethods
        {
            get { return _methods.AsReadOnly(); }
        }

        public override bool HasRpcMethods
        {
            // True only for a non-null collection with at least one method, overriding the base
            // struct type's constant false.
            get { return (_methods != null && _methods.Count > 0); }
        }
    }
}
