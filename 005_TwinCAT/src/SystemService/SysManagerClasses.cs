/*
 * Holds the managed form of an add-remote request and its per-entry add-net-id records. The byte
 * layout that is actually sent or read is produced field by field by AdsSysAddRemoteMarshaler,
 * which uses the cb fields as the lengths of the strings that follow.
 */
using System.Runtime.InteropServices;
using TwinCAT.Ads;

namespace TwinCAT.SystemService
{
	[StructLayout(LayoutKind.Sequential)]
    struct AdsSysAddNetId
    {
        /// <summary>
        /// Takes six bytes in the native block, copied to and from a 6-element array.
        /// </summary>
        public byte[]            netId;
        public byte[]            reserved1;
        public AdsSysAddrRemoteFlag    dwFlags;
        public uint              cbName;
        [MarshalAs(UnmanagedType.ByValTStr,SizeConst=1)]
        public string            name;
    };
	
	/// <summary>
    /// 	<para>Data structure for the AdsSysServerAddRemote() function.</para>
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    struct AdsSysAddRemoteRequest
    {
        public byte[]                netId;
        public AdsTransportType             nTransType;
        public AdsSysAddrRemoteFlag              dwFlags;
        public uint                  nTimeout;
        public uint                  reserved1;
        public uint                  reserved2;
        public uint                  reserved3;
        public uint                  reserved4;
        public uint				cbAddress;
        
        public uint				cbName;
        
        public uint                  cbAddNetIds;
        public string                address;
        public string                name;
        public AdsSysAddNetId[]      addNetIds;
    };
}
