using AutoUpdaterDotNET;
using IOB_UT;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Drawing;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Reflection;
using System.Windows.Forms;

namespace IOB_WIN
{
    public partial class MainForm : Form
    {
        protected string branchName = "master";

        protected string MPIP = "";
        protected string MPURL = "";
        protected string CMDALIVE = "";
        protected string CMDREBO = "";
        protected string CMDIOB2CALL = "";
        protected int MAXCNC = 1;

        protected List<string> IOB2START;

        /// <summary>
        /// Logger x NLog
        /// </summary>
        public static NLog.Logger lg;

        protected DateTime formStartTime;
        public DateTime lastComCheck;

        /// <summary>Costruttore</summary>
        public MainForm()
        {
            InitializeComponent();

            myInit();
        }

        /// <summary>
        /// Init form HMI
        /// </summary>
        protected void myInit()
        {
            // timer per controllo comunicazioni
            DateTime adesso = DateTime.Now;
            formStartTime = adesso;
            lastComCheck = adesso.AddHours(-1);

            lblStatus.Text = "Loading";
            notifyIcon1.Text = $"IOB-WIN | {Assembly.GetExecutingAssembly().GetName().Version}";
            Icon = System.Drawing.Icon.ExtractAssociatedIcon(utils.defIconFilePath);
            notifyIcon1.Icon = System.Drawing.Icon.ExtractAssociatedIcon(utils.defIconFilePath);
            lblApp.Text = $"{ConfigurationManager.AppSettings.Get("appName")}";
            lblVers.Text = $" v.{Assembly.GetExecutingAssembly().GetName().Version}";

            // inizializzo NLgo
            NLog.LogManager.ReconfigExistingLoggers();
            lg = NLog.LogManager.GetCurrentClassLogger();

            displayTaskAndLog("MainForm Starting");

            // carico configurazione
            if (baseUtils.CRB("autoLoadConf"))
            {
                loadIniFile(utils.mainConfFilePath);
                lgInfo("INI LOADED");
                // apro finestre
                startAdapters();
            }
            else
            {
                displayTaskAndLog("Waiting for config file selection");
            }
            displayTaskAndLog("Program Running");
            // inizializzo menù tray
            createTrayMenu();
            displayTaskAndLog("Tray Menu OK");

            if (baseUtils.CRB("startMinimized"))
            {
                if (this.WindowState != FormWindowState.Minimized)
                {
                    this.WindowState = FormWindowState.Minimized;
                }
                displayTaskAndLog("Minimized");
            }

            // lancio reboot
            try
            {
                // effettuo invio SOLO se server OK...
                IPStatus esito;
                esito = testPingServer();
                if (esito == IPStatus.Success)
                {
                    baseUtils.callUrl(urlReboot);
                }
                else
                {
                    displayTaskAndLog("Server unreachable, cannot send urlReboot for MAIN FORM");
                }
            }
            catch (Exception ex)
            {
                lgError($"MainForm myInit EXCEPTION in fase di chiamata URL di reboot:{urlReboot}{Environment.NewLine}{ex}");
            }
            displayTaskAndLog("Main Form OK");
        }

        /// <summary>
        /// Legge url e compone stringa chiamata reboot main server (MP/MIO)
        /// </summary>
        protected string urlReboot
        {
            get
            {
                string answ = "";
                try
                {
                    answ = $"http://{MPIP}{MPURL}{CMDREBO}{baseUtils.GetIP()}&mac={baseUtils.GetMACAddress()}";
                }
                catch
                {
                    answ = $"http://{MPIP}{MPURL}{CMDREBO}{baseUtils.GetIP()}";
                }
                return answ;
            }
        }

        /// <summary>
        /// Legge url e compone stringa chiamata get iobVnd main server (MP/MIO)
        /// </summary>
        protected string urlIob2call
        {
            get
            {
                string answ = "";
                try
                {
                    answ = $"http://{MPIP}{MPURL}{CMDIOB2CALL}{baseUtils.GetIP()}";
                }
                catch
                {
                }
                return answ;
            }
        }

        /// <summary>
        /// Testa la presenza del server ritornando esito verificato da indirizzo indicato in configurazione
        /// </summary>
        /// <returns></returns>
        private IPStatus testPingServer()
        {
            Ping answ = new Ping();
            // faccio un ping a 100ms di timeout (MPIP: indirizzo IP o nome host)...
            return answ.Send(MPIP, 100).Status;
        }

        /// <summary>
        /// Avvia la gerarchia di child per ciascuna coppia CNC-PLC indicata...
        /// </summary>
        private void startAdapters()
        {
            if (IOB2START == null)
            {
                return;
            }
            foreach (string currAd in IOB2START)
            {
                openChild(currAd);
            }
        }

        /// <summary>
        /// carica un file di configurazione e inizializza parametri
        /// </summary>
        /// <param name="iniConfFile">file di configurazione .ini</param>
        private void loadIniFile(string iniConfFile)
        {
            displayTaskAndLog($"Loading iniConfFile: {iniConfFile}");
            IniFile ini = new IniFile(iniConfFile);

            branchName = ini.ReadString("BRANCH", "NAME", "master");

            MPIP = ini.ReadString("SERVER", "MPIP", "ND");
            MPURL = ini.ReadString("SERVER", "MPURL", "/MP/IO");
            CMDALIVE = ini.ReadString("SERVER", "CMDALIVE", "/IOB");
            CMDREBO = ini.ReadString("SERVER", "CMDREBO", "/IOB/sendRebootGateway?GWIP=");
            CMDIOB2CALL = ini.ReadString("SERVER", "CMDIOB2CALL", "/IOB/getIob2call?GWIP=");
            MAXCNC = ini.ReadInteger("IOB", "MAXCNC", 1);
            // recupero lista adapter2start
            string lstList = ini.ReadString("IOB", "STARTLIST", "");
            if (lstList != "")
            {
                IOB2START = new List<string>();
                foreach (var item in lstList.Split(','))
                {
                    IOB2START.Add(item);
                }
            }
            // finestra aggiornamenti
            AutoUpdater.RunUpdateAsAdmin = baseUtils.CRB("AUpdAsAdm");
            AutoUpdater.Start(updateUrl);
        }

        /// <summary>
        /// Update COnn status indiciator lblComStats
        /// </summary>
        /// <param name="numPLC">n. PLC disponibili</param>
        /// <param name="serverOk">stato server</param>
        public void updateComStats(int numPLC, bool serverOk)
        {
            lblComStats.Text = string.Format("{0} PLC --> {1} (MP/IO)", numPLC, MPIP);
            int numStates = 0;
            if (serverOk)
            {
                numStates++;
            }
            if (numPLC > 0)
            {
                numStates++;
            }
            switch (numStates)
            {
                case 0:
                    lblComStats.ForeColor = Color.Red;
                    break;

                case 1:
                    lblComStats.ForeColor = Color.Orange;
                    break;

                case 2:
                    lblComStats.ForeColor = Color.Green;
                    break;

                default:
                    lblComStats.ForeColor = Color.Gray;
                    break;
            }
        }

        /// <summary>
        /// stato comunicazione attiva o assente
        /// </summary>
        public bool commPlcActive
        {
            set
            {
                lblApp.ForeColor = value ? Color.SeaGreen : Color.Black;
                lblVers.ForeColor = value ? Color.SeaGreen : Color.DarkSlateGray;
                statusStrip1.Refresh();
            }
        }

        /// <summary>
        /// Check COM: ogni N sek verifica stato e aggiorna label
        /// </summary>
        private void checkCom()
        {
            // se sono passati N SECONDI dall'ultimo check aggiorno...
            if (DateTime.Now.Subtract(lastComCheck).TotalSeconds > baseUtils.CRI("comCheckTOut"))
            {
                lastComCheck = DateTime.Now;
                int plcCount = MdiChildren.Count();

                updateComStats(plcCount, testServer);
            }
        }

        protected bool testServer
        {
            get
            {
                bool answ = false;
                if (MPIP != "")
                {
                    answ = testPingServer() == IPStatus.Success;
                }
                return answ;
            }
        }

        protected void closeActiveChild()
        {
            if (HasChildren)
            {
                try
                {
                    ActiveMdiChild.Close();
                    LayoutMdi(MdiLayout.TileHorizontal);
                }
                catch
                {
                    ;
                }
            }
        }

        /// <summary>
        /// apre un child dato il codice IOB
        /// </summary>
        /// <param name="IOB"></param>
        protected void openChild(string IOB)
        {
            if (IOB == null)
            {
                throw new ArgumentNullException("IOB");
            }
            AdapterForm child = new AdapterForm(IOB)
            {
                MdiParent = this,
                Text = IOB
            };
            child.Show();
            child.Shown += Child_Shown;
            child.FormClosed += Child_FormClosed;
        }

        private void Child_FormClosed(object sender, FormClosedEventArgs e)
        {
            LayoutMdi(MdiLayout.TileHorizontal);
        }

        private void Child_Shown(object sender, EventArgs e)
        {
            LayoutMdi(MdiLayout.TileHorizontal);
        }

        /// <summary>
        /// Apre un child con l'IOB indicato dal server (o quello di default)
        /// </summary>
        private void openNewChild()
        {
            string currIOB = "";
            try
            {
                currIOB = baseUtils.callUrl(urlIob2call);
            }
            catch (Exception ex)
            {
                currIOB = baseUtils.CRS("defIOB");
                displayTaskAndLog($"Apertura IOB di default da CRS (fallita chiamata a server):{Environment.NewLine}{ex}");
            }

            if (currIOB == "")
            {
                // se non ho ricevuto nulla da server uso quello di default...
                currIOB = baseUtils.CRS("defIOB");
            }
            openChild(currIOB);
        }

        /// <summary>
        /// chiudi tutti child
        /// </summary>
        private void closeAllChild()
        {
            // chiudo le finestre child...
            foreach (Form item in MdiChildren)
            {
                try
                {
                    item.Close();
                }
                catch
                {
                    ;
                }
            }
        }

        private void uploadIOBConfToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }

        private void downloadIOBConfToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }

        private void sendIOBAssignmentsToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }

        private void getIOBAssignmentsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            openNewChild();
        }

        private void mCheckUpdates_Click(object sender, EventArgs e)
        {
            lg.Info($"Avvio procedura controllo update:{Environment.NewLine}branch: {branchName} | url: {updateUrl}");
            AutoUpdater.ShowSkipButton = false;
            AutoUpdater.ShowRemindLaterButton = false;
            AutoUpdater.RunUpdateAsAdmin = baseUtils.CRB("AUpdAsAdm");
            AutoUpdater.Start(updateUrl);
        }

        /// <summary>
        /// Costruisce menù contestuale x tray
        /// </summary>
        private void createTrayMenu()
        {
            trayMenu.Items.Clear();
            if (baseUtils.CRB("windowCanMax"))
            {
                trayMenu.Items.Add("Show IOB-WIN");
            }
            if (baseUtils.CRB("trayClose"))
            {
                trayMenu.Items.Add("Close IOB-WIN");
            }
        }

        /// <summary>
        /// Restore finestra anche a doppio click
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void notifyIcon1_DoubleClick(object sender, EventArgs e)
        {
            if (baseUtils.CRB("windowCanMax"))
            {
                this.Show();
                this.WindowState = FormWindowState.Normal;
            }
        }

        /// <summary>
        /// Adatta visibilità ai cambiamenti stato finestra form...
        /// </summary>
        private void checkFormVisibility()
        {
            if (!baseUtils.CRB("windowCanMax"))
            {
                this.WindowState = FormWindowState.Minimized;
            }

            if (this.WindowState == FormWindowState.Minimized)
            {
                notifyIcon1.Visible = false;
                sendToTray();
            }
            else
            {
                notifyIcon1.Visible = false;
            }

            // riordino child all'apertura
            this.LayoutMdi(MdiLayout.TileHorizontal);
        }

        /// <summary>
        /// Muove l'unità verso il tray della barra di win
        /// </summary>
        private void sendToTray()
        {
            if (!notifyIcon1.Visible)
            {
                notifyIcon1.BalloonTipTitle = baseUtils.CRS("appName");
                notifyIcon1.BalloonTipText = $"{baseUtils.CRS("appName")} running on tray";
                notifyIcon1.Visible = true;
                notifyIcon1.ShowBalloonTip(100);
            }
            this.Hide();
        }

        /// <summary>
        /// Comandi da finestra contestuale tray
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void trayMenu_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            // gestione click menù tray
            if (e.ClickedItem.Text.StartsWith("Close"))
            {
                closeAllChild();
                Close();
            }
            else if (e.ClickedItem.Text.StartsWith("Show"))
            {
                if (baseUtils.CRB("windowCanMax"))
                {
                    this.Show();
                    this.WindowState = FormWindowState.Normal;
                }
            }
        }

        /// <summary>
        /// Loop timer: avanza progress bar e verifica comunicazioni
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void MainTimer_Tick(object sender, EventArgs e)
        {
            // progress bar
            advProgBar();
            // verifica stati ComV..
            checkCom();
        }

        /// <summary>Loop esecuzione → aumenta valore progressBar + tempo di esecuzione</summary>
        public void advProgBar()
        {
            try
            {
                TimeSpan progressTime = DateTime.Now.Subtract(formStartTime);
                tslRunTime.Text = $"Running: {progressTime.Days}gg {progressTime.Hours:00}:{progressTime.Minutes:00}:{progressTime.Seconds:00}";
                MainProgrBar.PerformStep();
                if (MainProgrBar.Value >= MainProgrBar.Maximum)
                {
                    MainProgrBar.Value = 0;
                }
                MainProgrBar.Invalidate();
            }
            catch
            {
            }
        }

        /// <summary>
        /// Alla chiusura ferma i child
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            //fermo i child
            closeAllChild();
        }

        private void MainForm_Shown(object sender, EventArgs e)
        {
            if (baseUtils.CRB("startMinimized"))
            {
                sendToTray();
            }
            displayTaskAndLog("Main Form SHOWN");
        }

        private void MainForm_Resize(object sender, EventArgs e)
        {
            checkFormVisibility();
        }

        /// <summary>
        /// Scrive task attuale su interfaccia e giornale!
        /// </summary>
        /// <param name="txt2show">Txt task</param>
        public void displayTaskAndLog(string txt2show)
        {
            //scrivi su gui
            lblStatus.Text = txt2show;
            lblStatus.Invalidate();
            // scrivi su log
            lgInfo(txt2show);
        }

        /// <summary>
        /// Log INFO
        /// </summary>
        /// <param name="txt2log"></param>
        protected void lgInfo(string txt2log)
        {
            MainForm.lg.Factory.Configuration.Variables["codIOB"] = "MAIN";
            MainForm.lg.Info(txt2log);
        }

        /// <summary>
        /// Log ERRORE
        /// </summary>
        /// <param name="txt2log"></param>
        protected void lgError(string txt2log)
        {
            MainForm.lg.Factory.Configuration.Variables["codIOB"] = "MAIN";
            MainForm.lg.Error(txt2log);
        }

        /// <summary>
        /// Testo url aggiornamenti per branch
        /// </summary>
        protected string updateUrl
        {
            get
            {
                string nomeBranch = $"https://updates.example:8083/MAPO/IOB-WIN/{branchName}/manifest.xml";
                return nomeBranch;
            }
        }
        /// <summary>
        /// Recupero IP
        /// </summary>
        protected string currIP
        {
            get
            {
                return "127.0.0.1";
            }
        }
    }
}
