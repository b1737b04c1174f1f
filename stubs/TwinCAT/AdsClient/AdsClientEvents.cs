// Stand-in for the TwinCAT.Ads client's event arguments and delegates that 006_TwinCATAdsWcf handles.
using System;

namespace TwinCAT.Ads
{
    /// <summary>One sample of a device notification; DataStream stands at the sample's first byte.</summary>
    public class AdsNotificationEventArgs : EventArgs
    {
        public AdsNotificationEventArgs(long timeStamp, object userData, int notificationHandle, int length, int offset, AdsStream dataStream)
        {
            TimeStamp = timeStamp;
            UserData = userData;
            NotificationHandle = notificationHandle;
            Length = length;
            Offset = offset;
            DataStream = dataStream;
        }

        /// <summary>UTC file time of the sample.</summary>
        public long TimeStamp { get; }
        public object UserData { get; }
        public int NotificationHandle { get; }
        public int Length { get; }
        public int Offset { get; }
        public AdsStream DataStream { get; }
    }

    public class AdsNotificationErrorEventArgs : EventArgs
    {
        public AdsNotificationErrorEventArgs(Exception exception) { Exception = exception; }
        public Exception Exception { get; }
    }

    public class AdsStateChangedEventArgs : EventArgs
    {
        public AdsStateChangedEventArgs(StateInfo state) { State = state; }
        public StateInfo State { get; }
    }

    public class AmsRouterNotificationEventArgs : EventArgs
    {
        public AmsRouterNotificationEventArgs(AmsRouterState state) { State = state; }
        public AmsRouterState State { get; }
    }

    public delegate void AdsNotificationEventHandler(object sender, AdsNotificationEventArgs e);
    public delegate void AdsNotificationErrorEventHandler(object sender, AdsNotificationErrorEventArgs e);
    public delegate void AdsStateChangedEventHandler(object sender, AdsStateChangedEventArgs e);
    public delegate void AmsRouterNotificationEventHandler(object sender, AmsRouterNotificationEventArgs e);
}
