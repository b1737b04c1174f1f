using System.Collections.Generic;

namespace TwinCAT.Ads.Wcf
{
    /// <summary>A device notification registered in a duplex session: the client that holds it and its handle.</summary>
    internal class AdsNotification
    {
        public TcAdsClient AdsClient;
        public int NotificationHandle;
    }

    /// <summary>A notification whose samples are collected until MaxValues of them go out in one callback.</summary>
    internal class BufferedAdsNotification
    {
        public TcAdsClient AdsClient;
        public int NotificationHandle;
        public int MaxValues;
        public List<BufferedData> BufferedData;
    }

    /// <summary>One collected sample.</summary>
    internal class BufferedData
    {
        public long TimeStamp;
        public byte[] Data;
    }
}
