/*
 * Declares the duplex WCF contract through which clients reach ADS devices. Every operation names
 * its target by a netId string and a port number, then reads, writes, queries device info or
 * state, sets the timeout, or adds and deletes device notifications. The contract requires
 * sessions and names ITcAdsServiceCallbacks as its callback contract, so a client needs a
 * session-capable duplex channel and a callback object before it calls anything. Overloads get
 * distinct wire names, and each operation lists the typed faults it may return.
 */
namespace TwinCAT.Ads.Wcf
{
	using System.ServiceModel;
	using TwinCAT.Ads;
	using TwinCAT.Ads.Wcf.ErrorFaults;

	/// <summary>
	/// SessionMode.Required makes WCF reject, when the host or channel opens, any binding that
	/// cannot carry a session, such as basicHttpBinding. Because CallbackContract is set, the
	/// binding must also be duplex-capable, and the client must supply an InstanceContext that
	/// wraps an ITcAdsServiceCallbacks implementation.
	/// </summary>
	[ServiceContract(Namespace="http://vendor.example/TwinCAT/Ads/Wcf/TcAdsServiceDuplex", SessionMode=SessionMode.Required, CallbackContract=typeof(ITcAdsServiceCallbacks))]
	[ServiceKnownType(typeof(AdsTransMode))]
	[ServiceKnownType(typeof(AdsErrorCode))]
	[ServiceKnownType(typeof(AdsReservedIndexGroups))]
	[ServiceKnownType(typeof(AdsReservedIndexOffset))]
	[ServiceKnownType(typeof(AdsState))]
	[ServiceKnownType(typeof(AmsRouterState))]
	[ServiceKnownType(typeof(AmsPort))]
	[ServiceKnownType(typeof(StateInfo))]
	[ServiceKnownType(typeof(AdsErrorFault))]
	[ServiceKnownType(typeof(AdsErrorErrorFault))]
	[ServiceKnownType(typeof(ArgumentErrorFault))]
	[ServiceKnownType(typeof(UnexpectedErrorFault))]
	[ServiceKnownType(typeof(AdsNotificationClientNotFoundErrorFault))]
	internal interface ITcAdsServiceDuplex
	{
		/// <summary>
		/// The five Subscribe operations return nothing and declare only UnexpectedErrorFault.
		/// Anything the service later sends to the subscriber has to go through the callback
		/// contract, because that is this contract's only server-to-client path.
		/// </summary>
		[OperationContract]
		[FaultContract(typeof(UnexpectedErrorFault))]
		void SubscribeAdsNotificationEvent(string netId, int port);

		[OperationContract]
		[FaultContract(typeof(UnexpectedErrorFault))]
		void SubscribeAdsNotificationErrorEvent(string netId, int port);

		[OperationContract]
		[FaultContract(typeof(UnexpectedErrorFault))]
		void SubscribeAdsStateChangedEvent(string netId, int port);

		[OperationContract]
		[FaultContract(typeof(UnexpectedErrorFault))]
		void SubscribeAdsSymbolVersionChangedEvent(string netId, int port);

		[OperationContract]
		[FaultContract(typeof(UnexpectedErrorFault))]
		void SubscribeAmsRouterNotificationEvent(string netId, int port);

		/// <summary>
		/// WCF forbids two operations with the same name in one contract, so each overload gets its
		/// own Name. That name, not the C# method name, forms the SOAP action, so renaming it
		/// breaks clients built against the old one. userData is typed object, so its runtime type
		/// must be one the serializer can resolve, such as a primitive or a type listed in
		/// ServiceKnownType above.
		/// </summary>
		[OperationContract(Name="AddDeviceNotification1")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		int AddDeviceNotification(string netId, int port, string variableName, int length, AdsTransMode transMode, int cycleTime, int maxDelay, object userData);
		
		/// <summary>
		/// Differs from AddDeviceNotification1 only in addressing the target by indexGroup and
		/// indexOffset, here as 32-bit ints, instead of by variableName.
		/// </summary>
		[OperationContract(Name="AddDeviceNotification2")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		int AddDeviceNotification(string netId, int port, int indexGroup, int indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, object userData);
		
		/// <summary>
		/// The long form of the index overload. It needs its own wire name because the int and long
		/// variants cannot share one.
		/// </summary>
		[OperationContract(Name="AddDeviceNotification3")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		int AddDeviceNotification(string netId, int port, long indexGroup, long indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, object userData);
		
		/// <summary>
		/// The buffered variants take the AddDeviceNotification parameters plus maxValues, placed
		/// just before userData. They come in the same three addressing forms: by name, by int
		/// index pair and by long index pair.
		/// </summary>
		[OperationContract(Name="AddBufferedDeviceNotification1")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		int AddBufferedDeviceNotification(string netId, int port, string variableName, int length, AdsTransMode transMode, int cycleTime, int maxDelay, int maxValues, object userData);
		
		[OperationContract(Name="AddBufferedDeviceNotification2")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		int AddBufferedDeviceNotification(string netId, int port, int indexGroup, int indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, int maxValues, object userData);
		
		[OperationContract(Name="AddBufferedDeviceNotification3")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		int AddBufferedDeviceNotification(string netId, int port, long indexGroup, long indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, int maxValues, object userData);

		/// <summary>
		/// Unlike the Add operations, deletion declares no ArgumentErrorFault, so a client cannot
		/// catch that fault here as a typed fault.
		/// </summary>
		[OperationContract]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void DeleteDeviceNotification(string netId, int port, int notificationHandle);

		/// <summary>
		/// GetTimeout and SetTimeout are the only operations that declare
		/// AdsNotificationClientNotFoundErrorFault. Client code calling them should be ready to
		/// catch it besides the ADS faults.
		/// </summary>
		[OperationContract]
		[FaultContract(typeof(AdsNotificationClientNotFoundErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		int GetTimeout(string netId, int port);

		[OperationContract]
		[FaultContract(typeof(AdsNotificationClientNotFoundErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void SetTimeout(string netId, int port, int value);

		/// <summary>
		/// Read1 to Read3 take a length and return a byte array. The target is addressed by
		/// variable name, by int index pair or by long index pair.
		/// </summary>
		[OperationContract(Name="Read1")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		byte[] Read(string netId, int port, string variableName, int length);
		
		[OperationContract(Name="Read2")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		byte[] Read(string netId, int port, int indexGroup, int indexOffset, int length);
		
		[OperationContract(Name="Read3")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		byte[] Read(string netId, int port, long indexGroup, long indexOffset, int length);

		/// <summary>
		/// ReadDeviceInfo and ReadState take only the target address and declare no
		/// ArgumentErrorFault.
		/// </summary>
		[OperationContract]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		DeviceInfo ReadDeviceInfo(string netId, int port);

		[OperationContract]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		StateInfo ReadState(string netId, int port);

		/// <summary>
		/// ReadWrite pairs a read length rdLength with a write buffer wrbuffer in one call. It has
		/// no name-addressed form, only int and long index forms.
		/// </summary>
		[OperationContract(Name="ReadWrite1")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		byte[] ReadWrite(string netId, int port, int indexGroup, int indexOffset, int rdLength, byte[] wrbuffer);
		
		[OperationContract(Name="ReadWrite2")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		byte[] ReadWrite(string netId, int port, long indexGroup, long indexOffset, int rdLength, byte[] wrbuffer);
		
		/// <summary>
		/// ReadWrite3 and ReadWrite4 add wrOffset and wrLength after wrbuffer, again as int and
		/// long index forms under separate wire names.
		/// </summary>
		[OperationContract(Name="ReadWrite3")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		byte[] ReadWrite(string netId, int port, int indexGroup, int indexOffset, int rdLength, byte[] wrbuffer, int wrOffset, int wrLength);
		
		[OperationContract(Name="ReadWrite4")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		byte[] ReadWrite(string netId, int port, long indexGroup, long indexOffset, int rdLength, byte[] wrbuffer, int wrOffset, int wrLength);

		/// <summary>
		/// Write1 to Write3 take a buffer without offset or length, in the name, int and long
		/// addressing forms.
		/// </summary>
		[OperationContract(Name="Write1")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void Write(string netId, int port, string variableName, byte[] buffer);
		
		[OperationContract(Name="Write2")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer);
		
		[OperationContract(Name="Write3")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void Write(string netId, int port, long indexGroup, long indexOffset, byte[] buffer);
		
		/// <summary>
		/// Write4 to Write6 add offset and length after buffer, in the same three addressing forms.
		/// </summary>
		[OperationContract(Name="Write4")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void Write(string netId, int port, string variableName, byte[] buffer, int offset, int length);
		
		[OperationContract(Name="Write5")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer, int offset, int length);
		
		[OperationContract(Name="Write6")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void Write(string netId, int port, long indexGroup, long indexOffset, byte[] buffer, int offset, int length);
		
		/// <summary>
		/// Write7 and Write8 take no buffer, only the index pair, and declare no
		/// ArgumentErrorFault.
		/// </summary>
		[OperationContract(Name="Write7")]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void Write(string netId, int port, int indexGroup, int indexOffset);
		
		[OperationContract(Name="Write8")]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void Write(string netId, int port, long indexGroup, long indexOffset);

		/// <summary>
		/// WriteControl1 takes only a StateInfo and declares no ArgumentErrorFault.
		/// </summary>
		[OperationContract(Name="WriteControl1")]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void WriteControl(string netId, int port, StateInfo stateInfo);
		
		/// <summary>
		/// WriteControl2 adds buffer, offset and length to the StateInfo and does declare
		/// ArgumentErrorFault.
		/// </summary>
		[OperationContract(Name="WriteControl2")]
		[FaultContract(typeof(ArgumentErrorFault))]
		[FaultContract(typeof(UnexpectedErrorFault))]
		[FaultContract(typeof(AdsErrorFault))]
		[FaultContract(typeof(AdsErrorErrorFault))]
		void WriteControl(string netId, int port, StateInfo stateInfo, byte[] buffer, int offset, int length);
	}
}
