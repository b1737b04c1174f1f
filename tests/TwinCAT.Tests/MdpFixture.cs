using System;
using System.IO;
using TwinCAT.Ads;
using TwinCAT.PlugInFramework;
using TwinCAT.SystemService;
using Xunit;

// The stand-in device registry, route table and singletons are process-wide.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace TwinCAT.Tests
{
    /// <summary>The host's part for the 005 tests: the devices of mdp-device.txt and the local route to PLC1.</summary>
    public static class MdpHost
    {
        public static readonly AmsNetId Plc1 = new AmsNetId("5.1.2.3.1.1");
        static bool s_staticRoutesAdded;

        public static AdsDevice Setup()
        {
            AdsDevice.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mdp-device.txt"));
            var systemService = SingletonPlugIn<SystemServiceClass>.Instance;
            systemService.Routes.Add(new RegisteredRoute("PLC1", Plc1, "198.51.100.7", "", systemService.LocalNetId));
            if (!s_staticRoutesAdded)
            {
                AdsRegistry.AddStaticRoute(Plc1, new RegisteredRoute("ENGINEERING", new AmsNetId("5.1.2.6.1.1"), "198.51.100.20", "static", Plc1));
                s_staticRoutesAdded = true;
            }
            return AdsDevice.Find(Plc1, (int)AmsPort.SystemService);
        }
    }
}
