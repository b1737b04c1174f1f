using TwinCAT.TypeSystem;
using TwinCAT.TypeSystem.Generic;

namespace TwinCAT.Mdp
{
    /// <summary>
    /// Represents a virtual struct instance (of a module instance).
    /// </summary>
    /// <threadsafety static="false" instance="false" />
    public class MdpVirtualStructInstance : MdpStructInstance, IVirtualStructInstance
    {
        /// <summary>
        /// The collection of member instances.
        /// </summary>
        protected SymbolCollection memberInstances;

        /// <summary>
        /// Constructs a <see cref="MdpVirtualStructInstance"/> with the specified name, full name, type and parent.
        /// </summary>
        public MdpVirtualStructInstance(string name, string path, ISymbol parent, ISymbolFactoryServices services)
            : base(name, path, null, parent, services)
        {
            // Members are collected through AddMember and served as the subsymbols, since this
            // instance has no data type of its own.
            memberInstances = new SymbolCollection();
        }

        /// <summary>
        /// The instance only groups members and has no readable value of its own.
        /// </summary>
        public override bool HasValue
        {
            get { return false; }
        }

        /// <summary>
        /// Adds a member instance to this virtual struct instance.
        /// </summary>
        /// <param name="memberInstance">The member instance to add.</param>
        /// <param name="parent">The new parent virtual struct instance.</param>
        /// <returns><c>true</c> on success, otherwise <c>false</c>.</returns>
        public bool AddMember(ISymbol memberInstance, IVirtualStructInstance parent)
        {
            // The parent argument is not used and duplicates are not checked here; the result is
            // always true.
            memberInstances.Add(memberInstance);
            return true;
        }

        /// <summary>
        /// Create all subtypes.
        /// </summary>
        protected override ISymbolCollection OnCreateSubSymbols(ISymbol parentSymbol)
        {
            return this.memberInstances;
        }
    }
}
