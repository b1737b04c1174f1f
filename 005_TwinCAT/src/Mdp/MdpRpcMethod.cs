/*
 * Describes MDP RPC methods and their parameters. Each method holds an area code, a table id, and
 * separate input and output parameter collections. Every parameter reports itself as an input and
 * takes its size and type name from its MdpDataType. A parameter may also name another parameter
 * that supplies its length at call time, which MdpMarshaller reads.
 */
using System.Collections.Generic;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
    public class MdpRpcMethodParameter : IRpcMethodParameter
    {
        private MdpDataType _type;
        private string _name;

        private string _lengthParameterName;

        public MdpRpcMethodParameter(string name, MdpDataType type, string lengthIsParameter)
        {
            _name = name;
            _type = type;
            _lengthParameterName = lengthIsParameter;
        }

        public string Name
        {
            get { return _name; }
        }

        public MethodParamFlags ParameterFlags
        {
            // Fixed to In for every parameter; outputs are kept in a separate collection on the
            // method instead.
            get { return MethodParamFlags.In; }
        }

        public int Size
        {
            get { return _type.Size; }
        }

        public string TypeName
        {
            get { return _type.Name; }
        }

        public string LengthIsParameterName
        {
            get { return _lengthParameterName; }
        }
    }

    public class MdpRpcMethod : IRpcMethod
    {
        private ushort _areaCode;
        private byte _id;
        private string _name;

        /// <summary>
        /// The constructor replaces this initial empty collection with its inputs argument.
        /// </summary>
        RpcMethodParameterCollection _parameters = new RpcMethodParameterCollection();
        RpcMethodParameterCollection _outputParameters;


        public MdpRpcMethod(string name, byte areaCode, byte stoID, RpcMethodParameterCollection inputs, RpcMethodParameterCollection outputs)
        {
            _name = name;
            // The byte area code is widened into a ushort field.
            _areaCode = areaCode;
            _id = stoID;
            _parameters = inputs;
            _outputParameters = outputs;
        }

        public ushort AreaCode
        {
            get { return _areaCode; }
        }

        public byte TableId
        {
            get { return _id; }
        }

        public string Comment
        {
            get { return string.Empty; }
        }

        public bool IsVoid
        {
            // Only a null output collection makes the method void. An empty one is not void, but
            // it still yields an empty ReturnType and a ReturnTypeSize of 0.
            get { return _outputParameters == null; }
        }

        public string Name
        {
            get { return _name; }
        }

        public ReadOnlyMethodParameterCollection Parameters
        {
            get { return _parameters.AsReadOnly(); }
        }

        public string ReturnType
        {
            get
            {
                if (_outputParameters != null && _outputParameters.Count > 0)
                {
                    // The first output parameter is taken as the return value. For example,
                    // outputs whose first entry has a 4-byte type give a ReturnTypeSize of 4.
                    return _outputParameters[0].TypeName;
                }
                else
                {
                    return string.Empty;
                }
            }
        }

        public int ReturnTypeSize
        {
            get
            {
                if (_outputParameters != null && _outputParameters.Count > 0)
                {
                    return _outputParameters[0].Size;
                }
                return 0;
            }
        }
    }
}
