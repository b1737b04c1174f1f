/*
 * Converts AdsSysAddRemoteRequest to and from one flat native block for interop. The block holds a
 * 44-byte header of fixed fields, then the address and name as null-terminated ANSI strings, and,
 * when reading, a run of add-net-id entries. The runtime obtains instances through CreateInstance,
 * sizes and fills an HGlobal block with MarshalManagedToNative, and frees it with
 * CleanUpNativeData. Reading walks the block forward using the length fields stored in the header.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;
using TwinCAT.Ads;



namespace TwinCAT.SystemService
{
    /// <summary>
    /// Custom Marshal to Marshal AdsSysAddRemoteRequest-Struct in an ADS-Structure
    /// </summary>
    class AdsSysAddRemoteMarshaler : ICustomMarshaler
    {
        private string cookie;

        private AdsSysAddRemoteMarshaler(string cookie)
        {
            this.cookie = cookie;
        }

        /// <summary>
        /// Static factory that the interop runtime looks up on custom marshalers; it passes the
        /// MarshalCookie string, which is kept here but not read by any member.
        /// </summary>
        public static ICustomMarshaler CreateInstance(string cookie)
        {
            return new AdsSysAddRemoteMarshaler(cookie);
        }

        public object MarshalNativeToManaged(IntPtr pNativeData)
        {
            AdsSysAddRemoteRequest req = new AdsSysAddRemoteRequest();
            req.netId = new byte[6];
            Marshal.Copy(pNativeData, req.netId, 0, 6);
            req.nTransType = (AdsTransportType)Marshal.ReadInt16(pNativeData,6);
            req.dwFlags = (AdsSysAddrRemoteFlag)Marshal.ReadInt32(pNativeData,8);
            req.nTimeout = (uint)Marshal.ReadInt32(pNativeData,12);
            req.reserved1 = (uint)Marshal.ReadInt32(pNativeData,16);
            req.reserved2 = (uint)Marshal.ReadInt32(pNativeData,20);
            req.reserved3 = (uint)Marshal.ReadInt32(pNativeData,24);
            req.reserved4 = (uint)Marshal.ReadInt32(pNativeData,28);
            req.cbAddress = (uint)Marshal.ReadInt32(pNativeData,32);
            req.cbName = (uint)Marshal.ReadInt32(pNativeData,36);
            req.cbAddNetIds = (uint)Marshal.ReadInt32(pNativeData,40);

            // The stored counts include the terminator, so one byte is dropped: a cbAddress of 8
            // reads 7 characters, and the name starts at 44 + 8 = 52.
            req.address = Marshal.PtrToStringAnsi(new IntPtr((pNativeData.ToInt64()+44)), (int)req.cbAddress - 1);
            req.name = Marshal.PtrToStringAnsi(new IntPtr((pNativeData.ToInt64()+44+req.cbAddress)), (int)req.cbName - 1);
           
            // cbAddNetIds is used as an entry count here, and each entry is 24 bytes of fixed data
            // followed by its own cbName-byte name.
            req.addNetIds = new AdsSysAddNetId[req.cbAddNetIds];
            IntPtr pAddNetIds = new IntPtr((pNativeData.ToInt64()+44+req.cbAddress+req.cbName));
            for (int i = 0; i < req.cbAddNetIds; i++)
            {
            	AdsSysAddNetId addNetId = new AdsSysAddNetId();
            	addNetId.netId = new byte[6];
            	Marshal.Copy(pAddNetIds, addNetId.netId, 0, 6);
            	pAddNetIds = new IntPtr(pAddNetIds.ToInt64()+6);
            	addNetId.reserved1 = new byte[10];
            	Marshal.Copy(pAddNetIds, addNetId.reserved1, 0, 10);
            	// These offsets are relative to the pointer already advanced past netId, so flags
            	// sit at byte 16 and cbName at byte 20 of the entry.
            	addNetId.dwFlags = (AdsSysAddrRemoteFlag)Marshal.ReadInt32(pAddNetIds,10);
            	addNetId.cbName = (uint)Marshal.ReadInt32(pAddNetIds,14);
            	pAddNetIds = new IntPtr(pAddNetIds.ToInt64()+18);
            	addNetId.name = Marshal.PtrToStringAnsi(pAddNetIds, (int)addNetId.cbName - 1);
            	pAddNetIds = new IntPtr(pAddNetIds.ToInt64()+addNetId.cbName);
            	req.addNetIds[i] = addNetId;
            }
            
            return req;
        }

        public IntPtr MarshalManagedToNative(object ManagedObj)
        {
            AdsSysAddRemoteRequest req = (AdsSysAddRemoteRequest)ManagedObj;
            // The allocation size comes from the cbAddress and cbName fields of req, not from the
            // strings, so the caller must set them to cover each string plus its terminator before
            // marshaling.
            int iNativeSize = GetNativeDataSize(req);
            IntPtr ptr = Marshal.AllocHGlobal(iNativeSize);
            

            Marshal.Copy(req.netId,0,ptr,6);
            Marshal.WriteInt16((new IntPtr(ptr.ToInt64()+6)),(short)req.nTransType);
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+8)),(int)req.dwFlags);
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+12)),(int)req.nTimeout);
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+16)),(int)req.reserved1);
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+20)),(int)req.reserved2);
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+24)),(int)req.reserved3);
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+28)),(int)req.reserved4);
            // The counts written here are computed from the strings: string length plus one for
            // the terminator.
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+32)), req.address.Length + 1);
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+36)), req.name.Length + 1);
            // The add-net-id count is written as 0, so no entries follow the name in the outgoing
            // block.
            Marshal.WriteInt32((new IntPtr(ptr.ToInt64()+40)), 0);

            byte[] bByteName = Encoding.Default.GetBytes(req.name);
            byte[] bByteAddress = Encoding.Default.GetBytes(req.address);
            
            IntPtr pAddress = new IntPtr(ptr.ToInt64()+44);
            IntPtr pName = new IntPtr(pAddress.ToInt64()+req.address.Length + 1);
            IntPtr pAddNetIds = new IntPtr(pName.ToInt64()+req.name.Length + 1);
            
           
            Marshal.Copy(bByteAddress, 0, pAddress, req.address.Length);
            Marshal.WriteByte((new IntPtr(pAddress.ToInt64()+req.address.Length)), (byte)0x00);

            Marshal.Copy(bByteName, 0, pName, req.name.Length);
            Marshal.WriteByte((new IntPtr(pName.ToInt64()+req.name.Length)), (byte)0x00);
            
            return ptr;
        } // public IntPtr MarshalManagedToNative(object ManagedObj)
        
        public void CleanUpManagedData(object ManagedObj)
        {
            // do nothing!
        }
		
		public int GetNativeDataSize()
        {
            return -1;
        }

		public int GetNativeDataSize(object pManaged)
        {
            AdsSysAddRemoteRequest req = (AdsSysAddRemoteRequest)pManaged;
            return 44 + (int)req.cbAddress + (int)req.cbName + (int)req.cbAddNetIds;
        }

        public void CleanUpNativeData(IntPtr pNativeData)
        {
            Marshal.FreeHGlobal(pNativeData);
        }


    }
}
