// Stand-in for the update-check library (namespace AutoUpdaterDotNET, class AutoUpdater) that MainForm uses, which is not to be
// had here. Start(url) fetches the XML manifest at url in the background, compares its <version> with the version
// of the program that called Start and says so: in the log always, and in a message box when a newer one is offered.
// Only the members IOB-WIN calls.
using System;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Linq;

namespace AutoUpdaterDotNET
{
    public static class AutoUpdater
    {
        private static readonly NLog.Logger lg = NLog.LogManager.GetCurrentClassLogger();

        /// <summary>Install the update with administrator rights</summary>
        public static bool RunUpdateAsAdmin = true;

        /// <summary>Offer "Skip" in the update dialog</summary>
        public static bool ShowSkipButton = true;

        /// <summary>Offer "Remind later" in the update dialog</summary>
        public static bool ShowRemindLaterButton = true;

        /// <summary>
        /// Checks the manifest at appCast against the calling program's version.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Start(string appCast)
        {
            Assembly program = Assembly.GetCallingAssembly();
            Version installed = program.GetName().Version;
            string product = program.GetName().Name;
            Thread check = new Thread(() => Check(appCast, product, installed)) { IsBackground = true, Name = "AutoUpdater" };
            check.Start();
        }

        private static void Check(string appCast, string product, Version installed)
        {
            try
            {
                string xml;
                using (WebClient client = new WebClient())
                {
                    xml = client.DownloadString(appCast);
                }
                XElement item = XDocument.Parse(xml).Descendants("item").First();
                Version offered = new Version(item.Element("version").Value.Trim());
                string url = item.Element("url") != null ? item.Element("url").Value.Trim() : "";
                if (offered > installed)
                {
                    lg.Info("Update available for {0}: version {1} (installed {2}) at {3}", product, offered, installed, url);
                    Say(string.Format("There is a new version of {0} available: {1} (you are using {2}).{3}{4}", product, offered, installed,
                        Environment.NewLine, url), MessageBoxIcon.Information);
                }
                else
                {
                    lg.Info("No update available for {0}: installed {1}, offered {2}", product, installed, offered);
                }
            }
            catch (Exception ex)
            {
                lg.Error("Update check failed for {0} at {1}: {2}", product, appCast, ex.Message);
            }
        }

        private static void Say(string text, MessageBoxIcon icon)
        {
            Form owner = Application.OpenForms.Cast<Form>().FirstOrDefault();
            if (owner != null && owner.IsHandleCreated)
            {
                owner.BeginInvoke((Action)(() => MessageBox.Show(owner, text, "Update available", MessageBoxButtons.OK, icon)));
            }
        }
    }
}
