/*
 * Defines a sessionless WCF contract that serves clientaccesspolicy.xml over HTTP GET as a raw
 * message.
 */
#region Using directives

using System;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Web;

#endregion

namespace TwinCAT.Ads.Wcf
{
	#region Service Contract

	[ServiceContract(SessionMode = SessionMode.NotAllowed)]
	public interface IClientAccessPolicyProvider
	{

		/// <summary>
		/// Returning Message lets the implementation write the XML body itself rather than through
		/// serialization.
		/// </summary>
		[OperationContract]
		[WebGet(UriTemplate = "clientaccesspolicy.xml")]
		Message GetClientAccessPolicy();
	}

	#endregion Service Contract

}//namespace TwinCAT.Ads.Wcf
