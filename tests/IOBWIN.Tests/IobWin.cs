using System;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using IOB_UT;
using IOB_WIN;
using MPIOServer;
using Xunit;

// Forms share one UI thread and the server stand-in has fixed ports: no test runs beside another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace IOBWIN.Tests
{
    /// <summary>
    /// Shared helper for the IOB-WIN tests: the MP/IO server stand-in on the main INI's port, one UI thread where
    /// MainForm and AdapterForm live with their timers running (as under Application.Run in the program), settings
    /// and per-IOB INI files for a test.
    /// </summary>
    public static class IobWin
    {
        private static Thread uiThread;
        private static Control uiControl;

        /// <summary>
        /// Starts the server stand-in on the port and path of the main INI's MPURL (conf/IOB-WIN.ini); with updates, the
        /// update manifest on port 8083 too. Dispose it at the end of the test.
        /// </summary>
        public static MpIoServer StartServer(bool updates = false)
        {
            string mpUrl = new IniFile(utils.mainConfFilePath).ReadString("SERVER", "MPURL", "/MP/IO");
            MpIoServer.ParseMpUrl(mpUrl, out int port, out string basePath);
            MpIoServer server = new MpIoServer(port, basePath, updates ? 8083 : 0);
            server.Start();
            return server;
        }

        /// <summary>
        /// Runs f on the UI thread and returns its result.
        /// </summary>
        public static T OnUi<T>(Func<T> f)
        {
            EnsureUi();
            return (T)uiControl.Invoke(f);
        }

        public static void OnUi(Action a)
        {
            EnsureUi();
            uiControl.Invoke(a);
        }

        private static void EnsureUi()
        {
            if (uiControl != null)
                return;
            ManualResetEvent ready = new ManualResetEvent(false);
            uiThread = new Thread(() =>
            {
                // as Program.Main
                baseUtils.lg = NLog.LogManager.GetLogger("IOB_UT.baseUtils");
                uiControl = new Control();
                uiControl.CreateControl();
                IntPtr h = uiControl.Handle;
                ready.Set();
                Application.Run(new ApplicationContext());
            })
            { IsBackground = true, Name = "UI" };
            uiThread.SetApartmentState(ApartmentState.STA);
            uiThread.Start();
            ready.WaitOne();
        }

        /// <summary>
        /// Opens the main window as Program.Main does (with the settings in force).
        /// </summary>
        public static MainForm OpenMainForm()
        {
            return OnUi(() =>
            {
                MainForm f = new MainForm();
                f.Show();
                return f;
            });
        }

        /// <summary>
        /// Opens the AdapterForm of an IOB code (its INI is conf/{code}.ini): through MainForm.openChild when a main
        /// window is given, else on its own.
        /// </summary>
        public static AdapterForm OpenAdapter(string codIOB, MainForm parent = null)
        {
            return OnUi(() =>
            {
                if (parent != null)
                {
                    typeof(MainForm).GetMethod("openChild", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(parent, new object[] { codIOB });
                    return parent.MdiChildren.OfType<AdapterForm>().Last(c => c.codIOB == codIOB);
                }
                AdapterForm f = new AdapterForm(codIOB) { Text = codIOB };
                f.Show();
                return f;
            });
        }

        /// <summary>
        /// Closes a form on the UI thread (an AdapterForm then stops its adapter).
        /// </summary>
        public static void Close(Form f)
        {
            if (f != null)
                OnUi(() => { if (!f.IsDisposed) f.Close(); });
        }

        /// <summary>
        /// Waits until cond (run on the UI thread) holds, or the timeout passes.
        /// </summary>
        public static bool WaitUntil(Func<bool> cond, TimeSpan timeout)
        {
            DateTime end = DateTime.Now + timeout;
            while (DateTime.Now < end)
            {
                if (OnUi(cond))
                    return true;
                Thread.Sleep(50);
            }
            return OnUi(cond);
        }

        /// <summary>
        /// Private field of a form (designer controls), read on the UI thread by the caller.
        /// </summary>
        public static T Field<T>(object o, string name)
        {
            return (T)o.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(o);
        }

        /// <summary>
        /// A click on a menu item as its menu raises it (ItemClicked; Mono's PerformClick raises only the item's Click).
        /// </summary>
        public static void ClickItem(ToolStrip menu, int index)
        {
            typeof(ToolStrip).GetMethod("OnItemClicked", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(menu, new object[] { new ToolStripItemClickedEventArgs(menu.Items[index]) });
        }

        /// <summary>
        /// Changes an appSetting for the test (the code reads them at each use); Dispose restores it. Mono builds
        /// ConfigurationManager.AppSettings anew at each call from the configuration its config system holds, so the
        /// value is set there.
        /// </summary>
        public static IDisposable Setting(string key, string value)
        {
            object configSystem = typeof(ConfigurationManager).GetField("configSystem", BindingFlags.Static | BindingFlags.NonPublic).GetValue(null);
            Configuration cfg = (Configuration)configSystem.GetType()
                .GetProperty("Configuration", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(configSystem);
            KeyValueConfigurationCollection kv = cfg.AppSettings.Settings;
            string old = kv[key]?.Value;
            if (old == null)
                kv.Add(key, value);
            else
                kv[key].Value = value;
            return new Undo(() =>
            {
                if (old == null)
                    kv.Remove(key);
                else
                    kv[key].Value = old;
            });
        }

        /// <summary>
        /// Writes conf/{code}.ini (format: see conf/DEMO01.ini); Dispose deletes it.
        /// </summary>
        public static IDisposable IobIni(string codIOB, string content)
        {
            string path = utils.iobConfFilePath(codIOB);
            File.WriteAllText(path, content);
            return new Undo(() => File.Delete(path));
        }

        /// <summary>
        /// Replaces the simulation data file (one int per line) for the test; Dispose restores it.
        /// </summary>
        public static IDisposable SimData(params int[] values)
        {
            string path = utils.simDataFile;
            string old = File.ReadAllText(path);
            File.WriteAllLines(path, values.Select(v => v.ToString()));
            return new Undo(() => File.WriteAllText(path, old));
        }

        internal sealed class Undo : IDisposable
        {
            private Action undo;

            public Undo(Action undo)
            {
                this.undo = undo;
            }

            public void Dispose()
            {
                undo?.Invoke();
                undo = null;
            }
        }
    }
}
