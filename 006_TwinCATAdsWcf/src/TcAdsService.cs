namespace TwinCAT.Ads.Wcf
{
    using System;
    using System.Reflection;
    using TwinCAT;
    using System.ServiceModel.Dispatcher;
    using System.ServiceModel.Description;
    using System.ServiceModel;
    using System.ServiceModel.Activation;
    using System.ServiceModel.Channels;
    using System.Collections.ObjectModel;
    using System.Collections.Generic;
    using System.Threading;
    using System.IO;
    using TwinCAT.Ads.Wcf.ErrorFaults;
    using TwinCAT.Ads.Wcf.BehaviorAttributes;
    
    [ServiceBehavior(Namespace="http://privalix.com/TwinCAT/Ads/Wcf/TcAdsService", InstanceContextMode=InstanceContextMode.PerSession, ConcurrencyMode=ConcurrencyMode.Multiple, UseSynchronizationContext=false)]
    [AspNetCompatibilityRequirementsAttribute(RequirementsMode=AspNetCompatibilityRequirementsMode.NotAllowed)]
    [CallbackBehavior(ConcurrencyMode=ConcurrencyMode.Multiple, UseSynchronizationContext=false)]
    [SilverlightFaultBehavior()]
    public class TcAdsService : ITcAdsServiceDuplex, ITcAdsServiceSimplex, IErrorHandler, IServiceBehavior, IDisposable
    {
        private const int CLIENT_HEARTBEAT_INTERVAL = 5000;
        private List<TcAdsClient> adsClientCache = new List<TcAdsClient>();
        private List<AdsNotification> adsNotifiactionCache = new List<AdsNotification>();
        private List<BufferedAdsNotification> bufferedAdsNotificationCache = new List<BufferedAdsNotification>();
        private OperationContext sessionOperationContext = null;
        private ITcAdsServiceCallbacks sessionCallbackChannel = null;
        private bool disposed = false;
        private bool disposing = false;

        //------------------------------------------------------------------
        //
        // TcAdsService
        //
        //------------------------------------------------------------------

        /// <summary>
        /// Creates a new Instance of <see cref="TcAdsService"/>
        /// </summary>
        public TcAdsService()
            : base()
        {
            if (OperationContext.Current != null)
            {
                if (OperationContext.Current.EndpointDispatcher.ContractName.Equals("ITcAdsServiceDuplex"))
                {
                    sessionOperationContext = OperationContext.Current;
                    sessionCallbackChannel = sessionOperationContext.GetCallbackChannel<ITcAdsServiceCallbacks>();
                    ThreadPool.QueueUserWorkItem(ClientHeartBeatLoop);
                }
            }
        }

        //------------------------------------------------------------------
        //
        // ClientHeartBeatLoop
        //
        //------------------------------------------------------------------
        private void ClientHeartBeatLoop(object userState)
        {
            try
            {
                sessionCallbackChannel.HeartBeat();
                System.Threading.Thread.Sleep(CLIENT_HEARTBEAT_INTERVAL);
                ThreadPool.QueueUserWorkItem(ClientHeartBeatLoop);
            }
            catch
            {
                if (sessionOperationContext != null)
                {
                    sessionOperationContext.InstanceContext.Abort();
                }
            }
        }

        private bool TryGetAdsClient(string netId, int port, out TcAdsClient adsClient)
        {
            for(int i = 0; i < adsClientCache.Count; i++)
            {
                TcAdsClient cachedAdsClient = adsClientCache[i];
                if (netId.Equals(String.Empty))
                {
                    if (cachedAdsClient.IsConnected && cachedAdsClient.IsLocal && cachedAdsClient.ServerPort == port)
                    {
                        adsClient = cachedAdsClient;
                        return true;
                    }
                }
                else
                {
                    if(cachedAdsClient.IsConnected && cachedAdsClient.ServerNetID.Equals(netId) && cachedAdsClient.ServerPort == port)
                    {
                        adsClient = cachedAdsClient;
                        return true;
                    }                    
                }
            }
            adsClient = null;
            return false;
        }

        private bool TryGetBufferedAdsNotification(TcAdsClient adsClient, int notificationHandle, out BufferedAdsNotification bufferedAdsNotification)
        {
            bufferedAdsNotification = new BufferedAdsNotification();            
            lock (bufferedAdsNotificationCache)
            {
                for (int i = 0; i < bufferedAdsNotificationCache.Count; i++)
                {
                    BufferedAdsNotification cachedBufferedAdsNotification = bufferedAdsNotificationCache[i];
                    if (cachedBufferedAdsNotification.AdsClient == adsClient && cachedBufferedAdsNotification.NotificationHandle == notificationHandle)
                    {
                        bufferedAdsNotification = cachedBufferedAdsNotification;
                        return true;
                    }
                }
            }
            return false;
        }

        private bool TryGetAdsNotification(TcAdsClient adsClient, int notificationHandle, out AdsNotification adsNotification)
        {
            adsNotification = new AdsNotification();
            lock (adsNotifiactionCache)
            {
                for (int i = 0; i < adsNotifiactionCache.Count; i++)
                {
                    AdsNotification cachedAdsNotification = adsNotifiactionCache[i];
                    if (cachedAdsNotification.AdsClient == adsClient && cachedAdsNotification.NotificationHandle == notificationHandle)
                    {
                        adsNotification = cachedAdsNotification;
                        return true;
                    }
                }
            }
            return false;
        }

        private bool HasActiveAdsNotifications(TcAdsClient adsClient)
        {
            bool found = false;
            for (int i = 0; i < this.adsNotifiactionCache.Count; i++)
            {
                if (this.adsNotifiactionCache[i].AdsClient.Equals(adsClient))
                {
                    found = true;
                    break;
                }
            }
            if (!found)
            {
                for (int i = 0; i < this.bufferedAdsNotificationCache.Count; i++)
                {
                    if (this.bufferedAdsNotificationCache[i].AdsClient.Equals(adsClient))
                    {
                        found = true;
                        break;
                    }
                }
            }            
            return found;
        }

        //============================================================================
        //
        // Proxied TcAdsClient Methods
        //
        //============================================================================
        //-------------------------------------------------------------------------------
        //
        // Read
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Reads the value of a PLC variable.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="variableName">Name of the PLC variable.</param>
        /// <param name="length">Number of Bytes to read.</param>
        /// <returns>The data read.</returns>
        public byte[] Read(string netId, int port, string variableName, int length)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), variableName, length.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            byte[] data = null;
            try
            {
                if (length <= 0)
                {
                    string textMessage = "Argument \"length\" can't be less or equal than zero";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                if (variableName == null || variableName.Equals(String.Empty))
                {
                    string textMessage = "Argument \"variableName\" can't be null or empty";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    int variableHandle = adsClient.CreateVariableHandle(variableName);
                    data = new byte[length];
                    adsClient.Read(variableHandle, new AdsStream(data));
                    adsClient.DeleteVariableHandle(variableHandle);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Read", ex);
                throw;
            }
            return data;
        }

        //-------------------------------------------------------------------------------
        //
        // Read
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Reads data from the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="length">Number of Bytes to read.</param>
        /// <returns>The data read.</returns>
        public byte[] Read(string netId, int port, int indexGroup, int indexOffset, int length)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), length.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            byte[] data = null;
            try
            {
                if (length <= 0)
                {
                    string textMessage = "Argument \"length\" can't be less or equal than zero";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    data = new byte[length];
                    adsClient.Read(indexGroup, indexOffset, new AdsStream(data));
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Read", ex);
                throw;
            }
            return data;
        }

        //-------------------------------------------------------------------------------
        //
        // Read
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Reads data from the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="length">Number of Bytes to read.</param>
        /// <returns>The data read.</returns>
        public byte[] Read(string netId, int port, long indexGroup, long indexOffset, int length)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), length.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            byte[] data = null;
            try
            {
                if (length <= 0)
                {
                    string textMessage = "Argument \"length\" can't be less or equal than zero";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    data = new byte[length];
                    adsClient.Read(indexGroup, indexOffset, new AdsStream(data));
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Read", ex);
                throw;
            }
            return data;
        }

        //-------------------------------------------------------------------------------
        //
        // ReadDeviceInfo
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Reads the name and the version of the remote device.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <returns>The device information.</returns>
        public DeviceInfo ReadDeviceInfo(string netId, int port)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            DeviceInfo deviceInfo = new DeviceInfo();
            try
            {
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    TwinCAT.Ads.DeviceInfo adsDeviceInfo = adsClient.ReadDeviceInfo();
                    AdsVersion version = new AdsVersion();
                    version.Build = adsDeviceInfo.Version.Build;
                    version.Revision = adsDeviceInfo.Version.Revision;
                    version.Version = adsDeviceInfo.Version.Version;
                    deviceInfo.Name = adsDeviceInfo.Name;
                    deviceInfo.Version = version;
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("ReadDeviceInfo", ex);
                throw;
            }
            return deviceInfo;
        }

        //-------------------------------------------------------------------------------
        //
        // ReadState
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Reads the ADS state and the device state of the remote device.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <returns>The state information.</returns>
        public StateInfo ReadState(string netId, int port)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            StateInfo stateInfo = new StateInfo();
            try
            {
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    TwinCAT.Ads.StateInfo adsStateInfo = adsClient.ReadState();
                    stateInfo.AdsState = (AdsState)adsStateInfo.AdsState;
                    stateInfo.DeviceState = adsStateInfo.DeviceState;
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("ReadState", ex);
                throw;
            }
            return stateInfo;
        }

        //-------------------------------------------------------------------------------
        //
        // ReadWrite
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes data to and reads data from the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="rdLength">Number of Bytes to read.</param>
        /// <param name="wrbuffer">Data to write.</param>
        /// <returns>The data read.</returns>
        public byte[] ReadWrite(string netId, int port, int indexGroup, int indexOffset, int rdLength, byte[] wrbuffer)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), rdLength.ToString(), wrbuffer.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            byte[] data = null;
            try
            {
                if (rdLength <= 0)
                {
                    string textMessage = "Argument \"rdLength\" can't be less or equal than zero";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                if (wrbuffer == null)
                {
                    string textMessage = "Argument \"wrbuffer\" can't be null.";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    data = new byte[rdLength];
                    adsClient.ReadWrite(indexGroup, indexOffset, new AdsStream(data), new AdsStream(wrbuffer));
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("ReadWrite", ex);
                throw;
            }
            return data;
        }

        //-------------------------------------------------------------------------------
        //
        // ReadWrite
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes data to and reads data from the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="rdLength">Number of Bytes to read.</param>
        /// <param name="wrbuffer">Data to write.</param>
        /// <returns>The data read.</returns>
        public byte[] ReadWrite(string netId, int port, long indexGroup, long indexOffset, int rdLength, byte[] wrbuffer)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), rdLength.ToString(), wrbuffer.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            byte[] data = null;
            try
            {
                if (rdLength <= 0)
                {
                    string textMessage = "Argument \"rdLength\" can't be less or equal than zero";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                if (wrbuffer == null)
                {
                    string textMessage = "Argument \"wrbuffer\" can't be null.";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    data = new byte[rdLength];
                    adsClient.ReadWrite(indexGroup, indexOffset, new AdsStream(data), new AdsStream(wrbuffer));
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("ReadWrite", ex);
                throw;
            }
            return data;
        }

        //-------------------------------------------------------------------------------
        //
        // ReadWrite
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes a part of a buffer to and reads data from the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="rdLength">Number of Bytes to read.</param>
        /// <param name="wrbuffer">Data to write.</param>
        /// <param name="wrOffset">Offset of the data to write within <paramref name="wrbuffer"/>.</param>
        /// <param name="wrLength">Number of Bytes to write.</param>
        /// <returns>The data read.</returns>
        public byte[] ReadWrite(string netId, int port, int indexGroup, int indexOffset, int rdLength, byte[] wrbuffer, int wrOffset, int wrLength)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), rdLength.ToString(), wrbuffer.ToString(), wrOffset.ToString(), wrLength.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            byte[] data = null;
            try
            {
                if (rdLength <= 0)
                {
                    string textMessage = "Argument \"rdLength\" can't be less or equal than zero";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                if (wrbuffer == null)
                {
                    string textMessage = "Argument \"wrbuffer\" can't be null.";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    data = new byte[rdLength];
                    adsClient.ReadWrite(indexGroup, indexOffset, new AdsStream(data), 0, rdLength, new AdsStream(wrbuffer), wrOffset, wrLength);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("ReadWrite", ex);
                throw;
            }
            return data;
        }

        //-------------------------------------------------------------------------------
        //
        // ReadWrite
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes a part of a buffer to and reads data from the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="rdLength">Number of Bytes to read.</param>
        /// <param name="wrbuffer">Data to write.</param>
        /// <param name="wrOffset">Offset of the data to write within <paramref name="wrbuffer"/>.</param>
        /// <param name="wrLength">Number of Bytes to write.</param>
        /// <returns>The data read.</returns>
        public byte[] ReadWrite(string netId, int port, long indexGroup, long indexOffset, int rdLength, byte[] wrbuffer, int wrOffset, int wrLength)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), rdLength.ToString(), wrbuffer.ToString(), wrOffset.ToString(), wrLength.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            byte[] data = null;
            try
            {
                if (rdLength <= 0)
                {
                    string textMessage = "Argument \"rdLength\" can't be less or equal than zero";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                if (wrbuffer == null)
                {
                    string textMessage = "Argument \"wrbuffer\" can't be null.";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    data = new byte[rdLength];
                    adsClient.ReadWrite(indexGroup, indexOffset, new AdsStream(data), 0, rdLength, new AdsStream(wrbuffer), wrOffset, wrLength);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("ReadWrite", ex);
                throw;
            }
            return data;
        }

        //-------------------------------------------------------------------------------
        //
        // Write
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes data to a PLC variable.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="variableName">Name of the PLC variable.</param>
        /// <param name="buffer">Data to write.</param>
        public void Write(string netId, int port, string variableName, byte[] buffer)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), variableName, buffer.Length.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                if (buffer == null)
                {
                    string textMessage = "Argument \"buffer\" can't be null";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                if (variableName == null || variableName.Equals(String.Empty))
                {
                    string textMessage = "Argument \"variableName\" can't be null or empty";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    int variableHandle = adsClient.CreateVariableHandle(variableName);
                    adsClient.Write(variableHandle, new AdsStream(buffer));
                    adsClient.DeleteVariableHandle(variableHandle);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Write", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // Write
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes data to the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="buffer">Data to write.</param>
        public void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), buffer.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                if (buffer == null)
                {
                    string textMessage = "Argument \"buffer\" can't be null";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    adsClient.Write(indexGroup, indexOffset, new AdsStream(buffer));
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Write", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // Write
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes data to the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="buffer">Data to write.</param>
        public void Write(string netId, int port, long indexGroup, long indexOffset, byte[] buffer)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), buffer.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                if (buffer == null)
                {
                    string textMessage = "Argument \"buffer\" can't be null";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    adsClient.Write(indexGroup, indexOffset, new AdsStream(buffer));
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Write", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // Write
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes a part of a buffer to a PLC variable.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="variableName">Name of the PLC variable.</param>
        /// <param name="buffer">Data to write.</param>
        /// <param name="offset">Offset of the data within <paramref name="buffer"/>.</param>
        /// <param name="length">Number of Bytes to write.</param>
        public void Write(string netId, int port, string variableName, byte[] buffer, int offset, int length)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), variableName, buffer.ToString(), offset.ToString(), length.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                if (buffer == null)
                {
                    string textMessage = "Argument \"buffer\" can't be null";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                if (variableName == null || variableName.Equals(String.Empty))
                {
                    string textMessage = "Argument \"variableName\" can't be null or empty";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    int variableHandle = adsClient.CreateVariableHandle(variableName);
                    adsClient.Write(variableHandle, new AdsStream(buffer), offset, length);
                    adsClient.DeleteVariableHandle(variableHandle);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Write", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // Write
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes a part of a buffer to the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="buffer">Data to write.</param>
        /// <param name="offset">Offset of the data within <paramref name="buffer"/>.</param>
        /// <param name="length">Number of Bytes to write.</param>
        public void Write(string netId, int port, int indexGroup, int indexOffset, byte[] buffer, int offset, int length)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), buffer.ToString(), offset.ToString(), length.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                if (buffer == null)
                {
                    string textMessage = "Argument \"buffer\" can't be null";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    adsClient.Write(indexGroup, indexOffset, new AdsStream(buffer), offset, length);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Write", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // Write
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes a part of a buffer to the given index group and index offset.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="buffer">Data to write.</param>
        /// <param name="offset">Offset of the data within <paramref name="buffer"/>.</param>
        /// <param name="length">Number of Bytes to write.</param>
        public void Write(string netId, int port, long indexGroup, long indexOffset, byte[] buffer, int offset, int length)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString(), buffer.ToString(), offset.ToString(), length.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                if (buffer == null)
                {
                    string textMessage = "Argument \"buffer\" can't be null";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    adsClient.Write(indexGroup, indexOffset, new AdsStream(buffer), offset, length);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Write", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // Write
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes to the given index group and index offset without data.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        public void Write(string netId, int port, int indexGroup, int indexOffset)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    adsClient.Write(indexGroup, indexOffset);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Write", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // Write
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Writes to the given index group and index offset without data.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        public void Write(string netId, int port, long indexGroup, long indexOffset)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), indexGroup.ToString(), indexOffset.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    adsClient.Write(indexGroup, indexOffset);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("Write", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // WriteControl
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Changes the ADS state and the device state of the remote device.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="stateInfo">The new state.</param>
        public void WriteControl(string netId, int port, StateInfo stateInfo)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), stateInfo.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    TwinCAT.Ads.StateInfo adsStateInfo = new TwinCAT.Ads.StateInfo();
                    adsStateInfo.AdsState = (TwinCAT.Ads.AdsState)stateInfo.AdsState;
                    adsStateInfo.DeviceState = stateInfo.DeviceState;
                    adsClient.WriteControl(adsStateInfo);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("WriteControl", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // WriteControl
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Changes the ADS state and the device state of the remote device and sends additional data.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="stateInfo">The new state.</param>
        /// <param name="buffer">Additional data to send.</param>
        /// <param name="offset">Offset of the data within <paramref name="buffer"/>.</param>
        /// <param name="length">Number of Bytes to send.</param>
        public void WriteControl(string netId, int port, StateInfo stateInfo, byte[] buffer, int offset, int length)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            ParameterInfo[] parameters = method.GetParameters();
            string[] arguments = new string[] { netId, port.ToString(), stateInfo.ToString(), buffer.ToString(), offset.ToString(), length.ToString() };
            Logging.WriteInfo("Entering method " + Logging.CreateInfoMessage(method, arguments, parameters));
            try
            {
                if (buffer == null)
                {
                    string textMessage = "Argument \"buffer\" can't be null";
                    throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
                }
                TcAdsClient adsClient = new TcAdsClient();
                try
                {
                    adsClient.Connect(netId, port);
                    TwinCAT.Ads.StateInfo adsStateInfo = new TwinCAT.Ads.StateInfo();
                    adsStateInfo.AdsState = (TwinCAT.Ads.AdsState)stateInfo.AdsState;
                    adsStateInfo.DeviceState = stateInfo.DeviceState;
                    adsClient.WriteControl(adsStateInfo, new AdsStream(buffer), offset, length);
                }
                finally
                {
                    adsClient.Dispose();
                }
            }
            catch (Exception ex)
            {
                Logging.WriteError("WriteControl", ex);
                throw;
            }
        }

        //-------------------------------------------------------------------------------
        //
        // SubscribeAdsNotificationEvent
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Subscribes the <see cref="TcAdsClient.AdsNotification"/> event.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        public void SubscribeAdsNotificationEvent(string netId, int port)
        {
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                adsClient.AdsNotification -= new AdsNotificationEventHandler(AdsNotification);
                adsClient.AdsNotification += new AdsNotificationEventHandler(AdsNotification);
            }
        }

        //-------------------------------------------------------------------------------
        //
        // SubscribeAdsNotificationErrorEvent
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Subscribes the <see cref="TcAdsClient.AdsNotificationError"/> event.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        public void SubscribeAdsNotificationErrorEvent(string netId, int port)
        {
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                adsClient.AdsNotificationError -= new AdsNotificationErrorEventHandler(AdsNotificationError);
                adsClient.AdsNotificationError += new AdsNotificationErrorEventHandler(AdsNotificationError);
            }
        }

        //-------------------------------------------------------------------------------
        //
        // SubscribeAdsStateChangedEvent
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Subscribes the <see cref="TcAdsClient.AdsStateChanged"/> event.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        public void SubscribeAdsStateChangedEvent(string netId, int port)
        {
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                adsClient.AdsStateChanged -= new AdsStateChangedEventHandler(AdsStateChanged);
                adsClient.AdsStateChanged += new AdsStateChangedEventHandler(AdsStateChanged);
            }
        }

        //-------------------------------------------------------------------------------
        //
        // SubscribeAdsSymbolVersionChangedEvent
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Subscribes the <see cref="TcAdsClient.AdsSymbolVersionChanged"/> event.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        public void SubscribeAdsSymbolVersionChangedEvent(string netId, int port)
        {
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                adsClient.AdsSymbolVersionChanged -= new EventHandler(AdsSymbolVersionChanged);
                adsClient.AdsSymbolVersionChanged += new EventHandler(AdsSymbolVersionChanged);
            }
        }

        //-------------------------------------------------------------------------------
        //
        // SubscribeAmsRouterNotificationEvent
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Subscribes the <see cref="TcAdsClient.AmsRouterNotification"/> event.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        public void SubscribeAmsRouterNotificationEvent(string netId, int port)
        {
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                adsClient.AmsRouterNotification -= new AmsRouterNotificationEventHandler(AmsRouterNotification);
                adsClient.AmsRouterNotification += new AmsRouterNotificationEventHandler(AmsRouterNotification);
            }
        }

        //-------------------------------------------------------------------------------
        //
        // AddDeviceNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Adds a device notification.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="variableName">Name of the PLC variable.</param>
        /// <param name="length">Number of Bytes to register.</param>
        /// <param name="transMode">Transmission mode.</param>
        /// <param name="cycleTime">Cycletime to monitor the PLC variable. 
        /// If the PLC variable gets changed the <see cref="TcAdsClient.AdsNotification"/>
        /// event will be fired up event when <paramref name="transMode"/> is not cyclic. 
        /// When <paramref name="transMode"/> is cyclic than the <paramref name="cycleTime"/>
        /// defines the period.
        /// </param>
        /// <param name="maxDelay">Maximum delay of <see cref="TcAdsClient.AdsNotification"/>
        /// events being fired.</param>
        /// <returns>
        /// Returns a handle to the newly created notification. This handle can be used at a later time to delete 
        /// or to change the notification.
        /// </returns>
        public int AddDeviceNotification(string netId, int port, string variableName, int length, AdsTransMode transMode, int cycleTime, int maxDelay, object userData)
        {
            if (length == 0)
            {
                string textMessage = "Argument \"length\" can't be zero";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }

            if (variableName == null || variableName.Equals(String.Empty))
            {
                string textMessage = "Argument \"variableName\" can't be null or empty.";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }
            int notificationHandle = -1;
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                notificationHandle = adsClient.AddDeviceNotification(variableName, new AdsStream(new byte[length]), transMode, cycleTime, maxDelay, userData);
                lock (adsNotifiactionCache)
                {
                    AdsNotification adsNotification = new AdsNotification();
                    adsNotification.AdsClient = adsClient;
                    adsNotification.NotificationHandle = notificationHandle;
                    this.adsNotifiactionCache.Add(adsNotification);

                }
            }
            return notificationHandle;
        }

        //-------------------------------------------------------------------------------
        //
        // AddDeviceNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Adds a device notification.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="length">Number of Bytes to register.</param>
        /// <param name="transMode">Transmission mode.</param>
        /// <param name="cycleTime">Cycletime to monitor the PLC variable. 
        /// If the PLC variable gets changed the <see cref="TcAdsClient.AdsNotification"/>
        /// event will be fired up event when <paramref name="transMode"/> is not cyclic. 
        /// When <paramref name="transMode"/> is cyclic than the <paramref name="cycleTime"/>
        /// defines the period.
        /// </param>
        /// <param name="maxDelay">Maximum delay of <see cref="TcAdsClient.AdsNotification"/>
        /// events being fired.</param>
        /// <returns>
        /// Returns a handle to the newly created notification. This handle can be used at a later time to delete 
        /// or to change the notification.
        /// </returns>
        public int AddDeviceNotification(string netId, int port, int indexGroup, int indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, object userData)
        {
            if (length == 0)
            {
                string textMessage = "Argument \"length\" can't be zero";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }
            int notificationHandle = -1;
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                notificationHandle = adsClient.AddDeviceNotification(indexGroup, indexOffset, new AdsStream(new byte[length]), transMode, cycleTime, maxDelay, userData);
                lock (adsNotifiactionCache)
                {
                    AdsNotification adsNotification = new AdsNotification();
                    adsNotification.AdsClient = adsClient;
                    adsNotification.NotificationHandle = notificationHandle;
                    this.adsNotifiactionCache.Add(adsNotification);

                }
            }
            return notificationHandle;
        }

        //-------------------------------------------------------------------------------
        //
        // AddDeviceNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Adds a device notification.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="length">Number of Bytes to register.</param>
        /// <param name="transMode">Transmission mode.</param>
        /// <param name="cycleTime">Cycletime to monitor the PLC variable. 
        /// If the PLC variable gets changed the <see cref="TcAdsClient.AdsNotification"/>
        /// event will be fired up event when <paramref name="transMode"/> is not cyclic. 
        /// When <paramref name="transMode"/> is cyclic than the <paramref name="cycleTime"/>
        /// defines the period.
        /// </param>
        /// <param name="maxDelay">Maximum delay of <see cref="TcAdsClient.AdsNotification"/>
        /// events being fired.</param>
        /// <returns>
        /// Returns a handle to the newly created notification. This handle can be used at a later time to delete 
        /// or to change the notification.
        /// </returns>
        public int AddDeviceNotification(string netId, int port, long indexGroup, long indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, object userData)
        {
            if (length == 0)
            {
                string textMessage = "Argument \"length\" can't be zero";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }
            int notificationHandle = -1;
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                notificationHandle = adsClient.AddDeviceNotification(indexGroup, indexOffset, new AdsStream(new byte[length]), transMode, cycleTime, maxDelay, userData);
                lock (adsNotifiactionCache)
                {
                    AdsNotification adsNotification = new AdsNotification();
                    adsNotification.AdsClient = adsClient;
                    adsNotification.NotificationHandle = notificationHandle;
                    this.adsNotifiactionCache.Add(adsNotification);

                }
            }
            return notificationHandle;
        }

        //-------------------------------------------------------------------------------
        //
        // AddBufferedDeviceNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Adds a buffered device notification.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="variableName">Name of the PLC variable.</param>
        /// <param name="length">Number of Bytes to register.</param>
        /// <param name="transMode">Transmission mode.</param>
        /// <param name="cycleTime">Cycletime to monitor the PLC variable. 
        /// If the PLC variable gets changed the <see cref="TcAdsClient.AdsNotification"/>
        /// event will be fired up event when <paramref name="transMode"/> is not cyclic. 
        /// When <paramref name="transMode"/> is cyclic than the <paramref name="cycleTime"/>
        /// defines the period.
        /// </param>
        /// <param name="maxDelay">Maximum delay of <see cref="TcAdsClient.AdsNotification"/>
        /// events being fired.</param>
        /// <param name="maxValues">Maximum amount of buffered device notifications to collect untill the
        /// notifications get bundled and send to the client.</param>
        /// <param name="userData">User defined data.</param>
        /// <returns>
        /// Returns a handle to the newly created notification. This handle can be used at a later time to delete 
        /// or to change the notification.
        /// </returns>
        public int AddBufferedDeviceNotification(string netId, int port, string variableName, int length, AdsTransMode transMode, int cycleTime, int maxDelay, int maxValues, object userData)
        {
            if (length == 0)
            {
                string textMessage = "Argument \"length\" can't be zero";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }

            if (variableName == null || variableName.Equals(String.Empty))
            {
                string textMessage = "Argument \"variableName\" can't be null or empty.";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }
            int notificationHandle = -1;
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                notificationHandle = adsClient.AddDeviceNotification(variableName, new AdsStream(new byte[length]), transMode, cycleTime, maxDelay, userData);
                lock (bufferedAdsNotificationCache)
                {
                    BufferedAdsNotification bufferedAdsNotification = new BufferedAdsNotification();
                    bufferedAdsNotification.AdsClient = adsClient;
                    bufferedAdsNotification.NotificationHandle = notificationHandle;
                    bufferedAdsNotification.MaxValues = maxValues;
                    bufferedAdsNotification.BufferedData = new List<BufferedData>();
                    this.bufferedAdsNotificationCache.Add(bufferedAdsNotification);

                }
            }
            return notificationHandle;
        }

        //-------------------------------------------------------------------------------
        //
        // AddBufferedDeviceNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Adds a buffered device notification.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="length">Number of Bytes to register.</param>
        /// <param name="transMode">Transmission mode.</param>
        /// <param name="cycleTime">Cycletime to monitor the PLC variable. 
        /// If the PLC variable gets changed the <see cref="TcAdsClient.AdsNotification"/>
        /// event will be fired up event when <paramref name="transMode"/> is not cyclic. 
        /// When <paramref name="transMode"/> is cyclic than the <paramref name="cycleTime"/>
        /// defines the period.
        /// </param>
        /// <param name="maxDelay">Maximum delay of <see cref="TcAdsClient.AdsNotification"/>
        /// events being fired.</param>
        /// <param name="maxValues">Maximum amount of buffered device notifications to collect untill the
        /// notifications get bundled and send to the client.</param>
        /// <param name="userData">User defined data.</param>
        /// <returns>
        /// Returns a handle to the newly created notification. This handle can be used at a later time to delete 
        /// or to change the notification.
        /// </returns>
        public int AddBufferedDeviceNotification(string netId, int port, int indexGroup, int indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, int maxValues, object userData)
        {
            if (length == 0)
            {
                string textMessage = "Argument \"length\" can't be zero";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }
            int notificationHandle = -1;
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                notificationHandle = adsClient.AddDeviceNotification(indexGroup, indexOffset, new AdsStream(new byte[length]), transMode, cycleTime, maxDelay, userData);
                lock (bufferedAdsNotificationCache)
                {
                    BufferedAdsNotification bufferedAdsNotification = new BufferedAdsNotification();
                    bufferedAdsNotification.AdsClient = adsClient;
                    bufferedAdsNotification.NotificationHandle = notificationHandle;
                    bufferedAdsNotification.MaxValues = maxValues;
                    bufferedAdsNotification.BufferedData = new List<BufferedData>();
                    this.bufferedAdsNotificationCache.Add(bufferedAdsNotification);

                }
            }
            return notificationHandle;
        }

        //-------------------------------------------------------------------------------
        //
        // AddBufferedDeviceNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Adds a buffered device notification.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="indexGroup">The number of the index group.</param>
        /// <param name="indexOffset">The number of the index offset.</param>
        /// <param name="length">Number of Bytes to register.</param>
        /// <param name="transMode">Transmission mode.</param>
        /// <param name="cycleTime">Cycletime to monitor the PLC variable. 
        /// If the PLC variable gets changed the <see cref="TcAdsClient.AdsNotification"/>
        /// event will be fired up event when <paramref name="transMode"/> is not cyclic. 
        /// When <paramref name="transMode"/> is cyclic than the <paramref name="cycleTime"/>
        /// defines the period.
        /// </param>
        /// <param name="maxDelay">Maximum delay of <see cref="TcAdsClient.AdsNotification"/>
        /// events being fired.</param>
        /// <param name="maxValues">Maximum amount of buffered device notifications to collect untill the
        /// notifications get bundled and send to the client.</param>
        /// <param name="userData">User defined data.</param>
        /// <returns>
        /// Returns a handle to the newly created notification. This handle can be used at a later time to delete 
        /// or to change the notification.
        /// </returns>
        public int AddBufferedDeviceNotification(string netId, int port, long indexGroup, long indexOffset, int length, AdsTransMode transMode, int cycleTime, int maxDelay, int maxValues, object userData)
        {
            if (length == 0)
            {
                string textMessage = "Argument \"length\" can't be zero";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }
            int notificationHandle = -1;
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    adsClient = new TcAdsClient();
                    adsClient.Synchronize = false;
                    adsClient.Connect(netId, port);
                    adsClientCache.Add(adsClient);
                }
                notificationHandle = adsClient.AddDeviceNotification(indexGroup, indexOffset, new AdsStream(new byte[length]), transMode, cycleTime, maxDelay, userData);
                lock (bufferedAdsNotificationCache)
                {
                    BufferedAdsNotification bufferedAdsNotification = new BufferedAdsNotification();
                    bufferedAdsNotification.AdsClient = adsClient;
                    bufferedAdsNotification.NotificationHandle = notificationHandle;
                    bufferedAdsNotification.MaxValues = maxValues;
                    bufferedAdsNotification.BufferedData = new List<BufferedData>();
                    this.bufferedAdsNotificationCache.Add(bufferedAdsNotification);

                }
            }
            return notificationHandle;
        }

        //-------------------------------------------------------------------------------
        //
        // DeleteDeviceNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Deletes a device notification.
        /// </summary>        
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="notificationHandle">Handle of a notification to delete.</param>
        public void DeleteDeviceNotification(string netId, int port, int notificationHandle)
        {
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient)) return;

                adsClient.DeleteDeviceNotification(notificationHandle);
                BufferedAdsNotification bufferedAdsNotification;
                if (TryGetBufferedAdsNotification(adsClient, notificationHandle, out bufferedAdsNotification))
                {
                    lock (bufferedAdsNotificationCache)
                    {
                        bufferedAdsNotificationCache.Remove(bufferedAdsNotification);
                    }
                }
                AdsNotification adsNotification;
                if (TryGetAdsNotification(adsClient, notificationHandle, out adsNotification))
                {
                    lock (adsNotifiactionCache)
                    {
                        adsNotifiactionCache.Remove(adsNotification);
                    }
                }
                if (!HasActiveAdsNotifications(adsClient))
                {
                    adsClient.Dispose();
                    this.adsClientCache.Remove(adsClient);
                }
            }            
        }

        //-------------------------------------------------------------------------------
        //
        // GetTimeout
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Gets the connection timeout used by this connection.
        /// </summary>        
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        public int GetTimeout(string netId, int port)
        {
            int timeout = 0;
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    string textMessage = "No connected TcAdsClient for AdsNotification handling was found!";
                    throw new FaultException<AdsNotificationClientNotFoundErrorFault>(new AdsNotificationClientNotFoundErrorFault(textMessage), textMessage, new FaultCode("AdsNotificationClientNotFoundErrorFault"));
                }
                timeout = adsClient.Timeout;
            }
            return timeout;

        }

        //-------------------------------------------------------------------------------
        //
        // SetTimeout
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Sets the connection timeout value used by this connection.
        /// </summary>
        /// <param name="netId">AMS Net Id of the remote device.</param>
        /// <param name="port">TCP Port of the remote device.</param>
        /// <param name="value">Timeout value to set.</param>
        public void SetTimeout(string netId, int port, int value)
        {
           if (value < 0)
            {
                string textMessage = "Argument \"value\" can't less than zero";
                throw new FaultException<ArgumentErrorFault>(new ArgumentErrorFault(textMessage), textMessage, new FaultCode("ArgumentErrorFault"));
            }
            TcAdsClient adsClient = null;
            lock (adsClientCache)
            {
                if (!TryGetAdsClient(netId, port, out adsClient))
                {
                    string textMessage = "No connected TcAdsClient for AdsNotification handling was found!";
                    throw new FaultException<AdsNotificationClientNotFoundErrorFault>(new AdsNotificationClientNotFoundErrorFault(textMessage), textMessage, new FaultCode("AdsNotificationClientNotFoundErrorFault"));
                }
                adsClient.Timeout = value;
            }
        }


        //============================================================================
        //
        // Events
        //
        //============================================================================

        //-------------------------------------------------------------------------------
        //
        // AmsRouterNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Receives notifications about the state of the local TwinCAT AmsRouter.
        /// </summary>
        /// <param name="sender">Sender of the event.</param>
        /// <param name="e">Event arguments.</param>
        private void AmsRouterNotification(object sender, AmsRouterNotificationEventArgs e)
        {
            TcAdsClient adsClient = (TcAdsClient)sender;
            string remoteNetId = adsClient.ServerNetID;
            int remotePort = adsClient.ServerPort;
            if (sessionCallbackChannel != null)
            {
                try
                {
                    sessionCallbackChannel.AmsRouterNotification(remoteNetId, remotePort, e.State);
                }
                catch
                {
                    if (sessionOperationContext != null)
                    {
                        sessionOperationContext.InstanceContext.Abort();
                    }
                }
            }
        }

        //-------------------------------------------------------------------------------
        //
        // AdsSymbolVersionChanged
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Symbol version change notification.
        /// </summary>
        /// <param name="sender">Sender of the event.</param>
        /// <param name="e">Event arguments.</param>
        private void AdsSymbolVersionChanged(object sender, EventArgs e)
        {
            TcAdsClient adsClient = (TcAdsClient)sender;
            string remoteNetId = adsClient.ServerNetID;
            int remotePort = adsClient.ServerPort;
            if (sessionCallbackChannel != null)
            {
                try
                {
                    sessionCallbackChannel.AdsSymbolVersionChanged(remoteNetId, remotePort);
                }
                catch
                {
                    if (sessionOperationContext != null)
                    {
                        sessionOperationContext.InstanceContext.Abort();
                    }
                }
            }
        }

        //-------------------------------------------------------------------------------
        //
        // AdsStateChanged
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Receives notification when the ADS state changes
        /// </summary>
        /// <param name="sender">Sender of the event.</param>
        /// <param name="e">Event arguments.</param>
        private void AdsStateChanged(object sender, AdsStateChangedEventArgs e)
        {
            TcAdsClient adsClient = (TcAdsClient)sender;
            string remoteNetId = adsClient.ServerNetID;
            int remotePort = adsClient.ServerPort;
            if (sessionCallbackChannel != null)
            {
                StateInfo stateInfo = new StateInfo();
                stateInfo.AdsState = (AdsState)e.State.AdsState;
                

                stateInfo.DeviceState = e.State.DeviceState;
                try
                {
                    sessionCallbackChannel.AdsStateChanged(remoteNetId, remotePort, stateInfo);
                }
                catch
                {
                    if (sessionOperationContext != null)
                    {
                        sessionOperationContext.InstanceContext.Abort();
                    }
                }
            }
        }

        //-------------------------------------------------------------------------------
        //
        // AdsNotificationError
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Receives notifications about errors during notification handling.
        /// </summary>
        /// <param name="sender">Sender of the event.</param>
        /// <param name="e">Event arguments.</param>
        private void AdsNotificationError(object sender, AdsNotificationErrorEventArgs e)
        {
            TcAdsClient adsClient = (TcAdsClient)sender;
            string remoteNetId = adsClient.ServerNetID;
            int remotePort = adsClient.ServerPort;
            if (sessionCallbackChannel != null)
            {
                try
                {
                    sessionCallbackChannel.AdsNotificationError(remoteNetId, remotePort, e.Exception);
                }
                catch
                {
                    if (sessionOperationContext != null)
                    {
                        sessionOperationContext.InstanceContext.Abort();
                    }
                }
            }
        }

        //-------------------------------------------------------------------------------
        //
        // AdsNotification
        //
        //-------------------------------------------------------------------------------
        /// <summary>
        /// Receives notifications on changed variable values.
        /// </summary>
        /// <param name="sender">Sender of the event.</param>
        /// <param name="e">Event arguments.</param>
        private void AdsNotification(object sender, AdsNotificationEventArgs e)
        {            
            TcAdsClient adsClient = (TcAdsClient)sender;
            string remoteNetId = adsClient.ServerNetID;
            int remotePort = adsClient.ServerPort;
            if (sessionCallbackChannel != null)
            {
                try
                {
                    BufferedAdsNotification bufferedAdsNotification;
                    if (TryGetBufferedAdsNotification(adsClient, e.NotificationHandle, out bufferedAdsNotification))
                    {
                        lock (bufferedAdsNotificationCache)
                        {
                            byte[] buffer = new byte[e.Length];
                            e.DataStream.Read(buffer, 0, e.Length);
                            BufferedData bufferedData = new BufferedData();
                            bufferedData.TimeStamp = e.TimeStamp;
                            bufferedData.Data = buffer;
                            bufferedAdsNotification.BufferedData.Add(bufferedData);
                            if (bufferedAdsNotification.BufferedData.Count >= bufferedAdsNotification.MaxValues)
                            {
                                int count = bufferedAdsNotification.MaxValues * e.Length + bufferedAdsNotification.MaxValues * sizeof(long);
                                MemoryStream memoryStream = new MemoryStream(count);
                                BinaryWriter binaryWriter = new BinaryWriter(memoryStream);
                                for (int i = 0; i < bufferedAdsNotification.BufferedData.Count; i++)
                                {
                                    BufferedData localBufferedData = bufferedAdsNotification.BufferedData[i];
                                    binaryWriter.Write(localBufferedData.Data);
                                    binaryWriter.Write(localBufferedData.TimeStamp);
                                }
                                bufferedAdsNotification.BufferedData.Clear();
                                sessionCallbackChannel.AdsNotification(remoteNetId, remotePort, memoryStream.GetBuffer(), count,
                                    e.NotificationHandle, e.Offset, e.TimeStamp, e.UserData);
                            }
                        }
                    }
                    else
                    {
                        byte[] buffer = new byte[e.Length];
                        e.DataStream.Read(buffer, 0, e.Length);
                        sessionCallbackChannel.AdsNotification(remoteNetId, remotePort, buffer, e.Length,
                            e.NotificationHandle, e.Offset, e.TimeStamp, e.UserData);
                    }
                }
                catch
                {
                    if (sessionOperationContext != null)
                    {
                        sessionOperationContext.InstanceContext.Abort();
                    }
                }
            }
        }

        //============================================================================
        //
        // IErrorHandler
        //
        //============================================================================        
        /// <summary>
        /// Enables error-related processing and returns a value that indicates whether the dispatcher 
        /// aborts the session and the instance context in certain cases.
        /// </summary>
        /// <param name="error">Throwed exception.</param>
        /// <returns>True if should not abort session else false.</returns>
        /// <remarks>
        /// <para>
        /// Remarks: The method is called on multiple threads, so be sure to make your implementation thread safe.
        /// </para>
        /// </remarks>
        bool IErrorHandler.HandleError(Exception error)
        {
            return false;
        }

        //-------------------------------------------------------------------------------
        //
        // ProvideFault
        //
        //-------------------------------------------------------------------------------        
        /// <summary>
        /// Transforms the exception being thrown as a result of some unhandled exception in 
        /// the service into another exception or into a Message exception that defines 
        /// what is thrown to the client.
        /// </summary>
        /// <param name="version">The message version being used on the channel.</param>
        /// <param name="error">The exception generated by some unhandled exception in service code.</param>
        /// <param name="fault">The Message object that is returned to the client (in place of an exception).</param>
        /// <remarks>
        /// <para>
        /// Remarks: The method is called on multiple threads, so be sure to make your implementation thread safe.
        /// </para>
        /// </remarks>
        void IErrorHandler.ProvideFault(Exception error, MessageVersion version, ref Message fault)
        {
            if (error.GetType() == typeof(FaultException<ArgumentErrorFault>))
            {
                FaultException<ArgumentErrorFault> argumentFaultException = (FaultException<ArgumentErrorFault>)error;
                MessageFault messageFault = argumentFaultException.CreateMessageFault();
                fault = Message.CreateMessage(version, messageFault, argumentFaultException.Action);
            }
            else if (error.GetType() == typeof(FaultException<AdsNotificationClientNotFoundErrorFault>))
            {
                FaultException<AdsNotificationClientNotFoundErrorFault> adsNotificationClientNotFoundFaultException = (FaultException<AdsNotificationClientNotFoundErrorFault>)error;
                MessageFault messageFault = adsNotificationClientNotFoundFaultException.CreateMessageFault();
                fault = Message.CreateMessage(version, messageFault, adsNotificationClientNotFoundFaultException.Action);
            }
            else if (error.GetType() == typeof(FaultException<AdsErrorFault>))
            {
                FaultException<AdsErrorFault> adsErrorFaultException = (FaultException<AdsErrorFault>)error;
                MessageFault messageFault = adsErrorFaultException.CreateMessageFault();
                fault = Message.CreateMessage(version, messageFault, adsErrorFaultException.Action);
            }
            else if (error.GetType() == typeof(FaultException<AdsErrorErrorFault>))
            {
                FaultException<AdsErrorErrorFault> adsErrorCodeErrorFaultException = (FaultException<AdsErrorErrorFault>)error;
                MessageFault messageFault = adsErrorCodeErrorFaultException.CreateMessageFault();
                fault = Message.CreateMessage(version, messageFault, adsErrorCodeErrorFaultException.Action);
            }
            else if (error.GetType() == typeof(AdsErrorException))
            {
                FaultException<AdsErrorErrorFault> adsErrorCodeErrorFaultException = 
                    new FaultException<AdsErrorErrorFault>(new AdsErrorErrorFault(error.Message, ((AdsErrorException)error).ErrorCode), error.Message, new FaultCode("AdsErrorErrorFault"));
                MessageFault messageFault = adsErrorCodeErrorFaultException.CreateMessageFault();
                fault = Message.CreateMessage(version, messageFault, adsErrorCodeErrorFaultException.Action);
            }
            else if (error.GetType() == typeof(AdsException))
            {
                FaultException<AdsErrorFault> adsErrorFaultException = new FaultException<AdsErrorFault>(new AdsErrorFault(error.Message), error.Message, new FaultCode("AdsErrorErrorFault"));
                MessageFault messageFault = adsErrorFaultException.CreateMessageFault();
                fault = Message.CreateMessage(version, messageFault, adsErrorFaultException.Action);
            }
            else
            {
                string textMessage = "An Unexpected Error occured";
                FaultException<UnexpectedErrorFault> unexpectedExceptionFault = new FaultException<UnexpectedErrorFault>(new UnexpectedErrorFault(textMessage), textMessage, new FaultCode("UnexpectedErrorFault"));                                
                MessageFault messageFault = unexpectedExceptionFault.CreateMessageFault();
                fault = Message.CreateMessage(version, messageFault, unexpectedExceptionFault.Action);
            }
        }

        //============================================================================
        //
        // IServiceBehavior
        //
        //============================================================================        
        void IServiceBehavior.AddBindingParameters(ServiceDescription serviceDescription, ServiceHostBase serviceHostBase, Collection<ServiceEndpoint> endpoints, BindingParameterCollection bindingParameters)
        {
        }

        void IServiceBehavior.ApplyDispatchBehavior(ServiceDescription serviceDescription, ServiceHostBase serviceHostBase)
        {
            foreach (ChannelDispatcher channelDispatcher in serviceHostBase.ChannelDispatchers)
            {
                channelDispatcher.ErrorHandlers.Add(this);
            }
        }

        void IServiceBehavior.Validate(ServiceDescription serviceDescription, ServiceHostBase serviceHostBase)
        {
        }

        //-------------------------------------------------------------------------------
        //
        // Dispose
        //
        //-------------------------------------------------------------------------------        
        /// <summary>
        /// Releases resources.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        //-------------------------------------------------------------------------------
        //
        // Dispose
        //
        //-------------------------------------------------------------------------------        
        /// <summary>
        /// Releases resources.
        /// </summary>
        protected virtual void Dispose(bool dispose)
        {
            if (!disposed && !disposing)
            {
                disposing = true;
                if (dispose)
                {

                    lock(this.adsClientCache)
                    {
                        foreach(TcAdsClient adsClient in adsClientCache)
                        {
                            adsClient.Dispose();
                        }
                        adsClientCache.Clear();
                    }

                    lock (this.adsNotifiactionCache)
                    {
                        foreach (AdsNotification adsNotification in this.adsNotifiactionCache)
                        {
                            adsNotification.AdsClient.Dispose();
                        }
                        this.adsNotifiactionCache.Clear();
                    }

                    lock (this.bufferedAdsNotificationCache)
                    {
                        foreach (BufferedAdsNotification buffereAdsNotification in this.bufferedAdsNotificationCache)
                        {
                            buffereAdsNotification.AdsClient.Dispose();
                        }
                        this.bufferedAdsNotificationCache.Clear();
                    }
                    if (sessionOperationContext != null && sessionOperationContext.Channel != null)
                    {
                        sessionOperationContext.Channel.Abort();
                    }
                }
                disposed = true;
                disposing = false;
            }
        }
    }
}
