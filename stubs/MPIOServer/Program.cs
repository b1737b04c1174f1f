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
            string logFile = baseUtils.CRS("logFile");
            if (logFile != "")
            {
                // beside the exe
                logFile = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, logFile);
            }
            MpIoServer server = new MpIoServer(port, basePath, updatePort, logFile)
            {
                Iob2Call = baseUtils.CRS("iob2call"),
                UpdateVersion = baseUtils.CRS("updateVersion"),
                StartCounter = baseUtils.CRI("startCounter"),
                StartCounterTCRec = baseUtils.CRI("startCounterTCRec"),
                StartODL = baseUtils.CRI("startODL"),
                Echo = true
            };
            server.Start();
            Console.WriteLine("MP/IO server stand-in on http://127.0.0.1:{0}{1}/", port, server.BasePath);
            if (updatePort > 0 && server.UpdateError == null)
            {
                Console.WriteLine("update manifest on port {0}{1}", updatePort,
                    MpIoServer.UpdateHostIsLocal() ? ", host " + MpIoServer.UpdateHost : " (add '127.0.0.1 " + MpIoServer.UpdateHost + "' to /etc/hosts)");
            }
            ManualResetEvent stop = new ManualResetEvent(false);
            Console.CancelKeyPress += (s, e) => { e.Cancel = true; stop.Set(); };
            stop.WaitOne();
            server.Stop();
            return 0;
        }
    }
}
