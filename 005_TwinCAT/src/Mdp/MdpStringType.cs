/*
 * Describes an MDP string type as an ADST_STRING system type whose byte size is the length passed
 * in, using Encoding.Default.
 */
using System;
using System.Text;
using TwinCAT.Ads;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
    public class MdpStringType : MdpDataType, IStringType
    {
        public MdpStringType(string name, int length)
            : base(DataTypeCategory.String, name, length, PrimitiveTypeFlags.System,
            AdsDatatypeId.ADST_STRING)
        { } 

        public Encoding Encoding
        {
            get { return Encoding.Default; }
        }

        public bool IsFixedLength
        {
            get { return false; }
        }

        public int Length
        {
            // Reports -1 whatever length was given; that length only appears as ByteSize.
            get { return -1; }
        }
    }
}
