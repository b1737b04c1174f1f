using System;

namespace TwinCAT.SystemService.Services
{
	public partial class CommunicationService
	{
		/// <summary>
		/// Timeout of the system service's ADS requests.
		/// </summary>
		public static TimeSpan CommunicationTimeout { get; set; } = TimeSpan.FromSeconds(5);

		public CommunicationService()
		{
			_sessions = new SessionCollection();
		}
	}
}
