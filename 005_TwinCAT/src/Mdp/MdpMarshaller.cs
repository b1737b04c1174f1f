/*
 * Marshals MDP RPC input parameters into a byte buffer on top of RpcMarshaller, handling only
 * primitive and string parameters. OnGetParameterSize and OnMarshalParameter both go through
 * getParameterSize. A parameter whose length is named by another parameter is therefore sized the
 * same way in both. Both unmarshal overrides throw NotSupportedException, so output parameters and
 * return values are not handled.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
    internal class MdpMarshaller : RpcMarshaller
    {
        public MdpMarshaller(MdpBinder resolver)
            : base(resolver)
        { }


        protected override int OnGetParameterSize(int parameterIndex, RpcMethodParameterCollection parameters, object[] parameterValues)
        {
            // Parameters must be MdpRpcMethodParameter instances; any other IRpcMethodParameter
            // makes this cast throw InvalidCastException.
            MdpRpcMethodParameter para = (MdpRpcMethodParameter)parameters[parameterIndex];
            return getParameterSize(para, parameters, parameterValues);
        }

            /// <summary>
            /// Size comes from the parameter's type unless another parameter is named as its
            /// length, in which case that parameter's current value is used, so the length argument
            /// must be passed as a value convertible to int.
            /// </summary>
            private int getParameterSize(MdpRpcMethodParameter para, RpcMethodParameterCollection parameters, object[] parameterValues)
            {
                int size = para.Size;
                if (!string.IsNullOrEmpty(para.LengthIsParameterName))
                {
                    // The length parameter is found by name, and its position in parameters is
                    // used to index parameterValues, so both must be in the same order. For
                    // example, parameters (text, len) with values ("abc", 16) give text a size of
                    // 16.
                    MdpRpcMethodParameter lengthPara = (MdpRpcMethodParameter)parameters.FirstOrDefault(x => x.Name == para.LengthIsParameterName);
                    int lenthIndex = parameters.IndexOf(lengthPara);
                    size = Convert.ToInt32(parameterValues[lenthIndex]);
                }
                return size;
            }

        protected override int OnMarshalIn(TwinCAT.TypeSystem.IRpcMethod method, object[] parameterValues, byte[] buffer, int offset)
        {
            return base.OnMarshalIn(method, parameterValues, buffer, offset);
        }

        protected override int OnMarshalOut(TwinCAT.TypeSystem.IRpcMethod method, byte[] data, int offset, out object[] values)
        {
            return base.OnMarshalOut(method, data, offset, out values);
        }

        protected override int OnMarshalParameter(int parameterIndex, RpcMethodParameterCollection parameters, IList<IDataType> parameterTypes, object[] parameterValues, byte[] buffer, int offset)
        {
            MdpRpcMethodParameter para = (MdpRpcMethodParameter)parameters[parameterIndex];

            // if the parameter is a LengthIsParameter then the size is stored in the appropriate parameter value
            int size = getParameterSize(para, parameters, parameterValues);


            // Parameter types must be MdpDataType so that the ADS type id is available for
            // primitive conversion.
            var paraType = (MdpDataType)parameterTypes[parameterIndex];
            var adsId = paraType.DataTypeId;

            int bytesMarshaled = 0;
            object value = parameterValues[parameterIndex];

            if (paraType.Category == DataTypeCategory.Primitive)
            {
                byte[] bytes = null;
                // Primitive values are converted by their ADS type id, not by the size from
                // getParameterSize.
                PrimitiveTypeConverter.Marshal(adsId, value, out bytes);
                bytesMarshaled = copyHelper(buffer, offset, bytes);
            }
            else if (paraType.Category == DataTypeCategory.String)
            {
                string s = (string)value;
                byte[] bytes = null;
                // The string is written as ANSI into a field of the computed size. A named length
                // parameter therefore controls how many bytes the string occupies.
                bytes = PlcStringConverter.MarshalAnsi(s, size);
                bytesMarshaled = copyHelper(buffer, offset, bytes);
            }
            else
            {
                // Structs, arrays and every other category are rejected, with the type's name in
                // the message.
                throw new MarshalException(string.Format("Cannot marshal complex type '{0}'", paraType.Name));
            }

            return bytesMarshaled;
        }

        protected override int OnUnmarshalParameter(int i, RpcMethodParameterCollection outParameters, IList<IDataType> outParameterTypes, byte[] buffer, int offset, ref object[] outValues)
        {
            throw new NotSupportedException();
        }

        public override int UnmarshalReturnValue(IRpcMethod method, IDataType returnType, byte[] buffer, int offset, out object returnValue)
        {
            throw new NotSupportedException();
        }
    }
}
