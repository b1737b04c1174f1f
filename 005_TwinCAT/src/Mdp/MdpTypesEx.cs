using System;

namespace TwinCAT.Mdp
{
    #region Flags
	/// <summary> 
	/// Different area codes. 
	/// </summary>
	[Flags]
	public enum Area : byte
	{
		/// <summary>
		/// General
		/// </summary>
		General           = 0x10,
		/// <summary>
		/// Configuration
		/// </summary>
		Configuration     = 0x80,
		/// <summary>
		/// Service transfer
		/// </summary>
		ServiceTransfer   = 0xB0,		
		/// <summary>
		/// Device data
		/// </summary>
		DeviceArea        = 0xF0,
	}

    /// <summary>
    /// Mask definitions
    /// </summary>
    [Flags]
    internal enum MaskArea : ushort
    {
        MaskTableId     = 0x000F,
        MaskModuleId    = 0x0FF0,
        MaskAreaCode    = 0xF000,
        /// <summary>
        /// Device-area indices keep all of the low 12 bits, because this mask covers both the
        /// module and table fields.
        /// </summary>
        MaskDeviceArea  = 0x0FFF
    }
    #endregion


    #region ModuleType
	/// <summary> 
	/// Possible module ids. 
	/// </summary>
	public enum ModuleType : ushort
	{
		// 0x0000-0x00FF: TwinCat RT modules
		/// <summary>
		/// NIC
		/// </summary>
		NIC                     = 0x0002,       
		/// <summary>
		/// Time parameter
		/// </summary>
		Time                    = 0x0003,
		/// <summary>
		/// User Management
		/// </summary>
		UserManagement          = 0x0004,
		/// <summary>
		/// RAS
		/// </summary>
		Ras                     = 0x0005,
		/// <summary>
		/// FTP service
		/// </summary>
		FTP                     = 0x0006,
		/// <summary>
		/// SMB/CIFS service
		/// </summary>
		SMB                     = 0x0007,
		/// <summary>
		/// TwinCAT RT
		/// </summary>
		TwinCAT                 = 0x0008,
		/// <summary>
		/// Installed software
		/// </summary>
		Software                = 0x000A,
		/// <summary>
		/// CPU
		/// </summary>
		CPU                     = 0x000B,
		/// <summary>
		/// Memory
		/// </summary>
		Memory                  = 0x000C,

		// Windows CE parameter areas
		/// <summary>
		/// Firewall settings
		/// </summary>
		FirewallWinCE           = 0x000E,

		// Windows parameter areas
		/// <summary>
		/// File management on local drives
		/// </summary>
		FileSystemObject        = 0x0010,
		/// <summary>
		/// State of display devices
		/// </summary>
		DisplayDevice           = 0x0013,
		/// <summary>
		/// Filter module
		/// </summary>
		EWF                     = 0x0014,
		/// <summary>
		/// Filter module
		/// </summary>
		FBWF                    = 0x0015,
        /// <summary>
        /// Settings of operating system components
        /// </summary>
		OS                      = 0x0018,
        /// <summary>
        /// RAID
        /// </summary>
		RAID                    = 0x0019,
        /// <summary>
        /// CPU Fan
        /// </summary>
		Fan                     = 0x001B,
        /// <summary>
        /// Mainboard
        /// </summary>
        Mainboard               = 0x001C,
        /// <summary>
        /// Partitions on the data carrier
        /// </summary>
        DiskManagement          = 0x001D,
        /// <summary>
        /// Power supply unit
        /// </summary>
        UPS                     = 0x001E,

		/// <summary>
		/// Physical drive
		/// </summary>
	    PhysicalDrive           = 0x001F,
		/// <summary>
		/// Resource monitoring of mass storage devices
		/// </summary>
		MassStorageMonitoring   = 0x0020,

        /// <summary>
        /// Miscellaneous
        /// </summary>
		Misc					= 0x0100,
	}
    #endregion




}
