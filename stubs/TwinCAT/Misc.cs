// Stand-in for the vendor library's plug-in framework, core, management, services and network pieces used by 005_TwinCAT.
using System;
using System.IO;
using System.Linq;
using System.Net;
using TwinCAT.Ads;

namespace TwinCAT.PlugInFramework
{
    public interface IPlugIn { }

    /// <summary>Gives one lazily created instance of T per process.</summary>
    public class SingletonPlugIn<T> : IPlugIn where T : class
    {
        static readonly object s_lock = new object();
        static T s_instance;

        protected SingletonPlugIn(string name, Guid guid, Version version)
        {
            Name = name;
            Guid = guid;
            Version = version;
        }

        public string Name { get; }
        public Guid Guid { get; }
        public Version Version { get; }

        public static T Instance
        {
            get
            {
                lock (s_lock) return s_instance ?? (s_instance = (T)Activator.CreateInstance(typeof(T), true));
            }
        }
    }

    /// <summary>The plug-ins a host registers by their service type; no host registers any here.</summary>
    public class ServiceContainer
    {
        public static ServiceContainer Instance { get; } = new ServiceContainer();

        public bool TryGetService(Type type, out IPlugIn plugIn)
        {
            plugIn = null;
            return false;
        }
    }
}

namespace TwinCAT.Core
{
    public interface IProgressProvider
    {
        string Status { set; }
    }

    public class NullProgress : IProgressProvider
    {
        public string Status { set { } }
    }

    public class ErrorException : Exception
    {
        public ErrorException(string message) : base(message) { }
    }
}

namespace TwinCAT.Management
{
    public static class Module
    {
        /// <summary>Folder this library was loaded from (its original place when the runner shadow-copies it).</summary>
        public static string DllDirectoryPath => Path.GetDirectoryName(new Uri(typeof(Module).Assembly.CodeBase).LocalPath);

        public static Tracer Trace { get; } = new Tracer();
    }

    /// <summary>Writes through System.Diagnostics.Trace.</summary>
    public class Tracer
    {
        public void TraceWarning(string message, Exception ex) => System.Diagnostics.Trace.TraceWarning("{0} {1}", message, ex?.Message);
    }
}

namespace TwinCAT.Services
{
    public class CommunicationService
    {
        public AdsSessions Sessions { get; } = new AdsSessions();
    }

    /// <summary>A session to the address, held for the owner until disposed.</summary>
    public class OwnedSessionAdder : IDisposable
    {
        public OwnedSessionAdder(AmsAddress address, object owner)
        {
            Owner = owner;
            Session = new AdsSession(address, SessionSettings.Default);
            Session.Connect();
        }

        public object Owner { get; }
        public AdsSession Session { get; }

        public void Dispose() => Session.Dispose();
    }

    public class SessionException : Exception
    {
        public SessionException(string message, AdsSession session, Exception inner) : base(message, inner) { Session = session; }

        public AdsSession Session { get; }
    }
}

namespace TwinCAT.Network
{
    public interface IIPResolverService
    {
        bool TryGetAdapters(AmsNetId netId, out ReadOnlyNetworkAdapterCollection adapters);
    }

    /// <summary>IP addresses of the adapters of known net ids, registered by the host; no host registers any here.</summary>
    public class IPResolverService : IIPResolverService
    {
        public static IIPResolverService Instance { get; } = new IPResolverService();

        public bool TryGetAdapters(AmsNetId netId, out ReadOnlyNetworkAdapterCollection adapters)
        {
            adapters = null;
            return false;
        }
    }

    public class ReadOnlyNetworkAdapterCollection
    {
        readonly IPAddress[] _addresses;

        public ReadOnlyNetworkAdapterCollection(IPAddress[] addresses) { _addresses = addresses ?? new IPAddress[0]; }

        public ReadOnlyNetworkAdapterCollection AdaptersWithIPAddress
            => new ReadOnlyNetworkAdapterCollection(_addresses.Where(a => a != null && !a.Equals(IPAddress.Any)).ToArray());

        public IPAddress[] NICs => (IPAddress[])_addresses.Clone();
    }
}

// The files import these namespaces but use nothing from them; a type makes each namespace exist.
namespace TwinCAT.Utilities.UI { internal static class NamespaceMarker { } }
namespace TwinCAT.Security { internal static class NamespaceMarker { } }
namespace TwinCAT.ErrorHandling { internal static class NamespaceMarker { } }
namespace TwinCAT.PostFilter { internal static class NamespaceMarker { } }
namespace TwinCAT.SystemService.Design { internal static class NamespaceMarker { } }
namespace TwinCAT.SystemService.Navigation { internal static class NamespaceMarker { } }
namespace TwinCAT.SystemService.Security { internal static class NamespaceMarker { } }
namespace MSTSCLib { internal static class NamespaceMarker { } }
