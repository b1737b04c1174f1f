using System.Runtime.Remoting;
using System.Runtime.Remoting.Lifetime;
using TwinCAT.Ads;

namespace TwinCAT.SystemService.Services
{
	/// <summary>
	/// Summary description for CommunicationService.
	/// </summary>
#if USE_SSCLEANUP
	[Deprecated]
#endif
	public partial class CommunicationService: object
	{
		private SessionCollection _sessions;

        /// <summary>
        /// Gets the sessions.
        /// </summary>
        /// <value>The sessions.</value>
		public SessionCollection Sessions
		{
			get{return _sessions;}
		}
	}
}
