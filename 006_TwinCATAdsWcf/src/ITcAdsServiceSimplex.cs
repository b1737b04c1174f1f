/*
 * Declares the WCF contract through which remote clients read, write, query and control a target
 * addressed by the netId and port passed with every call. SessionMode.NotAllowed means the service
 * keeps no per-client session, so each operation carries its full addressing and nothing from one
 * call carries into the next. Overloads are split into distinct wire operations by explicit Name
 * values. The ServiceKnownType list registers the enums, state and fault types the serializer must
 * recognize in messages, and each operation lists the typed faults its clients can catch.
 */
using System.ServiceModel;

using TwinCAT.Ads.Wcf.ErrorFaults;

namespace TwinCAT.Ads.Wcf
{
    /// <summary>
    /// WCF service interface that defines all methods and operation available through this service
    /// </summary>
    [ServiceContract(
    Namespace = "http://automation.example/TwinCAT/Ads/Wcf/TcAdsServiceSimplex",
    SessionMode = SessionMode.NotAllowed)]
    [ServiceKnownType(typeof(AmsRouterState))]
    [ServiceKnownType(typeof(AdsReservedIndexGroups))]
    [ServiceKnownType(typeof(AdsReservedIndexOffset))]
    [ServiceKnownType(typeof(AdsTransMode))]
    [ServiceKnownType(typeof(AdsState))]
    [ServiceKnownType(typeof(AmsPort))]
    [ServiceKnownType(typeof(AdsErrorErrorFault))]
    [ServiceKnownType(typeof(StateInfo))]
    [ServiceKnownType(typeof(ArgumentErrorFault))]
    [ServiceKnownType(typeof(AdsErrorCode))]
    [ServiceKnownType(typeof(UnexpectedErrorFault))]
    [ServiceKnownType(typeof(AdsErrorFault))]
    internal interface ITcAdsServiceSimplex
    {
        /// <summary>
        /// WCF rejects two operations with the same name in one contract, so each overload gets its
        /// own Name and clients see Read1, Read2 and Read3. Renaming one changes the message action
        /// that existing clients send.
        /// </summary>
        [OperationContract(Name="Read1")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] Read(string netId, int port, string variableName, int length);

        /// <summary>
        /// This is the same read as Read1, but the target is addressed by an index group and offset
        /// pair given as int instead of by a variable name.
        /// </summary>
        [OperationContract(Name = "Read2")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] Read(string netId, int port, int indexGroup, int indexOffset, int length);

        /// <summary>
        /// This is identical to Read2 except that group and offset are long, which gives a separate
        /// wire operation for callers holding 64-bit values.
        /// </summary>
        [OperationContract(Name = "Read3")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] Read(string netId, int port, long indexGroup, long indexOffset, int length);

        /// <summary>
        /// An operation with no Name takes the method name, so this one is exposed as
        /// ReadDeviceInfo. Unlike the Read overloads, it declares no ArgumentErrorFault, only the
        /// other three fault types.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        DeviceInfo ReadDeviceInfo(string netId, int port);

        /// <summary>
        /// Returns StateInfo, which is also a registered known type and the same type WriteControl
        /// accepts, so a state read here has the shape WriteControl expects.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        StateInfo ReadState(string netId, int port);

        /// <summary>
        /// Takes a write buffer and a requested read length together in one operation, with group
        /// and offset as int.
        /// </summary>
        [OperationContract(Name = "ReadWrite1")]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        byte[] ReadWrite(string netId, int port, int indexGroup, int indexOffset, int rdLength, byte[] wrbuffer);

        /// <summary>
        /// Long-typed counterpart of ReadWrite1, with the same parameters otherwise.
        /// </summary>
        [OperationContract(Name = "ReadWrite2")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] ReadWrite(string netId, int port, long indexGroup, long indexOffset, int rdLength, byte[] wrbuffer);

        /// <summary>
        /// Adds wrOffset and wrLength next to wrbuffer, with group and offset as int.
        /// </summary>
        [OperationContract(Name = "ReadWrite3")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] ReadWrite(string netId, int port, int indexGroup, int indexOffset, int rdLength, byte[] wrbuffer, int wrOffset, int wrLength);
        
        /// <summary>
        /// Same parameters as ReadWrite3, but group and offset are long.
        /// </summary>
        [OperationContract(Name = "ReadWrite4")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        byte[] ReadWrite(string netId, int port, long indexGroup, long indexOffset, int rdLength, byte[] wrbuffer, int wrOffset, int wrLength);

        /// <summary>
        /// The Write overloads follow the Read pattern: by variable name, by int group and offset,
        /// or by long group and offset. Write4 to Write6 repeat those three forms with offset and
        /// length added.
        /// </summary>
        [OperationContract(Name = "Write1")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, string variableName, byte[] buffer);
        
        /// <summary>
        /// Int group and offset form of the whole-buffer write.
        /// </summary>
        [OperationContract(Name = "Write2")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer);
        
        /// <summary>
        /// Long group and offset form of the whole-buffer write.
        /// </summary>
        [OperationContract(Name = "Write3")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, long indexGroup, long indexOffset, byte[] buffer);

        /// <summary>
        /// Variable-name write that passes offset and length alongside the buffer.
        /// </summary>
        [OperationContract(Name = "Write4")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, string variableName, byte[] buffer, int offset, int length);

        /// <summary>
        /// Int group and offset form of the write with offset and length.
        /// </summary>
        [OperationContract(Name = "Write5")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer, int offset, int length);

        /// <summary>
        /// Long group and offset form of the write with offset and length.
        /// </summary>
        [OperationContract(Name = "Write6")]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, long indexGroup, long indexOffset, byte[] buffer, int offset, int length);

        /// <summary>
        /// Takes no buffer at all, and unlike the other Write operations it declares no
        /// ArgumentErrorFault.
        /// </summary>
        [OperationContract(Name = "Write7")]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, int indexGroup, int indexOffset);

        /// <summary>
        /// Long-typed form of Write7, declaring the same three fault types.
        /// </summary>
        [OperationContract(Name = "Write8")]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void Write(string netId, int port, long indexGroup, long indexOffset);

        /// <summary>
        /// Sends only a StateInfo. This overload declares no ArgumentErrorFault, while
        /// WriteControl2, which adds a buffer, does.
        /// </summary>
        [OperationContract(Name = "WriteControl1")]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        [FaultContract(typeof(UnexpectedErrorFault))]
        void WriteControl(string netId, int port, StateInfo stateInfo);

        /// <summary>
        /// Mirrors WriteControl1 with buffer, offset and length added, and also lists
        /// ArgumentErrorFault among its faults.
        /// </summary>
        [OperationContract(Name = "WriteControl2")]
        [FaultContract(typeof(UnexpectedErrorFault))]
        [FaultContract(typeof(ArgumentErrorFault))]
        [FaultContract(typeof(AdsErrorErrorFault))]
        [FaultContract(typeof(AdsErrorFault))]
        void WriteControl(string netId, int port, StateInfo stateInfo, byte[] buffer, int offset, int length);
    }
}
