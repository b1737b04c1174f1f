// Example for 005_TwinCAT: plays the host's part (loads the in-memory ADS devices, registers the route to PLC1),
// then opens an MDP session, prints the module symbol tree and reads values, reads PLC1's routes, and with --form
// shows RouteControl and ShellScopeViewControl.
//   mono MdpExample.exe [device-file] [--form [seconds]]
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TwinCAT.Ads;
using TwinCAT.Mdp;
using TwinCAT.PlugInFramework;
using TwinCAT.SystemService;
using TwinCAT.SystemService.Commands;
using TwinCAT.SystemService.Controls;
using TwinCAT.TypeSystem;
using TwinCAT.ValueAccess;

static class Program
{
    /// <summary>
    /// Used both as the target of the locally registered route and as the owner of the static
    /// route, so the route queries below have entries of both kinds to list.
    /// </summary>
    static readonly AmsNetId Plc1 = new AmsNetId("5.1.2.3.1.1");

    static int Main(string[] args)
    {
        // The device file is the first argument that is neither an option nor a number, so a
        // seconds value after --form is never mistaken for a file. For example, "--form 5" falls
        // back to mdp-device.txt beside the executable, while "my.txt --form 5" uses my.txt.
        var file = args.FirstOrDefault(a => !a.StartsWith("--") && !int.TryParse(a, out _))
            ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mdp-device.txt");
        AdsDevice.Load(file);
        var systemService = SingletonPlugIn<SystemServiceClass>.Instance;
        // The session provider finds targets by the name registered here. PLC9 is never added, and
        // the try below expects TargetNotRegisteredException for it.
        systemService.Routes.Add(new RegisteredRoute("PLC1", Plc1, "198.51.100.7", "", systemService.LocalNetId));
        // Stored in the registry as a static route of Plc1 itself, rather than in the local route
        // list.
        AdsRegistry.AddStaticRoute(Plc1, new RegisteredRoute("ENGINEERING", new AmsNetId("5.1.2.6.1.1"), "198.51.100.20", "static", Plc1));

        var provider = new MdpSessionProvider();
        try
        {
            provider.Create("PLC9", null);
        }
        catch (TargetNotRegisteredException ex)
        {
            Console.WriteLine("Create(\"PLC9\"): " + ex.GetType().Name);
        }

        // Builds one session with dynamic symbols and one without, and runs the same reads on
        // each.
        foreach (var dynamicSymbols in new[] { true, false })
        {
            MdpSession session = provider.Create("PLC1", new MdpSessionSettings(dynamicSymbols));
            Console.WriteLine("Session to {0} ({1} symbols)", session.Address, dynamicSymbols ? "dynamic" : "plain");
            var symbols = session.SymbolServer.Symbols;
            foreach (ISymbol symbol in symbols) Print(symbol, 1);

            var modules = symbols["Modules"];
            ISymbol frequency = modules.SubSymbols["CPU"].SubSymbols["Properties"].SubSymbols["Frequency"];
            ISymbol ipAddress = modules.SubSymbols["NIC"].SubSymbols["Properties"].SubSymbols["IPAddress"];
            ISymbol speeds = modules.SubSymbols["Fan"].SubSymbols["Speeds"];
            // Unwrap exposes the MdpSymbol underneath a DynamicSymbol, because only that type is
            // used for its ValueAccessor. The same accessor then reads all three symbols.
            IAccessorValue accessor = Unwrap(frequency).ValueAccessor;
            Console.WriteLine("  {0} = {1}", frequency.InstancePath, accessor.ReadValue(frequency, out _));
            Console.WriteLine("  {0} = {1}", ipAddress.InstancePath, accessor.ReadValue(ipAddress, out _));
            accessor.TryReadValue(speeds, out byte[] raw, out _);
            Console.WriteLine("  {0} = {1}", speeds.InstancePath, BitConverter.ToString(raw));
        }

        foreach (var type in new[] { RouteType.Current, RouteType.Static })
        {
            using (var command = new GetRoutesCommand(Plc1, type, new SystemServiceContext()))
            {
                command.Execute();
                Console.WriteLine("{0} routes of {1}:", type, Plc1);
                foreach (RouteTarget route in command.ResultRoutes)
                    Console.WriteLine("  {0,-12} {1,-14} {2}{3}", route.Name, route.NetId, route.Address, route is SubRoute ? " (sub-route)" : "");
            }
        }
        try
        {
            // No route exists for this NetId; the catch expects Execute to throw
            // TargetNotOnlineException.
            using (var command = new GetRoutesCommand(new AmsNetId("5.9.9.9.1.1"), RouteType.Current, new SystemServiceContext()))
                command.Execute();
        }
        catch (TargetNotOnlineException ex)
        {
            Console.WriteLine("Routes of 5.9.9.9.1.1: " + ex.GetType().Name);
        }

        int formIndex = Array.IndexOf(args, "--form");
        if (formIndex >= 0)
        {
            // Uses the argument after --form if it parses as an int, otherwise 0. For example,
            // "--form 5" closes the form after 5 seconds, while a bare "--form" leaves it open.
            int seconds = formIndex + 1 < args.Length && int.TryParse(args[formIndex + 1], out var s) ? s : 0;
            ShowForm(systemService.Routes.First(), seconds);
        }
        return 0;
    }

    /// <summary>
    /// Any symbol that is neither an MdpSymbol nor a DynamicSymbol wrapping one makes the cast
    /// throw InvalidCastException.
    /// </summary>
    static MdpSymbol Unwrap(ISymbol symbol) => (MdpSymbol)(symbol is DynamicSymbol d ? d.Unwrap() : symbol);

    static void Print(ISymbol symbol, int depth)
    {
        // Indents two spaces per level of depth; a symbol without a TypeName is shown as
        // (virtual).
        Console.WriteLine("{0}{1} : {2}", new string(' ', 2 * depth), symbol.InstanceName, symbol.TypeName ?? "(virtual)");
        foreach (ISymbol sub in symbol.SubSymbols) Print(sub, depth + 1);
    }

    /// <summary>Shows the route list of the route's target and its scope view; closes after the given seconds (0: stays open).</summary>
    static void ShowForm(RouteTarget route, int seconds)
    {
        var form = new Form { Text = "Routes of " + route.Name, Width = 640, Height = 420 };
        var routes = new RouteControl { Dock = DockStyle.Fill };
        var scope = new ShellScopeViewControl { Dock = DockStyle.Top, Height = 70, ShellScopeView = new ShellScopeView(route) };
        form.Controls.Add(routes);
        // Added after the Fill control, so WinForms docks it first along the top and the route
        // list fills the remaining space.
        form.Controls.Add(scope);
        routes.Target = route.NetId;
        if (seconds > 0)
        {
            // Interval is in milliseconds, so 5 seconds becomes 5000. On the first tick the form
            // closes and Application.Run returns.
            var timer = new Timer { Interval = seconds * 1000 };
            timer.Tick += (o, e) => form.Close();
            timer.Start();
        }
        Application.Run(form);
    }
}
