/*
 * Adapts an OSAI numerical control to the generic IOB polling cycle. The constructor reads the INI
 * MEMORY section into a signal table, opens the controller session and, in the OVAR piece-count
 * mode, reloads the counter. readSemafori refreshes the shared GETINFO1DATA snapshot in oData, and
 * decodeToBitmap turns it into the B_input flag word. getPrgName, processMode, getDynData,
 * getOverrides and getCncAlarms all read that same snapshot, so their values are only as fresh as
 * the last readSemafori call. processContapezzi stores the controller counter in lastCountCNC, and
 * decodeToBitmap moves the internal counter toward it. Read failures clear connectionOk, so the
 * next tryConnect reopens the session.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using System.Net;
using System.Net.NetworkInformation;

using NLog;

using IOB_UT;
using zalveVan;

namespace IOB_WIN
{
    public class IobOSAI : IobGeneric
    {
        /// <summary>
        /// Snapshot filled by NcInfo1 for control number 1. The getters below read it rather than
        /// querying the controller again.
        /// </summary>
        protected CndexLinkDotNet.Cndex.GETINFO1DATA oData;
        /// <summary>
        /// Last status queued by processMode. It starts at the enum default, so a first reading
        /// equal to that default is not queued.
        /// </summary>
        public IOB_UT.CNC_STATUS_OSAI currStatus;
        /// <summary>
        /// Holds either a ComCNOsai or an Open_Series, chosen from tipoIob in the constructor.
        /// </summary>
        protected zalveVan.ComCNOsai OSAI_ref;

        // Dizionario nomi LUT
        private Dictionary<string, string> signLUT = new Dictionary<string, string>();

        public Dictionary<string, string> allarmiCNC = new Dictionary<string, string>();



        public IobOSAI(AdapterForm caller, IobConfiguration IOBConf) : base(caller, IOBConf)
        {
            RawInput = new byte[6];

            // parametri da INI
            pzCountDelay = baseUtils.CRI("pzCountDelay");
            // Both timers start now. The first piece-count send therefore waits one full
            // pzCountDelay, and the first ODL warning waits 15 seconds.
            lastPzCountSend = DateTime.Now;
            lastWarnODL = DateTime.Now;
            IOB_UT.IniFile iniFile = new IOB_UT.IniFile(IOBConf.iniFileName);
            // Program-name reading stays on unless the INI CNC section sets GETPRGNAME to false.
            enablePrgName = iniFile.ReadBoolean("CNC", "GETPRGNAME", true);

            // parametri in sezione MEMORY (solo se != da default) partendo da BIT0
            string iNomeBit = "";
            string currSegn = "";
            // Example: an INI with BIT0=PZCOUNT and an empty BIT3 stores only BIT0 in signLUT.
            for (int i = 0; i < 8; i++)
            {
                iNomeBit = string.Format("BIT{0}", i);
                currSegn = iniFile.ReadString("MEMORY", iNomeBit, "");
                if (currSegn != "")
                {
                    signLUT.Add(iNomeBit, currSegn);
                }

            }
            hasBigEndian = false;
            lgInfo(string.Format("Start init Adapter OSAI all'IP {0}:{1} per IOB {2}", IOBConf.cncIpAddr, IOBConf.cncPort, IOBConf.codIOB));
            // commPlcActive marks the parent form as talking to the controller while the client
            // object is built, and is cleared right afterwards.
            parentForm.commPlcActive = true;
            // The OSAI_BC adapter kind gets the Open_Series client. Every other kind gets the
            // plain ComCNOsai client, both on control 2.
            if (IOBConf.tipoIob == tipoAdapter.OSAI_BC)
            {
                this.OSAI_ref = new zalveVan.Open_Series(IOBConf.cncIpAddr, false, 2);
            }
            else
            {
                this.OSAI_ref = new zalveVan.ComCNOsai(IOBConf.cncIpAddr, false, 2);
            }
            parentForm.commPlcActive = false;
            if (baseUtils.CRB("verbose"))
            {
                lgInfo(string.Format("INIT OSAI_ref da CncLib come {0}", IOBConf.tipoIob));
            }

            if (baseUtils.CRB("verbose"))
            {
                lgInfo("OSAI: tryDisconnect");
            }
            // The disconnect comes first, so any session still marked open is closed before
            // tryConnect pings and opens a new one.
            tryDisconnect();

            lgInfo("OSAI: tryConnect");
            tryConnect();

            // test lettura VARIABILI

            byte machineStatus = this.OSAI_ref.GetMachineStatus(1);
            // These preliminary reads only feed the log. They run whether or not tryConnect
            // managed to connect.
            byte modeSelected = this.OSAI_ref.GetModeSelected(1);
            lgInfo(string.Format("Lettura preliminare: machineStatus={0} | modeSelected={1}", machineStatus, modeSelected));

            this.oData = new CndexLinkDotNet.Cndex.GETINFO1DATA();
            // Fills oData once at startup, so the getters have values before the first
            // readSemafori.
            this.OSAI_ref.NcInfo1(ref this.oData, 1);
            lgInfo(string.Format("Lettura START completa NCINFO1DATA{0}" +
                " " +
                "lastNcError={1}{0}" +
                "status={2}{0}" +
                "substatus={9}{0}" +
                "mode_select={3}{0}" +
                "main_progr_name={4}{0}" +
                "speed_ov={5}{0}" +
                "progr_speed={6}{0}" +
                "real_speed={7}{0}" +
                "real_feed={8}{0}"
                , Environment.NewLine, this.oData.last_nc_error, this.oData.status, this.oData.mode_select, this.oData.main_progr_name, this.oData.speed_ov, this.oData.progr_speed, this.oData.real_speed, this.oData.real_feed, this.oData.substatus));

            // verifico connessione
            Int16 connStat = 0;
            if (this.OSAI_ref.Connected) connStat += 1;

            // leggo variabile... indirizzo caso

            zalveVan.ComCNOsai.stVAR inData = default(zalveVan.ComCNOsai.stVAR);
            // Variable 29 on control 1 is the same address processContapezzi falls back to when no
            // MEM number is configured.
            inData.nAddress = 29;
            inData.nBit = 0;
            inData.nNumCn = 1;
            inData.szVarName = ""; // default VOID STRING

            OSAI_ref.ReadShortVar(inData, 1);

            if (baseUtils.CRB("enableContapezzi"))
            {
                lgInfo("OSAI: inizio gestione contapezzi");
                try
                {
                    // PZCOUNT_MODE picks the counter source. A value starting with OVAR reloads
                    // the counter now. Any other value zeroes the internal counter here and leaves
                    // STD handling to processContapezzi.
                    if (currIobConf.optPar.Count > 0 && currIobConf.optPar["PZCOUNT_MODE"] != "")
                    {
                        if (currIobConf.optPar["PZCOUNT_MODE"].StartsWith("OVAR"))
                        {
                            this.pzCntReload();
                            sendM2IOB();
                            // Setting lastCountCNC equal to contapezzi means decodeToBitmap sees
                            // no pending pieces until the controller count moves.
                            lastCountCNC = contapezzi;
                        }
                        else
                        {
                            contapezzi = 0;
                            lgInfo("Contapezzi STD disabilitato: modalità {0}", currIobConf.optPar["PZCOUNT_MODE"]);
                        }
                    }
                    else
                    {
                        contapezzi = 0;
                        lgInfo(string.Format("Parametro mancante PZCOUNT_MODE"));
                    }
                }
                catch (Exception eccZ)
                {
                    // Counter setup errors are logged and do not stop construction.
                    lgError(eccZ, "Errore in contapezzi OSAI");
                }
            }

            lgInfo("End init Adapter OSAI");
        }

        /// <summary>
        /// disconnette client (se necessario)
        /// </summary>
        public override void tryDisconnect()
        {
            // Only a session marked open is closed. If CloseSession throws, the method returns
            // with connectionOk still true.
            if (connectionOk)
            {
                string errCode = "";
                try
                {
                    OSAI_ref.CloseSession();
                    connectionOk = false;
                    // Timing statistics are cleared together with the session, so the next session
                    // starts from empty data.
                    TimingData.resetData();
                    lgInfo(errCode);
                    lgInfo("Effettuata disconnessione adapter OSAI!");
                }
                catch (Exception excO)
                {
                    lgFatal(excO, "Errore nella disconnessione dall'adapter OSAI");
                    return;
                }

            }
            else
            {
                lgError("IMPOSSIBILE effettuare disconnessione: Connessione non disponibile...");
            }
        }

        /// <summary>
        /// Effettua la connessione in base alla tecnologia specifica
        /// </summary>
        public override void tryConnect()
        {
            if (!connectionOk)
            {
                // Reconnection is throttled: a ping is tried only when more than pingTestSec
                // seconds have passed since the last one. For example, with pingTestSec 10, a call
                // 4 seconds after the last ping skips straight to the disconnected handling at the
                // end.
                if ((DateTime.Now.Subtract(lastPING)).TotalSeconds > baseUtils.CRI("pingTestSec"))
                {
                    if (verboseLog || periodicLog)
                    {
                        lgInfo("ConnKO - tryConnect");
                    }

                    // ping timing: attesa minima tra i controlli
                    lastPING = DateTime.Now;
                    Ping pingSender = new Ping();
                    // cncIpAddr may be an IP address or a host name.
                    // The ping times out after 100 ms. A session is opened only when the ping
                    // succeeds.
                    PingReply reply = pingSender.Send(currIobConf.cncIpAddr, 100);
                    if (reply.Status == IPStatus.Success)
                    {
                        string szStatusConnection = "";
                        // verifica stato alive + tentativo riconnessione
                        try
                        {
                            parentForm.commPlcActive = true;
                            // The flag is raised around OpenSession, just as it is around client
                            // construction in the constructor.
                            OSAI_ref.OpenSession();
                            parentForm.commPlcActive = false;
                            lgInfo("szStatusConnection: " + szStatusConnection);
                            connectionOk = true;

                            // se connessione OK setto timer partenza e SE ERA ACCESO recupero allarmi necessari...
                            if (connectionOk)
                            {
                                // dtAvvioAdp records when this session began.
                                dtAvvioAdp = DateTime.Now;
                                // If the adapter was already running, alarms are re-read in full
                                // after the reconnect so the alarm state matches the controller
                                // again.
                                if (this.adpRunning)
                                {
                                    lgInfo("Inizio refresh completo stato allarmi...");
                                    forceAlarmCheck();
                                    lgInfo("Completato refresh completo stato allarmi!");
                                }
                                else
                                {
                                    lgInfo("Connessione OK");
                                }
                            }
                            else
                            {
                                lgError("Impossibile procedere, connessione mancante...");
                            }
                        }
                        catch (Exception exc1)
                        {
                            lgFatal(string.Format(
                           "Errore nella connessione all'adapter OSAI: {0}{1}{2}",
                           szStatusConnection,
                           Environment.NewLine,
                           exc1.ToString()));
                            // Failure leaves connectionOk false. The next attempt still waits for
                            // the ping interval.
                            connectionOk = false;

                            lgInfo(string.Format(
                                    "Eccezione in TryConnect, Adapter NON running, pausa di {0} msec prima di ulteriori tentativi di riconnessione",
                                    baseUtils.CRI("waitRecMSec"))
                          );
                        }
                    }
                    else
                    {
                        connectionOk = false;
                        if ((verboseLog || periodicLog))
                        {
                            lgInfo(string.Format("Attenzione: controllo PING fallito per IP {0} - {1}", currIobConf.cncIpAddr, reply.Status));
                        }
                    }
                }
            }

            // Runs on every call that ends disconnected, including calls skipped by the ping
            // throttle.
            if (!connectionOk)
            {
                processMemoryDiscon();
            }

        }

        /// <summary>
        /// legge lo stato dei semafori (macchina accesa, connessa, in emergenza, in allarme)
        /// </summary>
        public override void readSemafori()
        {
            // The base class handling runs first, then this method resets sIN to N_A before the
            // controller read. A failed read therefore leaves sIN at N_A.
            base.readSemafori();
            try
            {
                if (verboseLog) lgInfo("inizio read semafori");
                this.parentForm.sIN = Semaforo.N_A;

                stopwatch.Restart();

                // Refreshes oData, the snapshot used by decodeToBitmap and by the other getters in
                // this cycle.
                OSAI_ref.NcInfo1(ref oData, 1);

                // When recTime is on, the elapsed ticks are recorded before the stopwatch is
                // stopped.
                if (baseUtils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, "GETINFO1DATA", stopwatch.ElapsedTicks);

                stopwatch.Stop();

                decodeToBitmap();
            }
            catch (Exception exc1)
            {
                lgError(string.Format(
                    "Eccezione in readSemafori:{0}{1}",
                    Environment.NewLine,
                    exc1.ToString())
                );
                // Clearing connectionOk makes the next tryConnect reopen the session.
                this.connectionOk = false;
            }
        }

        // function che incapsula la LUT di conversione segnali
        private void decodeToBitmap()
        {
            // B_input is rebuilt from zero on each call as a sum of flags. 1 means connected, 2
            // means manual mode while running, 4 means a piece was counted in this call, 8 means
            // mode 6, 16 means any mode except manual, and 32 means mode 9.
            B_input = 0;

            if (OSAI_ref.Connected)
            {
                B_input += 1;
            }
            string iNomeBit = "";
            // Bits 2..32 are only added when BIT0..BIT7 are configured, and they are added once
            // whatever the number of configured keys.
            for (int i = 0; i < 8; i++)
            {
                iNomeBit = string.Format("BIT{0}", i);
                if (signLUT.ContainsKey(iNomeBit))
                {
                    // A MEMORY entry whose name starts with PZCOUNT turns on piece counting
                    // through the server.
                    if (signLUT[iNomeBit].StartsWith("PZCOUNT"))
                    {
                        // se pattern impostato PZ... verifica ODL corrente e incrementa contapezzi se OK
                        string result = "";
                        try
                        {
                            // The server's answer is parsed into currIdxODL. A non-numeric answer
                            // sets it to 0.
                            result = baseUtils.callUrl(this.urlGetCurrODL);
                            lgInfo(string.Format("Lettura ODL, {0} --> {1}", currIdxODL, result));
                            int.TryParse(result, out currIdxODL);
                        }
                        catch (Exception exc)
                        {
                            // Errors are logged at most once every 15 seconds. After an error,
                            // result stays empty, which leads to the no-ODL branch.
                            if ((DateTime.Now - lastWarnODL).TotalSeconds > 15)
                            {
                                lgError(exc, "Errore in fase di chiamata URL x ODL corrente | URL chiamato: {0}", this.urlGetCurrODL);
                                lastWarnODL = DateTime.Now;
                            }
                        }

                        // Counting needs a non-empty ODL answer other than "0".
                        if (result != null && result != "" && result != "0")
                        {
                            // Example with lastCountCNC 5, contapezzi 3 and pzCountDelay 1000: one
                            // call raises contapezzi to 4 and sends it, and a call a second later
                            // raises it to 5. After that, each interval re-sends the unchanged 5.
                            if (DateTime.Now >= lastPzCountSend.AddMilliseconds(pzCountDelay))
                            {
                                // SE trovato e se sto gestendo... d/n INCREMENTO
                                if (lastCountCNC > contapezzi)
                                {
                                    // The counter advances by at most one per interval, so a
                                    // larger jump in the controller count is caught up step by
                                    // step.
                                    contapezzi++;
                                    B_input += 4;
                                }
                                lgInfo(string.Format("Contapezzi OSAI: {0} | Contapezzi interno {1}", lastCountCNC, contapezzi));
                                // The counter value is appended to urlSetPzCount. Any reply other
                                // than OK is only logged.
                                string callUrlRes = baseUtils.callUrl(this.urlSetPzCount + contapezzi.ToString());
                                if (callUrlRes != "OK")
                                {
                                    lgInfo(string.Format("Errore salvataggio Contapezzi OSAI: {0} | Contapezzi interno {1} | Errore salvataggio: {2}", lastCountCNC, contapezzi, callUrlRes));
                                }
                                lastPzCountSend = DateTime.Now;
                            }
                        }
                        else
                        {
                            // The missing-ODL warning is throttled by the same delay and also
                            // resets lastPzCountSend.
                            if (DateTime.Now >= lastPzCountSend.AddMilliseconds(pzCountDelay))
                            {
                                lgInfo(string.Format("Attenzione: mancanza ODL non procedo con gestione contapezzi. Contapezzi OSAI: {0} | Contapezzi interno {1}", lastCountCNC, contapezzi));
                                lastPzCountSend = DateTime.Now;
                            }

                        }

                    }
                }

            }
            // The mode flags are added only when at least one MEMORY bit is configured.
            if (signLUT.Count > 0)
            {
                if (oData.mode_select == (int)selModeOsai.Manual && oData.status == (int)stOsai.Running)
                {
                    B_input += 2;
                }
                if (oData.mode_select == 6)
                {
                    B_input += 8;
                }
                if (oData.mode_select != (int)selModeOsai.Manual)
                {
                    B_input += 16;
                }
                if (oData.mode_select == 9)
                {
                    B_input += 32;
                }
            }
            if (verboseLog) lgInfo(string.Format("Trasformazione B_input: {0}", B_input));


        }

        /// <summary>
        /// Legge nome PROGRAMMA corrente da CNC
        /// </summary>
        /// <returns></returns>
        public override string getPrgName()
        {
            string currPrg = "";

            try
            {
                // main_progr_name is a byte array decoded with the system default encoding. The
                // configured basePrgMemPath is then stripped from the text.
                currPrg = System.Text.Encoding.Default.GetString(oData.main_progr_name);
                currPrg = currPrg.Replace(baseUtils.CRS("basePrgMemPath"), "");
                lgInfo("Current PROG: {0}", currPrg);
            }
            catch (Exception exc1)
            {
                lgError(string.Format(
                  "Eccezione in recupero PRG NAME MAIN:{0}{1}",
                  Environment.NewLine,
                  exc1.ToString())
                );
                // A decoding failure marks the connection lost, and the method returns whatever
                // text was built before the failure.
                this.connectionOk = false;
            }

            return currPrg;
        }

        /// <summary>
        /// Gestione GETINFO1DATA: metodo che utilizza già la chiamata x 
        /// le grandezze dinamiche (stato connessione, ...)
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, string> getSysInfo()
        {
            // Returns an empty dictionary, because no values are read here.
            Dictionary<string, string> valPostString = new Dictionary<string, string>();

            stopwatch.Restart();

            return valPostString;
        }

        /// <summary>
        /// Gestione Contapezzi x OSAI
        /// </summary>
        public override void processContapezzi()
        {
            // The whole method is skipped unless enableContapezzi is on.
            if (baseUtils.CRB("enableContapezzi"))
            {
                try
                {
                    if (currIobConf.optPar.Count > 0 && currIobConf.optPar.ContainsKey("PZCOUNT_MODE") && currIobConf.optPar["PZCOUNT_MODE"] != "")
                    {
                        string PZCOUNT_PATTERN = currIobConf.optPar["PZCOUNT_MODE"];
                        // Only STD patterns are handled here. The OVAR mode is handled in the
                        // constructor.
                        if (PZCOUNT_PATTERN.StartsWith("STD"))
                        {
                            PZCOUNT_PATTERN = PZCOUNT_PATTERN.Replace("STD.", "");

                            int countVar = 0;
                            // Example: "STD.MEM.45" becomes "MEM.45" and reads address 45.
                            // "STD.MEM." fails to parse, leaves 0 and so reads address 29.
                            if (PZCOUNT_PATTERN.StartsWith("MEM."))
                            {
                                int.TryParse(PZCOUNT_PATTERN.Replace("MEM.", ""), out countVar);
                                countVar = countVar == 0 ? 29 : countVar;

                                // leggo la variabile da OSAI_ref...
                                stopwatch.Restart();

                                Int16 nActualValue = 0;
                                zalveVan.ComCNOsai.stVAR inData = default(zalveVan.ComCNOsai.stVAR);
                                inData.nAddress = countVar;
                                inData.nBit = 0;
                                inData.nNumCn = 1;
                                inData.szVarName = "";

                                // Reads a short value from the chosen address on control 1.
                                nActualValue = OSAI_ref.ReadShortVar(inData, 1);

                                // The timing key is always "R2-MEM", whichever address was read.
                                if (baseUtils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, string.Format("R{0}-MEM", 2), stopwatch.ElapsedTicks);

                                // A changed value is queued for the log under the field MEMnn:
                                // address 29 with value 12 gives "[PZCOUNT]MEM29|12".
                                if (nActualValue != lastCountCNC)
                                {
                                    string fieldLog = string.Format("MEM{0}", countVar);
                                    string valueLog = string.Format("[PZCOUNT]{0}|{1}", fieldLog, nActualValue);
                                    accodaFLog(valueLog, qEncodeFLog(fieldLog, nActualValue.ToString()));
                                }
                                // lastCountCNC is updated on every read. decodeToBitmap moves
                                // contapezzi toward this value.
                                lastCountCNC = nActualValue;
                            }
                            stopwatch.Stop();
                        }

                    }
                }
                catch (Exception exc1)
                {
                    lgError(exc1, "Errore in contapezzi CNC");
                    // Clearing connectionOk makes the next tryConnect reopen the session.
                    this.connectionOk = false;
                }
            }
        }

        /// <summary>
        /// Processa il modo di lavoro del CNC
        /// </summary>
        public override void processMode()
        {

            // Mode changes are queued only when enableMode is on. Status changes below are always
            // checked.
            if (baseUtils.CRB("enableMode"))
            {
                try
                {
                    CNC_MODE currMod = decodeModeOsai(oData.mode_select);

                    // Only a change from the last queued mode is sent, so a steady mode produces a
                    // single log entry.
                    if (currMod != this.currMode)
                    {
                        currMode = currMod;
                        string actModeString = Enum.GetName(typeof(CNC_MODE), currMode);
                        string valueLog = string.Format("[CNC_MODE]{0}", actModeString);
                        accodaFLog(valueLog, qEncodeFLog("CNC_MODE", actModeString));
                    }
                }
                catch (Exception exc1)
                {
                    lgError(exc1, string.Format(
                          "Errore in process Mode OSAI: {0}{1}",
                          Environment.NewLine,
                          exc1.ToString())
                    );
                    this.connectionOk = false;
                    stopwatch.Stop();
                }
            }

            // stato CNC SEMPRE
            try
            {
                // The raw status is cast directly to CNC_STATUS_OSAI. A value with no enum name
                // prints as its number in the log text.
                CNC_STATUS_OSAI currSt = (CNC_STATUS_OSAI)oData.status;
                if (currSt != this.currStatus)
                {
                    currStatus = currSt;
                    string valueLog = string.Format("[CNC_STATUS]{0}", currStatus.ToString());
                    accodaFLog(valueLog, qEncodeFLog("CNC_STATUS", currStatus.ToString()));
                }
            }
            catch (Exception exc1)
            {
                lgError(exc1, string.Format(
                      "Errore in process Mode OSAI: {0}{1}",
                      Environment.NewLine,
                      exc1.ToString())
                );
                this.connectionOk = false;
                stopwatch.Stop();
            }


        }

        /// <summary>
        /// funzione di decode CNC_MODE
        /// </summary>
        /// <returns></returns>
        protected CNC_MODE decodeModeOsai(int mode)
        {
            // Any mode not listed in the switch stays Unknown.
            CNC_MODE CurrMod = CNC_MODE.Unknown;
            switch (mode)
            {
                case (int)selModeOsai.GraphingSimulation:
                    CurrMod = CNC_MODE.JOG;
                    break;
                case (int)selModeOsai.Manual:
                    CurrMod = CNC_MODE.MDI;
                    break;
                case (int)selModeOsai.RefPoint:
                    CurrMod = CNC_MODE.HOME;
                    break;
                case (int)selModeOsai.RemoteRun:
                    CurrMod = CNC_MODE.TJOG;
                    break;
                case (int)selModeOsai.RewindFullAutomatic:
                    CurrMod = CNC_MODE.RAPID;
                    break;
                case (int)selModeOsai.RewindSingleStep:
                    CurrMod = CNC_MODE.RGSTP;
                    break;
                case (int)selModeOsai.SemiAutomatic:
                    CurrMod = CNC_MODE.REPOS;
                    break;
                case (int)selModeOsai.SingleBlock:
                    CurrMod = CNC_MODE.MPG;
                    break;
            }
            return CurrMod;
        }

        /// <summary>
        /// funzione di recupero "DynData" x OSAI da GETINFO1DATA
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, string> getDynData()
        {
            Dictionary<string, string> valPostString = new Dictionary<string, string>();

            stopwatch.Restart();

            try
            {
                string currFeed = oData.real_feed.ToString();
                string currSpeed = oData.real_speed.ToString();
                // Example: a real_feed of 1200 and a real_speed of 3000 give "FEED 1200#SPEED_RPM
                // 3000".
                valPostString.Add("DYNDATA", string.Format("FEED {0}#SPEED_RPM {1}", currFeed, currSpeed));

                // The separate FEED, SPEED_RPM and ACT_TOOL entries are added only when
                // SendFeedSpeed is on.
                if (baseUtils.CRB("SendFeedSpeed"))
                {
                    valPostString.Add("FEED", currFeed);
                    valPostString.Add("SPEED_RPM", currSpeed);
                    valPostString.Add("ACT_TOOL", oData.actual_tool.ToString());
                }

                // Axis selection entries are added only when SendAxPos is on.
                if (baseUtils.CRB("SendAxPos"))
                {
                    valPostString.Add("AX_SEL", oData.ax_sel.ToString());
                    valPostString.Add("NUM_AX_SEL", oData.num_ax_sel.ToString());
                }
            }
            catch (Exception exc)
            {
                // On an error, the entries added before the failure are still returned.
                lgError(exc, "Errore in getDynData");
            }


            stopwatch.Stop();

            return valPostString;
        }


        /// <summary>
        /// funzione di recupero overrides
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, string> getOverrides()
        {
            Dictionary<string, string> valPostString = new Dictionary<string, string>();

            // Both override values come from the last oData snapshot.
            valPostString.Add("FEED_OVER", oData.feed_ov.ToString());
            valPostString.Add("RAPID_OVER", oData.rapid_override.ToString());

            return valPostString;
        }

        /// <summary>
        /// Gestione specifica allarme CNC (se disponibile)
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, string> getCncAlarms()
        {
            Dictionary<string, string> alarmDictionary = new Dictionary<string, string>();
            // A last_nc_error of 0 means no alarm and yields an empty dictionary. Otherwise only
            // the last error code is reported, under the key CNC_ALARM.
            if (oData.last_nc_error != 0)
            {
                try
                {
                    alarmDictionary.Add("CNC_ALARM", oData.last_nc_error.ToString());
                }
                catch (Exception exc)
                {
                    IobGeneric.lg.Error(exc, "Eccezione in getCncAlarms");
                }
            }
            return alarmDictionary;
        }


    }

}
