using System;
using System.Collections.Generic;

using TwinCAT.TypeSystem;
using TwinCAT.TypeSystem.Generic;

namespace TwinCAT.Mdp
{
    /// <summary>
    /// Represents a struct instance.
    /// </summary>
    /// <threadsafety static="false" instance="false" />
    public class MdpStructInstance : MdpSymbol, IRpcStructInstance
    {
        #region Ctor

        /// <summary>
        /// Constructs a MdpStructInstance.
        /// </summary>
        public MdpStructInstance(string name, string path, IStructType type, ISymbol parent, ISymbolFactoryServices services)
            : base(name, path, type, parent, services)
        {
        }
        #endregion Ctor

        /// <summary>
        /// Gets whether the struct type supports RPC methods.
        /// </summary>
        public bool HasRpcMethods
        {
            get
            {
                MdpModuleStructType dataType = this.DataType as MdpModuleStructType;
                // Only module struct types carry RPC methods; any other struct type reports none.
                return (dataType != null && dataType.HasRpcMethods);
            }
        }

        /// <summary>
        /// The explitit Member Instances of a <see cref="MdpStructInstance"/>.
        /// A member instance is either an attribute, a field, a property or a method.
        /// </summary>
        /// <value>The member instances of this MdpStructInstance.</value>
        public ReadOnlySymbolCollection MemberInstances
        {
            get { return this.SubSymbols; }
        }

        /// <summary>
        /// Gets the ADS RPC methods this structured data type supports.
        /// </summary>
        /// <value>The ADS RPC method instances.</value>
        public ReadOnlyRpcMethodCollection RpcMethods
        {
            get
            {
                MdpModuleStructType dataType = this.DataType as MdpModuleStructType;
                if (dataType != null)
                    return dataType.RpcMethods;
                else
                    return new RpcMethodCollection().AsReadOnly();
            }
        }

        #region IRpcCallableInstance Members

        /// <summary>
        /// Invokes an RPC method with the specified name and parameters.
        /// </summary>
        /// <param name="methodName">Name of the RPC method.</param>
        /// <param name="parameters">The parameters.</param>
        /// <returns>The result of the RPC method call.</returns>
        public object InvokeRpcMethod(string methodName, object[] parameters)
        {
            object result;
            // A nonzero value is an ADS error code; it is not included in the thrown exception.
            int err = this.TryInvokeRpcMethod(methodName, parameters, out result);

            if (err != 0)
                throw new Core.ErrorException("Invoke failed!");

            return result;
        }

        /// <summary>
        /// Tries to invoke an RPC method with the specified name and parameters.
        /// </summary>
        /// <param name="method">The RPC method.</param>
        /// <param name="args">The parameters.</param>
        /// <param name="result">next result follows</param>
        /// <returns>Zero in case of success otherwise an ADS error code is returned.</returns>
        public int TryInvokeRpcMethod(IRpcMethod method, object[] args, out object result)
        {
            DateTime dtUtc;
            // The value accessor must implement IAccessorRpc, otherwise this cast throws; the UTC
            // timestamp from the call is discarded.
            return ((ValueAccess.IAccessorRpc)this.ValueAccessor).TryInvokeRpcMethod(this, method, args, out result, out dtUtc);
        }

        /// <summary>
        /// Tries to invoke an RPC method with the specified name and parameters.
        /// </summary>
        /// <param name="methodName">Name of the method.</param>
        /// <param name="args">The parameters.</param>
        /// <param name="result">next result follows</param>
        /// <returns>Zero in case of success otherwise an ADS error code is returned.</returns>
        public int TryInvokeRpcMethod(string methodName, object[] args, out object result)
        {
            // This assumes the data type is a module struct type; for any other struct the cast
            // gives null and the lookup throws.
            IRpcMethod rpcMethod = (this.DataType as MdpModuleStructType).RpcMethods[methodName];
            return this.TryInvokeRpcMethod(rpcMethod, args, out result);
        }

        /// <summary>
        /// Converts the <see cref="MdpStructInstance"/> into a ISymbol collection. This emulates an implicit.
        /// </summary>
        /// <param name="parentSymbol">The Symbol embedding this data type instance.</param>
        /// <returns>The list of resulting ISymbol objects.</returns>
        protected override ISymbolCollection OnCreateSubSymbols(ISymbol parentSymbol)
        {
            ISymbolCollection symbols = null;

            IStructType structDt = (IStructType)this.DataType;
            if (structDt != null)
            {
                // Members become field instances; MemberInstances and SubSymbols expose this
                // collection.
                symbols = FactoryServices.SymbolFactory.CreateFieldInstances(this, structDt);
            }
            else
            {
                symbols = new SymbolCollection(InstanceCollectionMode.Names);
            }

            return symbols;
        }
        #endregion
    }
}
