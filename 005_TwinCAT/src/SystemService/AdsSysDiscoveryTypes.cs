using System;

namespace TwinCAT.SystemService
{
	/// <summary>
	/// Flags of a remote route entry.
	/// </summary>
	[Flags]
	internal enum AdsSysAddrRemoteFlag : int
	{
		None        = 0,
		Temporary   = 1,
		Dynamic     = 2,
		NoOverride  = 4,
	}

	/// <summary>
	/// Service ids of the UDP discovery.
	/// </summary>
	internal enum EUDP_DISCO_SERVICEID : int
	{
		UDP_DISCO_SERVICEID_SERVERINFO  = 1,
		UDP_DISCO_SERVICEID_ADDROUTE    = 6,
		UDP_DISCO_SERVICEID_DELROUTE    = 7,
		UDP_DISCO_SERVICEID_READROUTES  = 8,
	}

	/// <summary>
	/// Tag ids of the UDP discovery.
	/// </summary>
	internal enum UDP_DISCO_TAGID : int
	{
		RESULT        = 1,
		PASSWORD      = 2,
		TCVERSION     = 3,
		TARGETOS      = 4,
		COMPUTERNAME  = 5,
		DESCRIPTION   = 6,
		NETID         = 7,
		IPADDR        = 8,
		TEMPORARY     = 9,
		ROUTEINDEX    = 10,
		ROUTEINFO     = 11,
		ROUTENAME     = 12,
		USERNAME      = 13,
		PASSWORD_AES  = 14,
		USERNAME_AES  = 15,
	}
}
