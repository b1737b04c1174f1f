/*
 * Provides a singleton plug-in service that reads MDP information: a lazily loaded info model XML
 * file and the list of modules on a device, read over ADS. ReadModules(netId) opens a session to
 * the device's system service port and hands it to ReadModules(session). That overload reads a
 * module count, then one type id and one name per module.
 */
using System;
using System.Collections.Generic;
using System.Text;
using TwinCAT.Ads;
using TwinCAT.Management;
using TwinCAT.Services;
using TwinCAT.PlugInFramework;
using System.Xml;
using System.IO;
using TwinCAT.Utilities.UI;
using TwinCAT.Core;

namespace TwinCAT.Mdp
{
    public class ModulesReaderService : SingletonPlugIn<ModulesReaderService>
    {
        private CommunicationService CommunicationService
        {
            get { return SingletonPlugIn<CommunicationService>.Instance; }
        }

        private AdsSessions Sessions
        {
            get { return CommunicationService.Sessions; }
        }

        private XmlDocument _xml;

        public static string ServiceName = "MdpModulesReaderService";
        public static Guid ServiceGuid = new Guid("{3a60ed69-ce44-4748-a5e5-09f71408e2d7}");
        public static Version ServiceVersion = new Version(1, 0);

        public ModulesReaderService()
            : base(ServiceName, ServiceGuid, ServiceVersion)
        {
        }

        internal XmlDocument ReadInfoModel()
        {
            // The XML is loaded on the first call, and later calls return the same document.
            if (_xml == null)
            {
                _xml = new XmlDocument();
                var path = Path.Combine(TwinCAT.Management.Module.DllDirectoryPath, "MdpInfoModel.xml");
                _xml.Load(path);
            }
            return _xml;
        }

        internal List<MdpModuleInfo> ReadModules(AmsNetId netId, IProgressProvider progress)
        {
            List<MdpModuleInfo> result = null;
            // The session is only used inside this block, and the adder is disposed once the
            // modules are read.
            using (OwnedSessionAdder sessionAdder = new OwnedSessionAdder(new AmsAddress(netId, AmsPort.SystemService), this))
            {
                AdsSession session = sessionAdder.Session;
                result = ReadModules(session, progress);
            }
            return result;
        }

        internal List<MdpModuleInfo> ReadModules(AdsSession session, IProgressProvider progress)
        {
            List<MdpModuleInfo> modules = new List<MdpModuleInfo>();
            AdsConnection connection = session.Connection;

            ushort count = 0;
            try
            {
                 count = (ushort)connection.ReadAny(0xF302, 0xF0200000, typeof(ushort));
            }
            catch (Exception exp)
            {
                // A failed count read is wrapped in a SessionException, traced as a warning and
                // rethrown, so the caller gets no list.
                var msg = string.Format("Cannot read MDP Modules. MDP not supported!");
                var ex = new SessionException(msg, session, exp);
                Module.Trace.TraceWarning(msg, ex);
                throw ex;
            }
            // Offsets start at 1 while list indices start at 0. A count of 3 reads offsets +1 to
            // +3 and stores indices 0 to 2; a count of 0 yields an empty list.
            for (uint i = 1; i <= count; i++)
            {
                uint typeId = (uint)connection.ReadAny(0xF302, 0xF0200000 + i, typeof(uint));
                // Each name is read with a length of 255 and Encoding.Default.
                MdpModuleInfo mdpModule = new MdpModuleInfo(connection.ReadAnyString(0xF302, 0xF0600000 + i, 255, Encoding.Default), typeId, (int)(i - 1));
                modules.Add(mdpModule);
            }
            return modules;
        }
    }
}
