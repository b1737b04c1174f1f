// Stand-in for the Kawasaki robot controller library KRcc (class Commu and delegate ASInquiry): an in-memory
// robot controller with only the members IobKawasaki calls. No network traffic: "TCP <address>" connects only when
// the address is loopback (127.x.x.x, ::1, localhost); any other address leaves IsConnected false.
//
// Initial state: the file named by the environment variable KRCC_STATE, else KRcc.state next to KRcc.dll (a run
// changes it by editing that file or pointing KRCC_STATE elsewhere). It is read once per address, at the first
// connection. Its format is the one save() writes and load() reads (lines outside the sections are comments):
//   .PROGRAM name()      program lines      .END
//   .REALS               name = number      .END    (numeric variables, e.g. i_cicli)
//   .STRINGS             $name = "text"     .END    (string variables, e.g. $id_true)
//   .STATE               key = value        .END    (controller state, not saved to program files):
//     cycle = RUN|HOLD (robot cycle; "ferma" holds it), exe = program under execution ("togli" releases it),
//     where = six joint values, TASK(n) = status of task n.
// Commands answered (the reply text is item [0] of the returned list, lines end with "\r\n"):
//   where | TYPE <real var> | TYPE <$string var> | TYPE $status (cycle) | TYPE $exe (program) | TYPE TASK (n)
//   <var>=<number> | $<var>="text" | ferma | togli
// save(path) writes the programs and variables to path (fails while the cycle runs); load(path, opt) reads such a
// file and asks asInquiry "Are you sure ?" before replacing a program and "Load data?" before loading variables
// (answer "0" = yes, "1" or null = no); it fails while a program is under execution.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;

namespace KRcc
{
    public delegate string ASInquiry(string msg);

    public class Commu
    {
        public ASInquiry asInquiry;
        private readonly Controller ctrl;

        public Commu(string conn)
        {
            string[] parts = (conn ?? "").Trim().Split(new[] { ' ' }, 2, StringSplitOptions.RemoveEmptyEntries);
            if (parts.Length == 2 && parts[0].ToUpperInvariant() == "TCP" && IsLoopback(parts[1].Trim()))
                ctrl = Controller.Connect(parts[1].Trim());
        }

        public bool IsConnected { get { return ctrl != null; } }

        public ArrayList command(string cmd, int timeout)
        {
            if (ctrl == null) throw new InvalidOperationException("not connected");
            return new ArrayList { ctrl.Execute(cmd) };
        }

        public int save(string path)
        {
            if (ctrl == null) return -1;
            return ctrl.Save(path);
        }

        public int load(string path, string opt)
        {
            if (ctrl == null) return -1;
            return ctrl.Load(path, opt, asInquiry);
        }

        private static bool IsLoopback(string host)
        {
            IPAddress ip;
            if (host.ToLowerInvariant() == "localhost") return true;
            return IPAddress.TryParse(host, out ip) && IPAddress.IsLoopback(ip);
        }
    }

    /// <summary>The state of one controller (one per address).</summary>
    internal class Controller
    {
        private static readonly Dictionary<string, Controller> byAddress = new Dictionary<string, Controller>();
        private static readonly CultureInfo inv = CultureInfo.InvariantCulture;

        internal readonly Dictionary<string, double> reals = new Dictionary<string, double>(StringComparer.OrdinalIgnoreCase);
        internal readonly Dictionary<string, string> strings = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        internal readonly Dictionary<string, List<string>> programs = new Dictionary<string, List<string>>(StringComparer.OrdinalIgnoreCase);
        internal readonly Dictionary<string, string> state = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        /// <summary>Every command received, in order.</summary>
        internal readonly List<string> received = new List<string>();

        internal static Controller Connect(string address)
        {
            lock (byAddress)
            {
                Controller c;
                if (!byAddress.TryGetValue(address, out c))
                {
                    c = new Controller();
                    string file = Environment.GetEnvironmentVariable("KRCC_STATE");
                    if (string.IsNullOrEmpty(file))
                        file = Path.Combine(Path.GetDirectoryName(typeof(Controller).Assembly.Location), "KRcc.state");
                    if (File.Exists(file)) c.Read(File.ReadAllLines(file), true);
                    byAddress[address] = c;
                }
                return c;
            }
        }

        /// <summary>The controller at an address (null if none connected yet).</summary>
        internal static Controller At(string address)
        {
            lock (byAddress) { Controller c; byAddress.TryGetValue(address, out c); return c; }
        }

        /// <summary>Forgets every controller: the next connection reads the state file again.</summary>
        internal static void Reset()
        {
            lock (byAddress) byAddress.Clear();
        }

        internal string Get(string key)
        {
            string v;
            return state.TryGetValue(key, out v) ? v : "";
        }

        internal bool Running { get { return Get("cycle").ToUpperInvariant() == "RUN"; } }

        internal string Execute(string cmd)
        {
            lock (this)
            {
                received.Add(cmd);
                string c = (cmd ?? "").Trim();
                string lc = c.ToLowerInvariant();
                if (lc == "where")
                {
                    string[] jt = Get("where").Split(new[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries);
                    var sb = new StringBuilder();
                    for (int i = 0; i < jt.Length; i++) sb.Append(String.Format("{0,10}", "JT" + (i + 1)));
                    sb.Append("\r\n");
                    foreach (string v in jt) sb.Append(String.Format(inv, "{0,10:0.000}", double.Parse(v, inv)));
                    return sb.Append("\r\n").ToString();
                }
                if (lc == "ferma")
                {
                    state["cycle"] = "HOLD";
                    return "\r\n";
                }
                if (lc == "togli")
                {
                    if (Running) return "Error: cycle running\r\n";
                    state["exe"] = "";
                    return "\r\n";
                }
                if (lc.StartsWith("type "))
                    return TypeOf(c.Substring(5).Trim());
                int eq = c.IndexOf('=');
                if (eq > 0)
                    return Assign(c.Substring(0, eq).Trim(), c.Substring(eq + 1).Trim());
                return "Error: unknown command " + c + "\r\n";
            }
        }

        private string TypeOf(string expr)
        {
            string e = expr.Replace(" ", "");
            if (e.Equals("$status", StringComparison.OrdinalIgnoreCase)) return Get("cycle") + "\r\n";
            if (e.Equals("$exe", StringComparison.OrdinalIgnoreCase)) return Get("exe") + "\r\n";
            if (e.StartsWith("TASK(", StringComparison.OrdinalIgnoreCase))
                return state.ContainsKey(e) ? Get(e) + "\r\n" : "0\r\n";
            string s;
            if (e.StartsWith("$"))
                return strings.TryGetValue(e, out s) ? s + "\r\n" : "Error: undefined variable " + e + "\r\n";
            double d;
            if (reals.TryGetValue(e, out d)) return d.ToString(inv) + "\r\n";
            return "Error: undefined variable " + e + "\r\n";
        }

        private string Assign(string name, string value)
        {
            if (name.StartsWith("$"))
            {
                if (!value.StartsWith("\"") || !value.EndsWith("\"") || value.Length < 2) return "Error: string expected\r\n";
                strings[name] = value.Substring(1, value.Length - 2);
                return "\r\n";
            }
            double d;
            if (!double.TryParse(value, NumberStyles.Float, inv, out d)) return "Error: number expected\r\n";
            reals[name] = d;
            return "\r\n";
        }

        internal int Save(string path)
        {
            lock (this)
            {
                received.Add("SAVE " + path);
                if (Running) return -1;
                string dir = Path.GetDirectoryName(path);
                if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
                var sb = new StringBuilder();
                foreach (var p in programs)
                {
                    sb.Append(".PROGRAM ").Append(p.Key).Append("()\r\n");
                    foreach (string l in p.Value) sb.Append(l).Append("\r\n");
                    sb.Append(".END\r\n");
                }
                sb.Append(".REALS\r\n");
                foreach (var r in reals) sb.Append(r.Key).Append(" = ").Append(r.Value.ToString(inv)).Append("\r\n");
                sb.Append(".END\r\n.STRINGS\r\n");
                foreach (var s in strings) sb.Append(s.Key).Append(" = \"").Append(s.Value).Append("\"\r\n");
                sb.Append(".END\r\n");
                File.WriteAllText(path, sb.ToString());
                return 0;
            }
        }

        internal int Load(string path, string opt, ASInquiry ask)
        {
            lock (this)
            {
                received.Add("LOAD " + path + " " + opt);
                if (Get("exe") != "" || !File.Exists(path)) return -1;
                var file = new Controller();
                file.Read(File.ReadAllLines(path), false);
                foreach (var p in file.programs)
                {
                    if (!programs.ContainsKey(p.Key) || Yes(ask, "Are you sure ? (" + p.Key + " exists, replace it) 0:Yes 1:No"))
                        programs[p.Key] = p.Value;
                }
                if ((file.reals.Count > 0 || file.strings.Count > 0) && Yes(ask, "Load data? 0:Yes 1:No"))
                {
                    foreach (var r in file.reals) reals[r.Key] = r.Value;
                    foreach (var s in file.strings) strings[s.Key] = s.Value;
                }
                return 0;
            }
        }

        private static bool Yes(ASInquiry ask, string msg)
        {
            string a = ask == null ? null : ask(msg);
            return a != null && a.Trim() == "0";
        }

        /// <summary>Reads the sections of a state or program file.</summary>
        private void Read(string[] lines, bool withState)
        {
            string section = null;
            List<string> prog = null;
            foreach (string raw in lines)
            {
                string l = raw.TrimEnd('\r');
                string t = l.Trim();
                if (section == null)
                {
                    if (t.StartsWith(".PROGRAM ", StringComparison.OrdinalIgnoreCase))
                    {
                        string name = t.Substring(9).Trim();
                        int par = name.IndexOf('(');
                        if (par >= 0) name = name.Substring(0, par);
                        programs[name] = prog = new List<string>();
                        section = ".PROGRAM";
                    }
                    else if (t.StartsWith(".")) section = t.ToUpperInvariant();
                    continue;
                }
                if (t.ToUpperInvariant() == ".END") { section = null; continue; }
                int eq = t.IndexOf('=');
                switch (section)
                {
                    case ".PROGRAM": prog.Add(l); break;
                    case ".REALS":
                        if (eq > 0) reals[t.Substring(0, eq).Trim()] = double.Parse(t.Substring(eq + 1).Trim(), inv);
                        break;
                    case ".STRINGS":
                        if (eq > 0) strings[t.Substring(0, eq).Trim()] = t.Substring(eq + 1).Trim().Trim('"');
                        break;
                    case ".STATE":
                        if (eq > 0 && withState) state[t.Substring(0, eq).Trim().Replace(" ", "")] = t.Substring(eq + 1).Trim();
                        break;
                }
            }
        }
    }
}
