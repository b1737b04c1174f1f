// Stand-in for what an ADS device keeps for its clients: variable names, ADS/device state, version and the
// registered device notifications (a sample goes out each time the watched entry is written).
using System;
using System.Collections.Generic;

namespace TwinCAT.Ads
{
    public partial class AdsDevice
    {
        readonly Dictionary<string, (uint Group, uint Offset)> _symbols = new Dictionary<string, (uint, uint)>(StringComparer.OrdinalIgnoreCase);
        readonly List<Notification> _notifications = new List<Notification>();
        int _lastNotificationHandle;

        public StateInfo State { get; set; } = new StateInfo(AdsState.Run, 0);
        public AdsVersion Version { get; set; } = new AdsVersion(1, 0, 0);

        /// <summary>Names the entry (indexGroup, indexOffset) as a variable; clients then reach it by name.</summary>
        public void AddSymbol(string name, uint indexGroup, uint indexOffset)
        {
            lock (Sync) _symbols[name] = (indexGroup, indexOffset);
            TcAdsClient.RaiseSymbolVersionChanged(Address);
        }

        partial void OnSymbol(string name, uint indexGroup, uint indexOffset) => AddSymbol(name, indexGroup, indexOffset);

        internal (uint Group, uint Offset) FindSymbol(string name)
        {
            lock (Sync)
            {
                if (_symbols.TryGetValue(name, out var key)) return key;
            }
            throw new AdsErrorException("Symbol '" + name + "' not found", AdsErrorCode.DeviceSymbolNotFound);
        }

        internal void WriteState(StateInfo state)
        {
            lock (Sync) State = new StateInfo(state.AdsState, state.DeviceState);
            TcAdsClient.RaiseStateChanged(Address, state);
        }

        internal int AddNotification(TcAdsClient client, uint indexGroup, uint indexOffset, AdsStream stream, object userData)
        {
            lock (Sync)
            {
                AdsErrorCode error = TryRead(indexGroup, indexOffset, new byte[0], 0, 0, out _);
                if (error != AdsErrorCode.NoError) throw new AdsErrorException("Notification not added", error);
                var notification = new Notification { Client = client, Handle = ++_lastNotificationHandle, Group = indexGroup, Offset = indexOffset, Stream = stream, UserData = userData };
                _notifications.Add(notification);
                return notification.Handle;
            }
        }

        internal bool RemoveNotification(TcAdsClient client, int handle)
        {
            lock (Sync) return _notifications.RemoveAll(n => n.Client == client && n.Handle == handle) > 0;
        }

        internal void RemoveNotifications(TcAdsClient client)
        {
            lock (Sync) _notifications.RemoveAll(n => n.Client == client);
        }

        /// <summary>
        /// Each write of the entry sends a sample to every notification on it, even when the value
        /// is unchanged, unlike a real ADS device, where a notification in OnChange mode sends only
        /// when the value changes.
        /// </summary>
        partial void OnWritten(uint indexGroup, uint indexOffset)
        {
            List<Notification> hits;
            lock (Sync) hits = _notifications.FindAll(n => n.Group == indexGroup && n.Offset == indexOffset);
            if (hits.Count == 0) return;
            byte[] data = Get(indexGroup, indexOffset);
            foreach (Notification n in hits) n.Client.Notify(n.Handle, n.Stream, data, n.UserData);
        }

        sealed class Notification
        {
            public TcAdsClient Client;
            public int Handle;
            public uint Group, Offset;
            public AdsStream Stream;
            public object UserData;
        }
    }
}
