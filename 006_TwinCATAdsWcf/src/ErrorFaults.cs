using System.Runtime.Serialization;

namespace TwinCAT.Ads.Wcf.ErrorFaults
{
    /// <summary>
    /// Fault details the service sends to its clients (FaultContract types): each carries the error text.
    /// </summary>
    [DataContract]
    public class ArgumentErrorFault
    {
        public ArgumentErrorFault(string message) { Message = message; }

        [DataMember]
        public string Message { get; set; }
    }

    /// <summary>No cached, connected client serves the net id and port of the request.</summary>
    [DataContract]
    public class AdsNotificationClientNotFoundErrorFault
    {
        public AdsNotificationClientNotFoundErrorFault(string message) { Message = message; }

        [DataMember]
        public string Message { get; set; }
    }

    /// <summary>The ADS device answered with an error code.</summary>
    [DataContract]
    public class AdsErrorErrorFault
    {
        public AdsErrorErrorFault(string message, AdsErrorCode errorCode)
        {
            Message = message;
            ErrorCode = errorCode;
        }

        [DataMember]
        public string Message { get; set; }

        [DataMember]
        public AdsErrorCode ErrorCode { get; set; }
    }

    /// <summary>The ADS client failed without an error code from the device.</summary>
    [DataContract]
    public class AdsErrorFault
    {
        public AdsErrorFault(string message) { Message = message; }

        [DataMember]
        public string Message { get; set; }
    }

    /// <summary>Any other error.</summary>
    [DataContract]
    public class UnexpectedErrorFault
    {
        public UnexpectedErrorFault(string message) { Message = message; }

        [DataMember]
        public string Message { get; set; }
    }
}
