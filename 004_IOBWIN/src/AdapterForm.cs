/*
 * Runs one IOB in its own window: on load it reads that IOB's ini file into an IobConfiguration,
 * builds the adapter matching its type, starts it on the port parsed from the CNC port, then
 * starts four timers that each drive one gather cycle through the adapter. The adapter gets the
 * form in its constructor and reports back through the public traffic-light, monitor, status and
 * logging members. fermaAdapter stops the timers and the adapter and can arm a one-shot restart
 * timer that later restarts both. Closing the form stops every timer and, if it is running, the
 * adapter.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using IOB_UT;

namespace IOB_WIN
{
    /// <summary>
    /// Finestra child (MDI) di una IOB: legge la configurazione della IOB dal suo file ini (conf\{codIOB}.ini), crea e
    /// avvia l'adapter del tipo indicato, esegue i 4 cicli di lettura/invio sui timer e mostra semafori e monitor.
    /// </summary>
    public partial class AdapterForm : Form
    {
        /// <summary>
        /// Codice IOB gestito
        /// </summary>
        public string codIOB { get; private set; }

        /// <summary>
        /// Configurazione letta dal file ini della IOB
        /// </summary>
        public IobConfiguration iobConf { get; private set; }

        /// <summary>
        /// Adapter in uso (null se tipo IOB non gestito)
        /// </summary>
        public IobGeneric iob { get; private set; }

        /// <summary>
        /// Porta passata a startAdapter (da cncPort)
        /// </summary>
        protected int adpPort = 0;

        /// <summary>
        /// Static, so every AdapterForm shares one logger and each constructor reassigns it; lgInfo
        /// and lgError set the shared NLog variable codIOB just before each write, so it holds the
        /// calling form's code at that moment.
        /// </summary>
        protected static NLog.Logger lg;

        /// <summary>
        /// Both lights start gray, matching the designer's initial label color, and change only
        /// through the sIN/sOUT setters, which also recolor the labels.
        /// </summary>
        private Semaforo _sIN = Semaforo.GRIGIO;
        private Semaforo _sOUT = Semaforo.GRIGIO;

        /// <summary>Costruttore</summary>
        /// <param name="codIOB">codice IOB (nome del file ini in conf)</param>
        public AdapterForm(string codIOB)
        {
            // InitializeComponent must run first because it creates lblCodIOB, which is written
            // two lines below.
            InitializeComponent();
            this.codIOB = codIOB;
            lg = NLog.LogManager.GetCurrentClassLogger();
            lblCodIOB.Text = codIOB;
        }

        /// <summary>
        /// Legge la configurazione della IOB dal suo file ini: [IOB] tipo, [CNC] indirizzo/porta, [SERVER] server MP/IO
        /// (MPIP, MPURL e CMDALIVE mancanti presi dall'ini principale), [OPTIONS] filtro blink, [OPTPAR] parametri opzionali
        /// </summary>
        /// <param name="codIOB">codice IOB</param>
        public static IobConfiguration loadIobConf(string codIOB)
        {
            // Starts from the IobConfiguration defaults; each read below passes the current value
            // as its fallback, so a missing key keeps the default.
            IobConfiguration conf = new IobConfiguration();
            string iniFileName = utils.iobConfFilePath(codIOB);
            IniFile ini = new IniFile(iniFileName);
            IniFile mainIni = new IniFile(utils.mainConfFilePath);

            conf.codIOB = codIOB;
            conf.iniFileName = iniFileName;
            tipoAdapter tipo;
            // The parse ignores case; an empty or unknown TYPE leaves tipoIob at the
            // configuration's default value.
            if (Enum.TryParse(ini.ReadString("IOB", "TYPE", ""), true, out tipo))
            {
                conf.tipoIob = tipo;
            }
            conf.vendor = ini.ReadString("IOB", "VENDOR", conf.vendor);
            conf.model = ini.ReadString("IOB", "MODEL", conf.model);
            conf.versIOB = ini.ReadString("IOB", "VERSION", conf.versIOB);

            conf.cncIpAddr = ini.ReadString("CNC", "IP", conf.cncIpAddr);
            conf.cncPort = ini.ReadString("CNC", "PORT", conf.cncPort);
            conf.cpuType = ini.ReadString("CNC", "CPUTYPE", conf.cpuType);
            // RACK and SLOT are read as int and narrowed to short; in the default unchecked
            // context a value outside the short range wraps instead of failing.
            conf.rack = (short)ini.ReadInteger("CNC", "RACK", conf.rack);
            conf.slot = (short)ini.ReadInteger("CNC", "SLOT", conf.slot);
            // Unlike the keys around it, PINGMSTIMEOUT falls back to the application-wide
            // pingMsTimeout setting read through baseUtils.CRI, not to the configuration default.
            conf.pingMsTimeout = ini.ReadInteger("CNC", "PINGMSTIMEOUT", baseUtils.CRI("pingMsTimeout"));

            // MPIP, MPURL and CMDALIVE fall back in three levels: the IOB ini, then the main ini,
            // then the default server data. If only the main ini sets MPIP, its value is used. The
            // other commands skip the main ini.
            serverMapo defSrv = conf.serverData;
            conf.serverData = new serverMapo(
                ini.ReadString("SERVER", "MPIP", mainIni.ReadString("SERVER", "MPIP", defSrv.MPIP)),
                ini.ReadString("SERVER", "MPURL", mainIni.ReadString("SERVER", "MPURL", defSrv.MPURL)),
                ini.ReadString("SERVER", "CMDBASE", defSrv.CMDBASE),
                ini.ReadString("SERVER", "CMDFLOG", defSrv.CMDFLOG),
                ini.ReadString("SERVER", "CMDALIVE", mainIni.ReadString("SERVER", "CMDALIVE", defSrv.CMDALIVE)),
                ini.ReadString("SERVER", "CMDENABLED", defSrv.CMDENABLED),
                ini.ReadString("SERVER", "CMDREBO", defSrv.CMDREBO));

            conf.MAX_COUNTER_BLINK = ini.ReadInteger("OPTIONS", "MAX_COUNTER_BLINK", conf.MAX_COUNTER_BLINK);
            conf.BLINK_FILT = ini.ReadInteger("OPTIONS", "BLINK_FILT", conf.BLINK_FILT);
            // Each entry is split at its first '=', so "KEY = a=b" stores "KEY" mapped to "a=b".
            // Entries with no '=' or starting with '=' (sep 0) are skipped, and a repeated key
            // keeps the last value.
            foreach (string item in ini.ReadSection("OPTPAR"))
            {
                int sep = item.IndexOf('=');
                if (sep > 0)
                {
                    conf.optPar[item.Substring(0, sep).Trim()] = item.Substring(sep + 1).Trim();
                }
            }
            return conf;
        }

        /// <summary>
        /// Crea l'adapter per il tipo IOB indicato
        /// </summary>
        protected IobGeneric createAdapter(IobConfiguration conf)
        {
            // OSAI_CNDEX and OSAI_OPEN share the IobOSAI adapter; any other type returns null,
            // which AdapterForm_Load reports as an unsupported type.
            switch (conf.tipoIob)
            {
                case tipoAdapter.DEMO:
                    return new IobDemo(this, conf);
                case tipoAdapter.FANUC:
                    return new IobFanuc(this, conf);
                case tipoAdapter.KAWASAKI:
                    return new IobKawasaki(this, conf);
                case tipoAdapter.OSAI_CNDEX:
                case tipoAdapter.OSAI_OPEN:
                    return new IobOSAI(this, conf);
                case tipoAdapter.SIEMENS:
                    return new IobSiemens(this, conf);
                case tipoAdapter.SIEMENS_TORRI:
                    return new IobSiemensTorri(this, conf);
                default:
                    return null;
            }
        }

        /// <summary>
        /// All'apertura: configurazione, adapter, avvio cicli
        /// </summary>
        private void AdapterForm_Load(object sender, EventArgs e)
        {
            try
            {
                // Any exception from reading the configuration, building the adapter or starting
                // it lands in the catch below and turns the input light red. Cycles start only
                // after startAdapter has returned.
                iobConf = loadIobConf(codIOB);
                lblTipo.Text = string.Format("{0} | {1}:{2}", iobConf.tipoIob, iobConf.cncIpAddr, iobConf.cncPort);
                displayTaskAndLog(string.Format("Conf IOB {0} ({1}): {2}", codIOB, iobConf.iniFileName, iobConf.tipoIob));
                iob = createAdapter(iobConf);
                if (iob == null)
                {
                    sIN = Semaforo.ROSSO;
                    displayTaskAndLog(string.Format("Tipo IOB non gestito: {0} (file {1})", iobConf.tipoIob, iobConf.iniFileName));
                    return;
                }
                // A non-numeric CNC PORT makes TryParse leave adpPort at 0. The same adpPort is
                // reused by tmrRestart_Tick.
                int.TryParse(iobConf.cncPort, out adpPort);
                iob.startAdapter(adpPort);
                startCycles();
            }
            catch (Exception exc)
            {
                sIN = Semaforo.ROSSO;
                lgError(string.Format("Errore in avvio adapter {0}{1}{2}", codIOB, Environment.NewLine, exc));
                displayTaskAndLog(string.Format("Adapter NOT STARTED: {0}", exc.Message));
            }
        }

        /// <summary>
        /// Alla chiusura ferma cicli e adapter
        /// </summary>
        private void AdapterForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The timers stop before the adapter, so no tick runs against an adapter being
            // stopped. A pending restart is cancelled too, so it cannot fire after the form
            // closes.
            stopCycles();
            tmrRestart.Stop();
            if (iob != null && iob.adpRunning)
            {
                try
                {
                    iob.stopAdapter(false);
                }
                catch (Exception exc)
                {
                    lgError(string.Format("Errore in stop adapter {0}{1}{2}", codIOB, Environment.NewLine, exc));
                }
            }
        }

        /// <summary>
        /// Per the designer the intervals are 200 ms (BASE), 1 s (RUNN), 2 s (PROG) and 5 s
        /// (OTHER). These Windows Forms timers tick on the UI thread, so cycles run one at a time
        /// and may touch controls directly.
        /// </summary>
        protected void startCycles()
        {
            tmrBase.Start();
            tmrRunn.Start();
            tmrProg.Start();
            tmrOther.Start();
        }

        protected void stopCycles()
        {
            tmrBase.Stop();
            tmrRunn.Stop();
            tmrProg.Stop();
            tmrOther.Stop();
        }

        /// <summary>
        /// Esegue un ciclo di lettura/invio (anche se disconnesso: la riconnessione avviene in getAndSend)
        /// </summary>
        protected void runCycle(gatherCycle ciclo)
        {
            // When there is no adapter or it is stopped, ticks do nothing. This covers the gap
            // between fermaAdapter and a restart.
            if (iob == null || !iob.adpRunning)
            {
                return;
            }
            try
            {
                // An exception from a cycle is logged and swallowed; the timers keep running, so
                // the next tick tries again.
                iob.getAndSend(ciclo);
                // Pending memory dumps are checked only after the BASE cycle, so at most once per
                // BASE tick (200 ms).
                if (ciclo == gatherCycle.BASE)
                {
                    checkMemDump();
                }
            }
            catch (Exception exc)
            {
                lgError(string.Format("Errore in ciclo {0} {1}{2}{3}", ciclo, codIOB, Environment.NewLine, exc));
            }
        }

        /// <summary>
        /// Dump memoria richiesti (avvio / campione), una volta a connessione attiva
        /// </summary>
        protected void checkMemDump()
        {
            // Each flag is cleared before its dump is saved, so a dump that throws is not retried.
            // Its exception reaches the catch in runCycle and is logged.
            if (iob.adpRunning && iob.connectionOk)
            {
                if (iob.doStartMemDump)
                {
                    iob.doStartMemDump = false;
                    displayTaskAndLog("Dump memoria di avvio");
                    iob.saveMemDump(dumpType.STARTUP);
                }
                if (iob.doSampleMemory)
                {
                    iob.doSampleMemory = false;
                    displayTaskAndLog("Dump memoria campione");
                    iob.saveMemDump(dumpType.dumpCampione);
                }
            }
        }

        private void tmrBase_Tick(object sender, EventArgs e)
        {
            runCycle(gatherCycle.BASE);
        }

        private void tmrRunn_Tick(object sender, EventArgs e)
        {
            runCycle(gatherCycle.RUNN);
        }

        private void tmrProg_Tick(object sender, EventArgs e)
        {
            runCycle(gatherCycle.PROG);
        }

        private void tmrOther_Tick(object sender, EventArgs e)
        {
            runCycle(gatherCycle.OTHER);
        }

        /// <summary>
        /// Riavvio adapter dopo la pausa waitRecMSec
        /// </summary>
        private void tmrRestart_Tick(object sender, EventArgs e)
        {
            // The timer stops itself first so it acts as a one-shot. If startAdapter throws, the
            // timer is started again with the same interval, retrying until a start succeeds or
            // the form closes. An adapter that is already running is left alone.
            tmrRestart.Stop();
            if (iob != null && !iob.adpRunning)
            {
                try
                {
                    displayTaskAndLog("Riavvio adapter...");
                    iob.startAdapter(adpPort);
                    startCycles();
                }
                catch (Exception exc)
                {
                    lgError(string.Format("Errore in riavvio adapter {0}{1}{2}", codIOB, Environment.NewLine, exc));
                    tmrRestart.Start();
                }
            }
        }

        /// <summary>
        /// Ferma l'adapter (fine simulazione o errore nel ciclo); se richiesto lo riavvia dopo waitRecMSec
        /// </summary>
        /// <param name="tryRestart">riavvia dopo la pausa</param>
        public void fermaAdapter(bool tryRestart)
        {
            // Cycles stop before the adapter. A failure in stopAdapter is only logged and does not
            // prevent the restart from being scheduled.
            stopCycles();
            if (iob != null)
            {
                try
                {
                    iob.stopAdapter(tryRestart);
                }
                catch (Exception exc)
                {
                    lgError(string.Format("Errore in stop adapter {0}{1}{2}", codIOB, Environment.NewLine, exc));
                }
            }
            if (tryRestart)
            {
                // The restart delay is the waitRecMSec setting with a 100 ms floor: a setting of 0
                // or a negative value gives 100 ms, while 5000 gives 5000 ms.
                tmrRestart.Interval = Math.Max(baseUtils.CRI("waitRecMSec"), 100);
                tmrRestart.Start();
            }
        }

        /// <summary>
        /// stato comunicazione attiva o assente
        /// </summary>
        public bool commPlcActive
        {
            set
            {
                // The property is write-only. True colors the code and type labels SeaGreen; false
                // restores black and dark slate gray. Refresh repaints the status strip at once.
                lblCodIOB.ForeColor = value ? Color.SeaGreen : Color.Black;
                lblTipo.ForeColor = value ? Color.SeaGreen : Color.DarkSlateGray;
                statusStrip1.Refresh();
            }
        }

        /// <summary>
        /// Colore semaforo
        /// </summary>
        protected static Color colSemaforo(Semaforo valore)
        {
            // VERDE maps to LimeGreen, GIALLO to Gold and ROSSO to Red; any other value, GRIGIO
            // included, maps to Gray.
            switch (valore)
            {
                case Semaforo.VERDE:
                    return Color.LimeGreen;
                case Semaforo.GIALLO:
                    return Color.Gold;
                case Semaforo.ROSSO:
                    return Color.Red;
                default:
                    return Color.Gray;
            }
        }

        /// <summary>
        /// Semaforo ingressi (lettura)
        /// </summary>
        public Semaforo sIN
        {
            get { return _sIN; }
            set
            {
                _sIN = value;
                lblSIN.BackColor = colSemaforo(value);
            }
        }

        /// <summary>
        /// Semaforo uscite (invio al server)
        /// </summary>
        public Semaforo sOUT
        {
            get { return _sOUT; }
            set
            {
                _sOUT = value;
                lblSOUT.BackColor = colSemaforo(value);
            }
        }

        /// <summary>Monitor RAW (hex)</summary>
        public string dataMonitor_0
        {
            get { return txtMonitor0.Text; }
            set { txtMonitor0.Text = value; }
        }

        /// <summary>Monitor SIGNAL-IN</summary>
        public string dataMonitor_1
        {
            get { return txtMonitor1.Text; }
            set { txtMonitor1.Text = value; }
        }

        /// <summary>Monitor URL inviati</summary>
        public string dataMonitor_2
        {
            get { return txtMonitor2.Text; }
            set { txtMonitor2.Text = value; }
        }

        /// <summary>Monitor FLog</summary>
        public string dataMonitor_3
        {
            get { return txtMonitor3.Text; }
            set { txtMonitor3.Text = value; }
        }

        /// <summary>
        /// Numero massimo righe per monitor
        /// </summary>
        public int nLine2show
        {
            // The limit is fixed at 20. This property only exposes it; the monitor setters do not
            // trim, so keeping within it is up to whoever writes the monitor text.
            get { return 20; }
        }

        /// <summary>
        /// Riepilogo dati elaborati
        /// </summary>
        public string dataProcLabel
        {
            set { lblDataProc.Text = value; }
        }

        /// <summary>
        /// Statistiche comunicazione / tempi
        /// </summary>
        public void updateComStats(string testo)
        {
            lblComStats.Text = testo;
        }

        /// <summary>
        /// Scrive task attuale su interfaccia e giornale
        /// </summary>
        /// <param name="txt2show">Txt task</param>
        public void displayTaskAndLog(string txt2show)
        {
            // Invalidate only marks the label for repaint at the next paint. The same text is also
            // logged at Info level.
            lblStatus.Text = txt2show;
            lblStatus.Invalidate();
            lgInfo(txt2show);
        }

        protected void lgInfo(string txt2log)
        {
            // Variables belongs to the shared logging factory, so it is set on every call right
            // before the write.
            lg.Factory.Configuration.Variables["codIOB"] = codIOB;
            lg.Info(txt2log);
        }

        protected void lgError(string txt2log)
        {
            lg.Factory.Configuration.Variables["codIOB"] = codIOB;
            lg.Error(txt2log);
        }
    }
}
