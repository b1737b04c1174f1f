using System.Runtime.Serialization;

namespace TwinCAT.Ads.Wcf
{
    // Wire copies of the ADS value types: the service copies field by field between these and TwinCAT.Ads's,
    // and casts AdsState by number, so the members keep the numbers of TwinCAT.Ads.AdsState.

    public enum AdsState : short
    {
        Invalid = 0, Idle = 1, Reset = 2, Init = 3, Start = 4, Run = 5, Stop = 6,
        SaveConfig = 7, LoadConfig = 8, PowerFailure = 9, PowerGood = 10, Error = 11,
        Shutdown = 12, Suspend = 13, Resume = 14, Config = 15, Reconfig = 16,
    }

    [DataContract]
    public class StateInfo
    {
        [DataMember]
        public AdsState AdsState { get; set; }

        [DataMember]
        public short DeviceState { get; set; }

        public override string ToString() { return AdsState + "/" + DeviceState; }
    }

    [DataContract]
    public class AdsVersion
    {
        [DataMember]
        public int Version { get; set; }

        [DataMember]
        public int Revision { get; set; }

        [DataMember]
        public int Build { get; set; }
    }

    [DataContract]
    public class DeviceInfo
    {
        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public AdsVersion Version { get; set; }
    }
}
