// Stand-in for the vendor's system service library (routes, route lookup, sessions, registry, heartbeat) used by
// 005_TwinCAT. Routes are registered by the host; reachability is the presence of an in-memory AdsDevice.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Net;
using TwinCAT.Ads;
using TwinCAT.PlugInFramework;

namespace TwinCAT.SystemService
{
    /// <summary>The local system service: its route table and reachability of targets.</summary>
    public class SystemServiceClass
    {
        public SystemServiceClass() { Routes = new RouteTargetCollection(RouteTargetEqualityComparer<RouteTarget>.NetId); }

        /// <summary>Net id of this system.</summary>
        public AmsNetId LocalNetId { get; set; } = AmsNetId.Local;

        /// <summary>The routes of the local system (the host adds them).</summary>
        public RouteTargetCollection Routes { get; }

        /// <summary>The route whose name or net id is the address, if its target answers; else null.</summary>
        public RouteTarget LookupReachableRoute(string address)
        {
            var route = Routes.FirstOrDefault(r => string.Equals(r.Name, address, StringComparison.OrdinalIgnoreCase) || r.NetId.ToString() == address);
            return route != null && IsReachable(route.NetId) ? route : null;
        }

        /// <summary>True for the local system or a routed target whose device answers.</summary>
        public bool IsReachable(AmsNetId netId)
            => (netId.Equals(LocalNetId) || Routes.Any(r => r.NetId.Equals(netId))) && AdsDevice.IsOnline(netId);

        /// <summary>Throws SystemServiceNotStartedException when no system service device runs on the local net id.</summary>
        public void EnsureServiceRunning()
        {
            if (AdsDevice.Find(LocalNetId, (int)AmsPort.SystemService) == null) throw new SystemServiceNotStartedException();
        }
    }

    public class SystemServiceContext
    {
        public SystemServiceContext() : this(SingletonPlugIn<SystemServiceClass>.Instance) { }
        public SystemServiceContext(SystemServiceClass systemService) { SystemService = systemService; }

        public SystemServiceClass SystemService { get; }
    }

    public enum RouteType { Current, Static }

    public class RouteIdentifier
    {
        public RouteIdentifier(string name) { Name = name; }

        public string Name { get; }
        public override string ToString() => Name;
    }

    public class RouteTarget
    {
        public RouteTarget(string name, AmsNetId netId, string address)
        {
            Name = name;
            NetId = netId;
            Address = address;
        }

        public string Name { get; }
        public AmsNetId NetId { get; }
        /// <summary>Host name or IP address the route points to.</summary>
        public string Address { get; protected set; }
        public override string ToString() => Name + " (" + NetId + ")";
    }

    public class RegisteredRoute : RouteTarget
    {
        public RegisteredRoute(string name, AmsNetId netId, string address, string comment, AmsNetId owner)
            : base(name, netId, address)
        {
            Comment = comment;
            Owner = owner;
        }

        public string Comment { get; }
        /// <summary>The system that holds this route.</summary>
        public AmsNetId Owner { get; }
        public IPAddress[] IPAddresses { get; private set; } = new IPAddress[0];
        public SubRouteCollection SubRoutes { get; private set; } = new SubRouteCollection();

        public void SetIPAddress(IPAddress[] nics) { IPAddresses = nics ?? new IPAddress[0]; }

        public void SetSubRoutes(SubRouteCollection subRoutes) { SubRoutes = subRoutes; }
    }

    public class RouteInfo
    {
        public RouteInfo(string name, AmsNetId netId, IPAddress address)
        {
            Name = name;
            NetId = netId;
            IPAddress = address;
        }

        public string Name { get; }
        public AmsNetId NetId { get; }
        public IPAddress IPAddress { get; }
    }

    /// <summary>A system reached through another route's system.</summary>
    public class SubRoute : RouteTarget
    {
        public SubRoute(RouteInfo info, RegisteredRoute parent, AmsNetId owner)
            : base(info.Name, info.NetId, info.IPAddress?.ToString())
        {
            Parent = parent;
            Owner = owner;
        }

        public RegisteredRoute Parent { get; }
        public AmsNetId Owner { get; }
    }

    public class SubRouteCollection : List<SubRoute> { }

    /// <summary>Routes kept once per the comparer's key: adding an equal route again is ignored.</summary>
    public class RouteTargetCollection : Collection<RouteTarget>
    {
        readonly IEqualityComparer<RouteTarget> _comparer;

        public RouteTargetCollection(IEqualityComparer<RouteTarget> comparer) { _comparer = comparer; }

        protected override void InsertItem(int index, RouteTarget item)
        {
            if (!this.Contains(item, _comparer)) base.InsertItem(index, item);
        }
    }

    public static class RouteTargetEqualityComparer<T> where T : RouteTarget
    {
        public static IEqualityComparer<T> NetId { get; } = new NetIdComparer();

        class NetIdComparer : IEqualityComparer<T>
        {
            public bool Equals(T x, T y) => Equals(x?.NetId, y?.NetId);
            public int GetHashCode(T obj) => obj.NetId?.GetHashCode() ?? 0;
        }
    }

    public interface IHeartbeatService
    {
        void Align(RouteTarget route);
    }

    /// <summary>The static routes each system keeps in its registry.</summary>
    public static class AdsRegistry
    {
        static readonly Dictionary<AmsNetId, List<RouteTarget>> s_staticRoutes = new Dictionary<AmsNetId, List<RouteTarget>>();

        public static void AddStaticRoute(AmsNetId system, RouteTarget route)
        {
            lock (s_staticRoutes)
            {
                if (!s_staticRoutes.TryGetValue(system, out var routes)) s_staticRoutes[system] = routes = new List<RouteTarget>();
                routes.Add(route);
            }
        }

        public static void Clear()
        {
            lock (s_staticRoutes) s_staticRoutes.Clear();
        }

        /// <summary>The system's static routes; a system that does not answer throws AdsErrorException.</summary>
        public static RouteTargetCollection ReadStaticRoutes(AmsNetId netId, TimeSpan timeout)
        {
            if (!AdsDevice.IsOnline(netId)) throw new AdsErrorException("Registry of " + netId + " not readable", AdsErrorCode.TargetMachineNotFound);
            var result = new RouteTargetCollection(RouteTargetEqualityComparer<RouteTarget>.NetId);
            lock (s_staticRoutes)
                if (s_staticRoutes.TryGetValue(netId, out var routes))
                    foreach (var r in routes) result.Add(r);
            return result;
        }
    }

    /// <summary>Traces the start and end of a system service method.</summary>
    public class SystemServiceMethodTrace : IDisposable
    {
        readonly string _text;

        public SystemServiceMethodTrace(string format, params object[] args)
        {
            _text = string.Format(format, args);
            System.Diagnostics.Trace.WriteLine("Begin: " + _text);
        }

        public void Dispose() => System.Diagnostics.Trace.WriteLine("End: " + _text);
    }

    public class SystemServiceNotStartedException : Exception
    {
        public SystemServiceNotStartedException() : base("The system service is not started.") { }
    }

    public class TargetNotOnlineException : Exception
    {
        public TargetNotOnlineException(AmsNetId netId, Exception inner) : base("Target '" + netId + "' is not online.", inner) { NetId = netId; }

        public AmsNetId NetId { get; }
    }

    public class TargetNotRegisteredException : Exception
    {
        public TargetNotRegisteredException(string address) : base("Target '" + address + "' is not registered.") { Address = address; }

        public string Address { get; }
    }

    public interface IRouteControl { }

    /// <summary>The route a scope view shows.</summary>
    public class ShellScopeView
    {
        public ShellScopeView(RouteTarget route)
        {
            RouteName = route.Name;
            NetId = route.NetId.ToString();
            IPAddress = route.Address;
        }

        public string RouteName { get; }
        public string NetId { get; }
        public string IPAddress { get; }
    }
}

namespace TwinCAT.SystemService.Services
{
    /// <summary>ADS sessions by address, each with the owner that created it.</summary>
    public class SessionCollection
    {
        readonly Dictionary<AmsAddress, (AdsSession Session, object Owner)> _sessions = new Dictionary<AmsAddress, (AdsSession, object)>();

        public AdsSession this[AmsAddress address]
        {
            get { lock (_sessions) return _sessions[address].Session; }
        }

        public int Count
        {
            get { lock (_sessions) return _sessions.Count; }
        }

        public bool Contains(AmsAddress address)
        {
            lock (_sessions) return _sessions.ContainsKey(address);
        }

        public AdsSession CreateSession(AmsAddress address, object owner)
        {
            var session = new AdsSession(address, SessionSettings.Default);
            lock (_sessions) _sessions[address] = (session, owner);
            return session;
        }

        public bool IsConnected()
        {
            lock (_sessions) return _sessions.Values.All(s => s.Session.IsConnected);
        }

        /// <summary>Connects every session not yet connected.</summary>
        public void Connect()
        {
            List<AdsSession> sessions;
            lock (_sessions) sessions = _sessions.Values.Select(s => s.Session).Where(s => !s.IsConnected).ToList();
            foreach (var s in sessions) s.Connect();
        }

        /// <summary>Disposes and removes the sessions the owner created.</summary>
        public void RemoveOwned(object owner)
        {
            lock (_sessions)
                foreach (var key in _sessions.Where(p => p.Value.Owner == owner).Select(p => p.Key).ToList())
                {
                    _sessions[key].Session.Dispose();
                    _sessions.Remove(key);
                }
        }
    }
}
