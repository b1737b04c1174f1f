// Stand-in for the iFactory MP/IO server that IOB-WIN (004_IOBWIN) reports to over plain HTTP GETs, and for the
// update host that serves the AutoUpdater manifest. It listens on 127.0.0.1 (and as localhost), answers the IOB URLs
// (OK to alive, enabled, input, flog, setCounter and the rest; the work order to getCurrODL; the count that
// setCounter registered for the IOB to getCounter and getCounterTCRec; its own IOB code to getIob2call), serves
// manifest.xml under /MAPO/IOB-WIN/{branch}/ over HTTPS on the update port (certificate {port}.cer and .pvk in
// ~/.config/.mono/httplistener, as the README makes them), and records every request it gets.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;

namespace MPIOServer
{
    /// <summary>
    /// One request received by the server stand-in.
    /// </summary>
    public class MpIoRequest
    {
        public DateTime Time;
        /// <summary>Port it came in on (the MP/IO port or the update port)</summary>
        public int Port;
        /// <summary>Path and query as sent, e.g. /MP/IO/IOB/input/DEMO01?valore=01&amp;&amp;dtEve=...</summary>
        public string RawUrl;
        /// <summary>Path after the base path (MPURL's path), e.g. /IOB/input/DEMO01</summary>
        public string Path;
        /// <summary>IOB command: alive, enabled, input, flog, getCurrODL, setCounter, getCounter, getCounterTCRec,
        /// setM2IOB, sendRebootGateway, getIob2call, sendReboot, manifest; or the path for anything else</summary>
        public string Command;
        /// <summary>IOB code in the path (or GWIP for the gateway calls)</summary>
        public string Code;
        /// <summary>Query parameters (the IOB joins them with &amp;&amp;, which counts as one separator here)</summary>
        public Dictionary<string, string> Query = new Dictionary<string, string>();
        public string UserAgent;
        /// <summary>Reply text sent back</summary>
        public string Reply;

        public override string ToString()
        {
            return string.Format("{0:HH:mm:ss.fff} :{1} {2} -> {3}", Time, Port, RawUrl, Reply);
        }
    }

    /// <summary>
    /// MP/IO server stand-in (HttpListener on 127.0.0.1).
    /// </summary>
    public class MpIoServer : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly HttpListener updateListener = new HttpListener();
        private readonly List<MpIoRequest> requests = new List<MpIoRequest>();
        private readonly object sync = new object();
        private readonly Dictionary<string, int> counters = new Dictionary<string, int>();
        private readonly Dictionary<string, int> odl = new Dictionary<string, int>();
        private Thread worker;
        private Thread updateWorker;
        private TextWriter log;

        /// <summary>Port of the MP/IO URLs</summary>
        public int Port { get; private set; }
        /// <summary>Base path of the MP/IO URLs (the path part of MPURL)</summary>
        public string BasePath { get; private set; }
        /// <summary>Port of the update host (manifest); 0 = none</summary>
        public int UpdatePort { get; private set; }

        /// <summary>IOB code answered to getIob2call ("" makes IOB-WIN fall back to defIOB)</summary>
        public string Iob2Call = "";
        /// <summary>Version written in the update manifest</summary>
        public string UpdateVersion = "1.0.0.0";
        /// <summary>Starting value of getCounter, getCounterTCRec and getCurrODL for a code not yet seen</summary>
        public int StartCounter = 0;
        public int StartCounterTCRec = 0;
        public int StartODL = 0;
        /// <summary>Codes answered "NO" to enabled (the IOB then holds its data and shows a yellow light)</summary>
        public HashSet<string> DisabledIob = new HashSet<string>();
        /// <summary>Also echo each request on the console</summary>
        public bool Echo = false;

        public MpIoServer(int port, string basePath = "/MP/IO", int updatePort = 0, string logFile = null)
        {
            Port = port;
            BasePath = "/" + (basePath ?? "").Trim('/');
            if (BasePath == "/")
                BasePath = "";
            UpdatePort = updatePort;
            if (!string.IsNullOrEmpty(logFile))
            {
                log = TextWriter.Synchronized(new StreamWriter(logFile, true) { AutoFlush = true });
            }
        }

        /// <summary>
        /// Port and base path from an MPURL value as IOB-WIN's main INI holds it, e.g. ":8090/MP/IO" (no port means 80).
        /// </summary>
        public static void ParseMpUrl(string mpUrl, out int port, out string basePath)
        {
            port = 80;
            basePath = mpUrl ?? "";
            if (basePath.StartsWith(":"))
            {
                int slash = basePath.IndexOf('/');
                string num = slash < 0 ? basePath.Substring(1) : basePath.Substring(1, slash - 1);
                port = int.Parse(num);
                basePath = slash < 0 ? "" : basePath.Substring(slash);
            }
        }

        public void Start()
        {
            listener.Prefixes.Add(string.Format("http://127.0.0.1:{0}/", Port));
            listener.Prefixes.Add(string.Format("http://localhost:{0}/", Port));
            listener.Start();
            worker = new Thread(() => Serve(listener)) { IsBackground = true, Name = "MpIoServer" };
            worker.Start();
            if (UpdatePort > 0)
            {
                updateListener.Prefixes.Add(string.Format("https://127.0.0.1:{0}/", UpdatePort));
                // the update host name answers too when it points at this machine (hosts entry)
                if (UpdateHostIsLocal())
                {
                    updateListener.Prefixes.Add(string.Format("https://{0}:{1}/", UpdateHost, UpdatePort));
                }
                try
                {
                    updateListener.Start();
                    updateWorker = new Thread(() => Serve(updateListener)) { IsBackground = true, Name = "MpIoServerUpdates" };
                    updateWorker.Start();
                }
                catch (Exception ex)
                {
                    // the MP/IO part works without the manifest
                    UpdateError = ex.Message;
                    Console.Error.WriteLine("MpIoServer: update port {0} not served: {1}", UpdatePort, ex.Message);
                }
            }
        }

        /// <summary>Why the update port is not served (null when it is)</summary>
        public string UpdateError { get; private set; }

        /// <summary>Host name of the update URL in MainForm</summary>
        public const string UpdateHost = "updates.example";

        public static bool UpdateHostIsLocal()
        {
            try
            {
                return Dns.GetHostAddresses(UpdateHost).Any(IPAddress.IsLoopback);
            }
            catch
            {
                return false;
            }
        }

        public void Stop()
        {
            foreach (HttpListener l in new[] { listener, updateListener })
            {
                try
                {
                    if (l.IsListening)
                    {
                        l.Stop();
                    }
                    l.Close();
                }
                catch (ObjectDisposedException)
                {
                }
            }
            worker?.Join(2000);
            updateWorker?.Join(2000);
            if (log != null)
            {
                log.Dispose();
                log = null;
            }
        }

        public void Dispose()
        {
            Stop();
        }

        /// <summary>Copy of the requests received so far</summary>
        public List<MpIoRequest> Requests
        {
            get
            {
                lock (sync)
                {
                    return requests.ToList();
                }
            }
        }

        /// <summary>Requests received so far for one command (and code, if given)</summary>
        public List<MpIoRequest> RequestsFor(string command, string code = null)
        {
            return Requests.Where(r => r.Command == command && (code == null || r.Code == code)).ToList();
        }

        public void ClearRequests()
        {
            lock (sync)
            {
                requests.Clear();
            }
        }

        /// <summary>
        /// Waits until a received request matches (those already there count), or the timeout passes.
        /// </summary>
        public MpIoRequest WaitFor(Func<MpIoRequest, bool> match, TimeSpan timeout)
        {
            DateTime end = DateTime.Now + timeout;
            lock (sync)
            {
                while (true)
                {
                    MpIoRequest found = requests.FirstOrDefault(match);
                    if (found != null)
                        return found;
                    TimeSpan left = end - DateTime.Now;
                    if (left <= TimeSpan.Zero)
                        return null;
                    Monitor.Wait(sync, left);
                }
            }
        }

        public void SetODL(string code, int value)
        {
            lock (sync)
            {
                odl[code] = value;
            }
        }

        private void Serve(HttpListener l)
        {
            while (l.IsListening)
            {
                HttpListenerContext ctx;
                try
                {
                    ctx = l.GetContext();
                }
                catch (Exception)
                {
                    // stopped
                    return;
                }
                try
                {
                    Handle(ctx);
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine("MpIoServer: {0}", ex.Message);
                }
            }
        }

        private void Handle(HttpListenerContext ctx)
        {
            HttpListenerRequest req = ctx.Request;
            string raw = req.RawUrl;
            int q = raw.IndexOf('?');
            string path = Uri.UnescapeDataString(q < 0 ? raw : raw.Substring(0, q));
            MpIoRequest rec = new MpIoRequest
            {
                Time = DateTime.Now,
                Port = req.LocalEndPoint.Port,
                RawUrl = raw,
                UserAgent = req.UserAgent,
            };
            if (q >= 0)
            {
                foreach (string pair in raw.Substring(q + 1).Split('&'))
                {
                    if (pair == "")
                        continue;
                    int eq = pair.IndexOf('=');
                    string key = Uri.UnescapeDataString(eq < 0 ? pair : pair.Substring(0, eq));
                    rec.Query[key] = eq < 0 ? "" : Uri.UnescapeDataString(pair.Substring(eq + 1).Replace('+', ' '));
                }
            }

            int status = 200;
            string contentType = "text/plain";
            string reply;
            if (UpdatePort > 0 && rec.Port == UpdatePort && rec.Port != Port)
            {
                rec.Path = path;
                reply = Manifest(path, req, rec, ref status);
                contentType = "text/xml";
            }
            else if (path == BasePath || path.StartsWith(BasePath + "/"))
            {
                rec.Path = path.Substring(BasePath.Length);
                reply = Answer(rec);
            }
            else
            {
                rec.Path = path;
                rec.Command = path;
                status = 404;
                reply = "";
            }
            rec.Reply = reply;

            byte[] body = Encoding.UTF8.GetBytes(reply);
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = contentType;
            ctx.Response.ContentLength64 = body.Length;
            ctx.Response.OutputStream.Write(body, 0, body.Length);
            ctx.Response.OutputStream.Close();

            lock (sync)
            {
                requests.Add(rec);
                Monitor.PulseAll(sync);
            }
            if (log != null)
                log.WriteLine(rec);
            if (Echo)
                Console.WriteLine(rec);
        }

        /// <summary>
        /// The MP/IO replies. Paths (after the base path), as IobGeneric and MainForm build them with the default
        /// commands: /IOB (alive), /IOB/enabled/{cod}, /IOB/input/{cod}, /IOB/flog/{cod}, /IOB/{op}/{cod} for
        /// getCurrODL, setCounter, getCounter, getCounterTCRec, setM2IOB, and /IOB/sendRebootGateway,
        /// /IOB/getIob2call with ?GWIP=.
        /// </summary>
        private string Answer(MpIoRequest rec)
        {
            string[] parts = rec.Path.Trim('/').Split('/');
            string op = parts.Length > 1 ? parts[1] : (parts[0] == "" ? "" : "alive");
            rec.Command = op;
            rec.Code = parts.Length > 2 ? parts[2] : null;
            if (rec.Code == null && rec.Query.ContainsKey("GWIP"))
            {
                rec.Code = rec.Query["GWIP"];
            }
            // the reboot URL of an IOB (default /sendReboot.aspx?idxMacchina=)
            if (parts[0].StartsWith("sendReboot"))
            {
                rec.Command = "sendReboot";
                rec.Code = rec.Query.ContainsKey("idxMacchina") ? rec.Query["idxMacchina"] : null;
                return "OK";
            }
            lock (sync)
            {
                switch (op)
                {
                    case "enabled":
                        return rec.Code != null && DisabledIob.Contains(rec.Code) ? "NO" : "OK";
                    case "getIob2call":
                        return Iob2Call;
                    case "getCurrODL":
                        return (odl.TryGetValue(rec.Code ?? "", out int o) ? o : StartODL).ToString();
                    case "getCounter":
                        return (counters.TryGetValue(rec.Code ?? "", out int c) ? c : StartCounter).ToString();
                    case "getCounterTCRec":
                        return (counters.TryGetValue(rec.Code ?? "", out int t) ? t : StartCounterTCRec).ToString();
                    case "setCounter":
                        if (rec.Code != null && rec.Query.TryGetValue("counter", out string val) && int.TryParse(val, out int n))
                        {
                            counters[rec.Code] = n;
                            return "OK";
                        }
                        return "KO";
                    default:
                        // alive, input, flog, setM2IOB, sendRebootGateway and the rest
                        return "OK";
                }
            }
        }

        /// <summary>
        /// Update manifest at /MAPO/IOB-WIN/{branch}/manifest.xml: the version on offer and where to get it.
        /// </summary>
        private string Manifest(string path, HttpListenerRequest req, MpIoRequest rec, ref int status)
        {
            string[] parts = path.Trim('/').Split('/');
            if (parts.Length == 4 && parts[0] == "MAPO" && parts[3] == "manifest.xml")
            {
                rec.Command = "manifest";
                rec.Code = parts[2];
                string host = req.Url.Host;
                return "<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<item>\n" +
                       string.Format("  <version>{0}</version>\n", UpdateVersion) +
                       string.Format("  <url>https://{0}:{1}/MAPO/IOB-WIN/{2}/IOB-WIN.zip</url>\n", host, UpdatePort, parts[2]) +
                       "  <mandatory>false</mandatory>\n</item>\n";
            }
            rec.Command = path;
            status = 404;
            return "";
        }
    }
}
