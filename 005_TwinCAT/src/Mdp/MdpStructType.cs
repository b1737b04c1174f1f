/*
 * Describes an MDP struct as a non-primitive type with byte size -1 and ADST_BIGTYPE. It holds a
 * member collection and has no base type.
 */
using System.Collections.Generic;
using TwinCAT.TypeSystem;
using TwinCAT.Ads;



namespace TwinCAT.Mdp
{
    public class MdpStructType : MdpDataType, IStructType
    {
        private MemberCollection _members;

        public MdpStructType(string name, MemberCollection members)
            : base(DataTypeCategory.Struct, name, -1, PrimitiveTypeFlags.None, AdsDatatypeId.ADST_BIGTYPE)
        {
            _members = members;
        }

        public ReadOnlyMemberCollection AllMembers
        {
            // AllMembers and Members return read-only views of the same collection, since there is
            // no base type to contribute members.
            get { return _members.AsReadOnly(); }
        }

        public IDataType BaseType
        {
            get { return null; }
        }

        public string BaseTypeName
        {
            get { return string.Empty; }
        }

        public virtual bool HasRpcMethods
        {
            // Virtual so that the module struct type can report its RPC methods.
            get { return false; }
        }

        public ReadOnlyMemberCollection Members
        {
            get
            {
                return _members.AsReadOnly();
            }
        }
    }
}
