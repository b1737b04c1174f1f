/*
 * Declares one-way callbacks a service can push to clients for ADS notifications and their errors,
 * ADS state and symbol-version changes, router state, and heartbeats.
 */
using System;
using System.ServiceModel;
using TwinCAT.Ads;

namespace TwinCAT.Ads.Wcf
{
	public interface ITcAdsServiceCallbacks
	{
		/// <summary>
		/// Each operation is one-way, so the service sends it without waiting for any reply from
		/// the client.
		/// </summary>
		[OperationContract(IsOneWay = true)]
		void AdsNotification(string netId, int port, byte[] buffer, int length, int notificationHandle, int offset, long timeStamp, object userData);

		[OperationContract(IsOneWay = true)]
		void AdsNotificationError(string netId, int port, Exception error);

		[OperationContract(IsOneWay = true)]
		void AdsStateChanged(string netId, int port, StateInfo state);

		[OperationContract(IsOneWay = true)]
		void AdsSymbolVersionChanged(string netId, int port);

		[OperationContract(IsOneWay = true)]
		void AmsRouterNotification(string netId, int port, AmsRouterState state);

		[OperationContract(IsOneWay = true)]
		void HeartBeat();
    }
}
