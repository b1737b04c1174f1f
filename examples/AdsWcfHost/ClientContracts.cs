/*
 * Declares the client-side WCF contracts for reaching the ADS service: a sessionless simplex
 * contract for one-off reads, writes, device-info, state and control calls, and a session-bound
 * duplex contract for notification and state-change subscriptions whose results come back through
 * ITcAdsServiceCallbacks. A caller builds a channel from one interface, and each call becomes a
 * message matched to the service by contract name, namespace, operation name and parameter names,
 * so renaming any of them breaks the match. Values cross as the TwinCAT.Ads.Wcf wire types; the
 * aliases below pick those over the like-named TwinCAT.Ads types, since both namespaces are
 * imported.
 */
using System.ServiceModel;
using TwinCAT.Ads;
using TwinCAT.Ads.Wcf;
using TwinCAT.Ads.Wcf.ErrorFaults;
using DeviceInfo = TwinCAT.Ads.Wcf.DeviceInfo;
using StateInfo = TwinCAT.Ads.Wcf.StateInfo;

namespace AdsWcfHost
{
    // Client-side copies of the service's (internal) contracts: same contract names, namespaces, operation names and
    // parameter names, with the operations this example calls.

    [ServiceContract(Name = "ITcAdsServiceSimplex", Namespace = "http://automation.example/TwinCAT/Ads/Wcf/TcAdsServiceSimplex", SessionMode = SessionMode.NotAllowed)]
    public interface IAdsSimplexClient
    {
        /// <summary>
        /// The overloads share the C# name Read, but WCF needs a distinct operation name per
        /// contract, so each one carries Name; Read1 addresses the value by variable name.
        /// </summary>
        [OperationContract(Name = "Read1")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] Read(string netId, int port, string variableName, int length);

        /// <summary>
        /// With int arguments, e.g. Read(netId, port, 16, 0, 4), C# overload resolution binds to
        /// this Read2 overload rather than Read3, because int to int is a better conversion than
        /// int to long.
        /// </summary>
        [OperationContract(Name = "Read2")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] Read(string netId, int port, int indexGroup, int indexOffset, int length);

        /// <summary>
        /// Read3 takes indexGroup and indexOffset as long, so values above int.MaxValue can be
        /// sent; callers must pass long-typed arguments to reach it.
        /// </summary>
        [OperationContract(Name = "Read3")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] Read(string netId, int port, long indexGroup, long indexOffset, int length);

        /// <summary>
        /// Only the three listed fault types arrive at the client as typed FaultException&lt;T&gt;;
        /// a fault detail of any other type arrives as a plain FaultException.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        DeviceInfo ReadDeviceInfo(string netId, int port);

        /// <summary>
        /// Because the contract allows no session, each call stands alone, and netId and port are
        /// passed every time to pick the target device.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        StateInfo ReadState(string netId, int port);

        /// <summary>
        /// Only an int-addressed variant of ReadWrite is declared, so long index values cannot be
        /// passed through this client.
        /// </summary>
        [OperationContract(Name = "ReadWrite1")]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        byte[] ReadWrite(string netId, int port, int indexGroup, int indexOffset, int rdLength, byte[] wrbuffer);

        [OperationContract(Name = "Write1")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, string variableName, byte[] buffer);

        [OperationContract(Name = "Write2")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer);

        /// <summary>
        /// offset and length travel as separate parameters beside the whole buffer, so the full
        /// array is serialized whatever length is.
        /// </summary>
        [OperationContract(Name = "Write5")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer, int offset, int length);

        [OperationContract(Name = "WriteControl1")]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        void WriteControl(string netId, int port, StateInfo stateInfo);
    }

    /// <summary>
    /// SessionMode.Required fits the CallbackContract, which keeps a channel back to the client;
    /// the client must open this contract with an ITcAdsServiceCallbacks implementation, e.g.
    /// through a DuplexChannelFactory, over a binding that supports duplex.
    /// </summary>
    [ServiceContract(Name = "ITcAdsServiceDuplex", Namespace = "http://vendor.example/TwinCAT/Ads/Wcf/TcAdsServiceDuplex", SessionMode = SessionMode.Required, CallbackContract = typeof(ITcAdsServiceCallbacks))]
    public interface IAdsDuplexClient
    {
        /// <summary>
        /// The subscribe operations declare no faults, so any service failure here reaches the
        /// client as an untyped fault.
        /// </summary>
        [OperationContract]
        void SubscribeAdsNotificationEvent(string netId, int port);

        [OperationContract]
        void SubscribeAdsStateChangedEvent(string netId, int port);

        /// <summary>
        /// userData is typed object, so its runtime type must be one the DataContractSerializer
        /// knows on both sides, or serialization fails.
        /// </summary>
        [OperationContract(Name = "AddDeviceNotification1")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        int AddDeviceNotification(string netId, int port, string variableName, int length, AdsTransMode transMode, int cycleTime, int maxDelay, object userData);

        [OperationContract(Name = "AddDeviceNotification2")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        int AddDeviceNotification(string netId, int port, int indexGroup, int indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, object userData);

        [OperationContract(Name = "AddBufferedDeviceNotification2")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        int AddBufferedDeviceNotification(string netId, int port, int indexGroup, int indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, int maxValues, object userData);

        [OperationContract]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void DeleteDeviceNotification(string netId, int port, int notificationHandle);

        /// <summary>
        /// GetTimeout and SetTimeout declare only AdsNotificationClientNotFoundErrorFault as a
        /// typed fault.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(AdsNotificationClientNotFoundErrorFault))]
        int GetTimeout(string netId, int port);

        [OperationContract]
        [FaultContract(typeof(AdsNotificationClientNotFoundErrorFault))]
        void SetTimeout(string netId, int port, int value);

        /// <summary>
        /// Write2 and WriteControl1 repeat the simplex signatures so a duplex session can write and
        /// change state without opening a second channel.
        /// </summary>
        [OperationContract(Name = "Write2")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer);

        [OperationContract(Name = "WriteControl1")]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        void WriteControl(string netId, int port, StateInfo stateInfo);
    }
}
