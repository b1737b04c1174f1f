// Stand-in for the iFactory MP/IO server (see MpIoServer.cs), run standalone:
//   mono MPIOServer.exe [path of IOB-WIN's main INI]
// The port and base path come from that INI's [SERVER] MPURL (e.g. ":8090/MP/IO"); the rest from MPIOServer.exe.config.
using System;
using System.Configuration;
using System.Threading;
using IOB_UT;

namespace MPIOServer
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            string iniPath = args.Length > 0 ? args[0] : "IOB-WIN.ini";
            if (!System.IO.File.Exists(iniPath))
            {
                Console.Error.WriteLine("Main INI not found: {0}", iniPath);
                return 1;
            }
            string mpUrl = new IniFile(System.IO.Path.GetFullPath(iniPath)).ReadString("SERVER", "MPURL", "/MP/IO");
            MpIoServer.ParseMpUrl(mpUrl, out int port, out string basePath);

            int updatePort = baseUtils.CRI("updatePort");
            MpIoServer server = new MpIoServer(port, basePath, updatePort, baseUtils.CRS("logFile"))
            {
                Iob2Call = baseUtils.CRS("iob2call"),
                UpdateVersion = baseUtils.CRS("updateVersion"),
                StartCounter = baseUtils.CRI("startCounter"),
                StartCounterTCRec = baseUtils.CRI("startCounterTCRec"),
                StartODL = baseUtils.CRI("startODL"),
                Echo = true
            };
            server.Start();
            Console.WriteLine("MP/IO server stand-in on http://127.0.0.1:{0}{1}/ (update manifest on port {2}{3})", port, server.BasePath,
                updatePort, MpIoServer.UpdateHostIsLocal() ? ", host " + MpIoServer.UpdateHost : "");
            ManualResetEvent stop = new ManualResetEvent(false);
            Console.CancelKeyPress += (s, e) => { e.Cancel = true; stop.Set(); };
            stop.WaitOne();
            server.Stop();
            return 0;
        }
    }
}
