/*
 * Represents a member of an MDP struct type whose instance path is simply its name, keeping a link
 * to the owning struct. Offsets are not tracked: all three offset properties return -1.
 */
using System;
using System.Diagnostics;
using TwinCAT.TypeSystem;
using TwinCAT.Ads;


namespace TwinCAT.Mdp
{
    [DebuggerDisplay("Name = {InstancePath}, Offset = {Offset}, Size = {Size}, Type = {TypeName}, Category = {DataType.Category}")]
    public class MdpMember : MdpInstance, IMember
    {
        private MdpStructType _parentType;

        /// <summary>
        /// Passes the name as both instance name and instance path, so a member's path does not
        /// include its parent.
        /// </summary>
        public MdpMember(string name, IDataType memberType, MdpStructType structType)
            : base(name, name, memberType)
        {
            _parentType = structType;
        }

        public MdpMember(string name, string typeName, MdpStructType structType)
            : base(name, name, typeName)
        {
            _parentType = structType;
        }

        public int BitOffset
        {
            get { return -1; }
        }

        public int ByteOffset
        {
            get { return -1; }
        }

        public int Offset
        {
            get { return -1; }
        }

        public IDataType ParentType
        {
            get { return _parentType; }
        }
    }
}
