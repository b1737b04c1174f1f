// Stand-in for the TwinCAT.Ads client (TcAdsClient) over the in-memory ADS devices of AdsDevice: the members
// 006_TwinCATAdsWcf calls. Requests go to the device at (net id, port) when they are made; events are raised with the
// client as sender, one after another on a worker thread.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace TwinCAT.Ads
{
    public class TcAdsClient : IDisposable
    {
        static readonly List<TcAdsClient> _connected = new List<TcAdsClient>();

        readonly Dictionary<int, (uint Group, uint Offset)> _variableHandles = new Dictionary<int, (uint, uint)>();
        readonly Queue<Action> _events = new Queue<Action>();
        int _lastVariableHandle;
        bool _dispatching;
        AmsAddress _address;

        public event AdsNotificationEventHandler AdsNotification;
        /// <summary>
        /// This stub never raises this event, while the library raises it when a notification
        /// cannot be delivered or processed.
        /// </summary>
        public event AdsNotificationErrorEventHandler AdsNotificationError;
        public event AdsStateChangedEventHandler AdsStateChanged;
        public event EventHandler AdsSymbolVersionChanged;
        /// <summary>
        /// This stub never raises this event, while the library raises it when the state of the
        /// local AMS router changes.
        /// </summary>
        public event AmsRouterNotificationEventHandler AmsRouterNotification;

        /// <summary>Kept for callers; events always come on a worker thread here.</summary>
        public bool Synchronize { get; set; } = true;
        /// <summary>Request timeout in ms.</summary>
        public int Timeout { get; set; } = 5000;
        public bool IsConnected { get; private set; }
        public bool IsLocal => _address != null && _address.NetId.Equals(AmsNetId.Local);
        /// <summary>The net id as passed to Connect (the local one for "").</summary>
        public string ServerNetID { get; private set; }
        public int ServerPort { get; private set; }

        /// <summary>Binds the client to netId:port; "" is the local router's net id.</summary>
        public void Connect(string netId, int port)
        {
            string id = string.IsNullOrEmpty(netId) ? AmsNetId.Local.ToString() : netId;
            _address = new AmsAddress(AmsNetId.Parse(id), port);
            ServerNetID = id;
            ServerPort = port;
            lock (_connected) _connected.Add(this);
            IsConnected = true;
        }

        public void Dispose()
        {
            if (!IsConnected) return;
            IsConnected = false;
            lock (_connected) _connected.Remove(this);
            AdsDevice.Find(_address.NetId, ServerPort)?.RemoveNotifications(this);
            lock (_events) _events.Clear();
        }

        AdsDevice Device
        {
            get
            {
                if (!IsConnected) throw new AdsException("The ADS client is not connected.");
                AdsDevice device = AdsDevice.Find(_address.NetId, ServerPort);
                if (device == null)
                    throw new AdsErrorException("No ADS device at " + _address,
                        AdsDevice.IsOnline(_address.NetId) ? AdsErrorCode.TargetPortNotFound : AdsErrorCode.TargetMachineNotFound);
                return device;
            }
        }

        static void Check(AdsErrorCode error)
        {
            if (error != AdsErrorCode.NoError) throw new AdsErrorException("ADS request failed", error);
        }

        (uint Group, uint Offset) Variable(int variableHandle)
        {
            lock (_variableHandles)
            {
                if (_variableHandles.TryGetValue(variableHandle, out var key)) return key;
            }
            throw new AdsErrorException("Unknown variable handle " + variableHandle, AdsErrorCode.DeviceSymbolNotFound);
        }

        public int CreateVariableHandle(string variableName)
        {
            var key = Device.FindSymbol(variableName);
            lock (_variableHandles)
            {
                _variableHandles[++_lastVariableHandle] = key;
                return _lastVariableHandle;
            }
        }

        public void DeleteVariableHandle(int variableHandle)
        {
            lock (_variableHandles)
            {
                if (_variableHandles.Remove(variableHandle)) return;
            }
            throw new AdsErrorException("Unknown variable handle " + variableHandle, AdsErrorCode.DeviceSymbolNotFound);
        }

        // Reads fill the stream's array from rdOffset with up to rdLength bytes of the entry and return the count.
        int ReadEntry(uint indexGroup, uint indexOffset, AdsStream dataStream, int offset, int length)
        {
            byte[] data = new byte[length];
            Check(Device.TryRead(indexGroup, indexOffset, data, 0, length, out int read));
            dataStream.Position = offset;
            dataStream.Write(data, 0, read);
            dataStream.Position = 0;
            return read;
        }

        void WriteEntry(uint indexGroup, uint indexOffset, AdsStream dataStream, int offset, int length)
        {
            byte[] data = new byte[length];
            Buffer.BlockCopy(dataStream.GetBuffer(), offset, data, 0, length);
            Check(Device.TryWrite(indexGroup, indexOffset, data, 0, length));
        }

        public int Read(int variableHandle, AdsStream dataStream)
        {
            var key = Variable(variableHandle);
            return ReadEntry(key.Group, key.Offset, dataStream, 0, (int)dataStream.Length);
        }

        public int Read(int indexGroup, int indexOffset, AdsStream dataStream) => Read((long)(uint)indexGroup, (uint)indexOffset, dataStream);

        public int Read(long indexGroup, long indexOffset, AdsStream dataStream) => ReadEntry((uint)indexGroup, (uint)indexOffset, dataStream, 0, (int)dataStream.Length);

        public int ReadWrite(int indexGroup, int indexOffset, AdsStream rdDataStream, AdsStream wrDataStream)
            => ReadWrite((long)(uint)indexGroup, (uint)indexOffset, rdDataStream, 0, (int)rdDataStream.Length, wrDataStream, 0, (int)wrDataStream.Length);

        public int ReadWrite(long indexGroup, long indexOffset, AdsStream rdDataStream, AdsStream wrDataStream)
            => ReadWrite(indexGroup, indexOffset, rdDataStream, 0, (int)rdDataStream.Length, wrDataStream, 0, (int)wrDataStream.Length);

        public int ReadWrite(int indexGroup, int indexOffset, AdsStream rdDataStream, int rdOffset, int rdLength, AdsStream wrDataStream, int wrOffset, int wrLength)
            => ReadWrite((long)(uint)indexGroup, (uint)indexOffset, rdDataStream, rdOffset, rdLength, wrDataStream, wrOffset, wrLength);

        /// <summary>One request: writes the write slice to the entry, then reads the entry back into the read slice.</summary>
        public int ReadWrite(long indexGroup, long indexOffset, AdsStream rdDataStream, int rdOffset, int rdLength, AdsStream wrDataStream, int wrOffset, int wrLength)
        {
            lock (Device.Sync)
            {
                WriteEntry((uint)indexGroup, (uint)indexOffset, wrDataStream, wrOffset, wrLength);
                return ReadEntry((uint)indexGroup, (uint)indexOffset, rdDataStream, rdOffset, rdLength);
            }
        }

        public void Write(int variableHandle, AdsStream dataStream) => Write(variableHandle, dataStream, 0, (int)dataStream.Length);

        public void Write(int variableHandle, AdsStream dataStream, int offset, int length)
        {
            var key = Variable(variableHandle);
            WriteEntry(key.Group, key.Offset, dataStream, offset, length);
        }

        public void Write(int indexGroup, int indexOffset, AdsStream dataStream) => Write((long)(uint)indexGroup, (uint)indexOffset, dataStream, 0, (int)dataStream.Length);

        public void Write(long indexGroup, long indexOffset, AdsStream dataStream) => Write(indexGroup, indexOffset, dataStream, 0, (int)dataStream.Length);

        public void Write(int indexGroup, int indexOffset, AdsStream dataStream, int offset, int length) => Write((long)(uint)indexGroup, (uint)indexOffset, dataStream, offset, length);

        public void Write(long indexGroup, long indexOffset, AdsStream dataStream, int offset, int length) => WriteEntry((uint)indexGroup, (uint)indexOffset, dataStream, offset, length);

        /// <summary>A write without data: the device sees a write of the entry (its notifications fire).</summary>
        public void Write(int indexGroup, int indexOffset) => Write((long)(uint)indexGroup, (uint)indexOffset);

        public void Write(long indexGroup, long indexOffset) => Check(Device.TryWrite((uint)indexGroup, (uint)indexOffset, new byte[0], 0, 0));

        public DeviceInfo ReadDeviceInfo()
        {
            AdsDevice device = Device;
            AdsVersion version = device.Version;
            return new DeviceInfo(device.Name, new AdsVersion(version.Version, version.Revision, version.Build));
        }

        public StateInfo ReadState()
        {
            AdsDevice device = Device;
            lock (device.Sync) return new StateInfo(device.State.AdsState, device.State.DeviceState);
        }

        public void WriteControl(StateInfo stateInfo) => Device.WriteState(stateInfo);

        /// <summary>The data slice goes with the state change; the in-memory device keeps nothing of it.</summary>
        public void WriteControl(StateInfo stateInfo, AdsStream dataStream, int offset, int length)
        {
            Buffer.BlockCopy(dataStream.GetBuffer(), offset, new byte[length], 0, length);
            Device.WriteState(stateInfo);
        }

        /// <summary>
        /// Registers a notification on the entry; each write of it sends a sample of dataStream's length (the mode,
        /// cycle time and delay are not used by the in-memory device). Returns the notification handle.
        /// </summary>
        public int AddDeviceNotification(string variableName, AdsStream dataStream, AdsTransMode transMode, int cycleTime, int maxDelay, object userData)
        {
            AdsDevice device = Device;
            var key = device.FindSymbol(variableName);
            return device.AddNotification(this, key.Group, key.Offset, dataStream, userData);
        }

        public int AddDeviceNotification(int indexGroup, int indexOffset, AdsStream dataStream, AdsTransMode transMode, int cycleTime, int maxDelay, object userData)
            => AddDeviceNotification((long)(uint)indexGroup, (uint)indexOffset, dataStream, transMode, cycleTime, maxDelay, userData);

        /// <summary>
        /// This overload also ignores transMode, cycleTime and maxDelay. The library uses them to
        /// decide when samples are sent, so here a sample goes out on every write rather than on a
        /// cycle or on change.
        /// </summary>
        public int AddDeviceNotification(long indexGroup, long indexOffset, AdsStream dataStream, AdsTransMode transMode, int cycleTime, int maxDelay, object userData)
            => Device.AddNotification(this, (uint)indexGroup, (uint)indexOffset, dataStream, userData);

        public void DeleteDeviceNotification(int notificationHandle)
        {
            if (!Device.RemoveNotification(this, notificationHandle))
                throw new AdsErrorException("Unknown notification handle " + notificationHandle, AdsErrorCode.DeviceNotifyHandleInvalid);
        }

        /// <summary>Queues a sample of the entry's data for the AdsNotification event.</summary>
        internal void Notify(int notificationHandle, AdsStream dataStream, byte[] data, object userData)
        {
            long timeStamp = DateTime.UtcNow.ToFileTimeUtc();
            Post(() =>
            {
                int length = (int)dataStream.Length;
                byte[] sample = new byte[length];
                Buffer.BlockCopy(data, 0, sample, 0, Math.Min(length, data.Length));
                dataStream.Position = 0;
                dataStream.Write(sample, 0, length);
                dataStream.Position = 0;
                AdsNotification?.Invoke(this, new AdsNotificationEventArgs(timeStamp, userData, notificationHandle, length, 0, dataStream));
            });
        }

        static List<TcAdsClient> ConnectedTo(AmsAddress address)
        {
            lock (_connected) return _connected.Where(c => c._address.Equals(address)).ToList();
        }

        internal static void RaiseStateChanged(AmsAddress address, StateInfo state)
        {
            foreach (TcAdsClient client in ConnectedTo(address))
            {
                var args = new AdsStateChangedEventArgs(new StateInfo(state.AdsState, state.DeviceState));
                client.Post(() => client.AdsStateChanged?.Invoke(client, args));
            }
        }

        internal static void RaiseSymbolVersionChanged(AmsAddress address)
        {
            foreach (TcAdsClient client in ConnectedTo(address))
                client.Post(() => client.AdsSymbolVersionChanged?.Invoke(client, EventArgs.Empty));
        }

        // Events of one client go out in order, one at a time, on a pool thread.
        void Post(Action raise)
        {
            lock (_events)
            {
                if (!IsConnected) return;
                _events.Enqueue(raise);
                if (_dispatching) return;
                _dispatching = true;
            }
            ThreadPool.QueueUserWorkItem(_ => Dispatch());
        }

        void Dispatch()
        {
            while (true)
            {
                Action raise;
                lock (_events)
                {
                    if (_events.Count == 0)
                    {
                        _dispatching = false;
                        return;
                    }
                    raise = _events.Dequeue();
                }
                raise();
            }
        }
    }
}
