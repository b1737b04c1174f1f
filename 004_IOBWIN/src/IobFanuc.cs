/*
 * Connects to a FANUC CNC through CncLib and turns its PLC memory into the adapter's state. The
 * constructor reads buffer sizes, dump ranges and a BIT0–BIT7 signal map from the INI file,
 * creates the controller object and connects. On each cycle readSemafori fills the R, X and Y
 * buffers and decodeToBitmap packs the mapped bits into B_input. processMode fills the G buffer,
 * which getOverrides then reads. processContapezzi stores the CNC part count in lastCountCNC, and
 * decodeToBitmap moves the internal counter toward it one step per delay interval. Any failure
 * clears connectionOk, and the next tryConnect reconnects.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using IOB_UT;
using System.Net.NetworkInformation;
using System.Data.SqlClient;
using System.Net;
using CncLib;
using CncLib.CNC;

namespace IOB_WIN
{
    /// <summary>
    /// Specialises the generic adapter for FANUC controllers, sharing connectionOk, B_input, the
    /// part counters and the timing helpers with the base class.
    /// </summary>
    public class IobFanuc : IobGeneric
    {
        /// <summary>
        /// Oggetto FANUC da CncLib di riferimento per adapter
        /// </summary>
        protected CncLib.CNC.FANUC FANUC_ref;

        /// <summary>
        /// Buffer for the G area, read from offset 0 by processMode; decodeToBitmap and
        /// getOverrides index it by byte.
        /// </summary>
        protected byte[] MemBlockG = new byte[2];
        /// <summary>
        /// Buffer for the R area (read as MT_SPINDLE_MEM), filled from offset 0 by readSemafori and
        /// indexed by 'R' entries of the signal map.
        /// </summary>
        protected byte[] MemBlockR = new byte[2];
        /// <summary>
        /// Buffer for the machine input area (MT_MACHINE_INPUT), indexed by 'X' entries of the
        /// signal map.
        /// </summary>
        protected byte[] MemBlockX = new byte[2];
        /// <summary>
        /// Buffer for the machine output area (MT_MACHINE_OUTPUT), indexed by 'Y' entries of the
        /// signal map.
        /// </summary>
        protected byte[] MemBlockY = new byte[2];
        /// <summary>
        /// Start index and byte count of the area written by saveMemDump as MT_DISPLAY_MEM; a size
        /// of 0 turns that dump off.
        /// </summary>
        protected memAreaFanuc areaD;
        /// <summary>
        /// First parameter number and number of parameters written by dump_ParArea.
        /// </summary>
        protected memAreaFanuc areaPAR;
        /// <summary>
        /// Dump range for the R area; it is separate from MemBlockR, which always reads from offset
        /// 0.
        /// </summary>
        protected memAreaFanuc areaR;
        protected memAreaFanuc areaX;
        protected memAreaFanuc areaY;

        /// <summary>
        /// Dizionario mappatura segnale per codifica a BIT
        /// </summary>
        private Dictionary<string, string> signLUT = new Dictionary<string, string>();

        /// <summary>
        /// Builds the adapter, loads the advanced INI settings, opens the FOCAS connection and
        /// optionally restores the part counter.
        /// </summary>
        public IobFanuc(AdapterForm caller, IobConfiguration IOBConf)
            : base(caller, IOBConf)
        {
            // Sets RawInput, a base-class buffer, to 6 bytes.
            RawInput = new byte[6];
            //configurazione puntamento memoria e valore minimo gestione in memoria
            pzCountDelay = utils.CRI("pzCountDelay");

            // Both timestamps start at the current time, so the first part-count send and the
            // first ODL error log wait a full interval.
            lastPzCountSend = DateTime.Now;

            lastWarnODL = DateTime.Now;

            // carico parametri avanzati
            IniFile myIni = new IniFile(IOBConf.iniFileName);

            // These sizes replace the 2-byte arrays set at the declarations. A size of 0 is
            // allowed and makes readSemafori skip that area, but decodeToBitmap then indexes past
            // the end. The G block is never smaller than 44 bytes.
            MemBlockG = new byte[Math.Max(myIni.ReadInteger("MEMORY", "AREAG_SIZE", 8), 44)];
            // AREAR_SIZE also sizes areaR below, but with a different default: if the key is
            // absent, MemBlockR is 8 bytes while the R dump size is 0.
            MemBlockR = new byte[myIni.ReadInteger("MEMORY", "AREAR_SIZE", 8)];
            MemBlockX = new byte[myIni.ReadInteger("MEMORY", "AREAX_SIZE", 8)];
            MemBlockY = new byte[myIni.ReadInteger("MEMORY", "AREAY_SIZE", 8)];
            lgInfo($"Avviare area di memoria MemBlockG: {MemBlockG.Length} byte");
            lgInfo($"Avviare area di memoria MemBlockR: {MemBlockR.Length} byte");
            lgInfo($"Avviare area di memoria MemBlockX: {MemBlockX.Length} byte");
            lgInfo($"Avviare area di memoria MemBlockY: {MemBlockY.Length} byte");

            // recupero abilitazione uso PRG NAME
            enablePrgName = myIni.ReadBoolean("CNC", "GETPRGNAME", true);

            // carico memorie da leggere...
            areaD = new memAreaFanuc()
            {
                areaName = "AreaD",
                startIdx = myIni.ReadInteger("MEMORY", "AREAD_START", 0),
                arraySize = myIni.ReadInteger("MEMORY", "AREAD_SIZE", 0),
            };
            areaPAR = new memAreaFanuc()
            {
                areaName = "AreaPARR",
                startIdx = myIni.ReadInteger("MEMORY", "PAR_START", 0),
                arraySize = myIni.ReadInteger("MEMORY", "PAR_SIZE", 0),
            };
            areaR = new memAreaFanuc()
            {
                areaName = "AreaR",
                startIdx = myIni.ReadInteger("MEMORY", "AREAR_START", 0),
                arraySize = myIni.ReadInteger("MEMORY", "AREAR_SIZE", 0),
            };
            areaX = new memAreaFanuc()
            {
                areaName = "AreaX",
                startIdx = myIni.ReadInteger("MEMORY", "AREAX_START", 0),
                arraySize = myIni.ReadInteger("MEMORY", "AREAX_SIZE", 0),
            };
            areaY = new memAreaFanuc()
            {
                areaName = "AreaY",
                startIdx = myIni.ReadInteger("MEMORY", "AREAY_START", 0),
                arraySize = myIni.ReadInteger("MEMORY", "AREAY_SIZE", 0),
            };
            // areaPAR is loaded above but not logged here.
            lgInfo($"Salvata area di memoria: {areaD.areaName}, da {areaD.startIdx} per {areaD.arraySize} byte");
            lgInfo($"Salvata area di memoria: {areaR.areaName}, da {areaR.startIdx} per {areaR.arraySize} byte");
            lgInfo($"Salvata area di memoria: {areaX.areaName}, da {areaX.startIdx} per {areaX.arraySize} byte");
            lgInfo($"Salvata area di memoria: {areaY.areaName}, da {areaY.startIdx} per {areaY.arraySize} byte");

            // carico mappatura segnali...
            string sigName = "";
            string currValue = "";
            // Reads the keys BIT0 to BIT7; each non-empty value becomes a mapping whose bit
            // position in B_input equals the digit in the key.
            for (int i = 0; i < 8; i++)
            {
                sigName = $"BIT{i}";
                currValue = myIni.ReadString("MEMORY", sigName, "");
                if (currValue != "")
                {
                    signLUT.Add(sigName, currValue);
                }
            }
            // FANUC data is handled as little-endian by the shared base-class code that reads this
            // flag.
            hasBigEndian = false;

            lgInfo($"Start init Adapter FANUC all'IP {IOBConf.cncIpAddr}:{IOBConf.cncPort} per IOB {IOBConf.codIOB}");
            parentForm.commPlcActive = true;
            // Inizializzo oggetto FANUC FOCAS
            CncLib.CNC.Runtime.CreateNC((CncLib.CNC.CNC.NcType)CNC.ControllerType.FANUC, IOBConf.cncIpAddr, IOBConf.cncPort);
            parentForm.commPlcActive = false;
            FANUC_ref = (CncLib.CNC.FANUC)CncLib.CNC.Runtime.NC;

            if (utils.CRB("verbose")) lgInfo("FANUC_ref da CncLib");

            if (utils.CRB("verbose")) lgInfo("FANUC: tryDisconnect");
            // Disconnects before connecting; when connectionOk is already false this only logs an
            // error and the connect attempt goes ahead.
            tryDisconnect();
            lgInfo("FANUC: tryConnect");
            tryConnect();
            if (utils.CRB("enableContapezzi"))
            {
                lgInfo("FANUC: inizio gestione contapezzi");
                try
                {
                    // includo leggere lastPartsCountCNC_Mem_Area...
                    if (currIobConf.optPar.Count > 0 && currIobConf.optPar["PZCOUNT_MODE"] != "")
                    {
                        // Only the STD modes restore the count; any other mode zeroes the internal
                        // counter and leaves counting off.
                        if (currIobConf.optPar["PZCOUNT_MODE"].StartsWith("STD"))
                        {
                            // After the saved count is reloaded and sent, lastCountCNC is set
                            // equal to contapezzi. decodeToBitmap then has nothing to catch up
                            // until processContapezzi reads a higher value from the CNC.
                            pzCntReload();
                            sendM2IOB();
                            // allineo al valore corrende
                            lastCountCNC = contapezzi;
                        }
                        else
                        {
                            contapezzi = 0;
                            lgInfo($"Contapezzi STD disabilitato: modalità {currIobConf.optPar["PZCOUNT_MODE"]}");
                        }
                    }
                    else
                    {
                        contapezzi = 0;
                        lgInfo($"Parametro mancante PZCOUNT_MODE");
                    }
                }
                catch (Exception exc)
                {
                    // Any error while restoring the counter is only logged; construction still
                    // completes.
                    lgError(exc, $"Errore in contapezzi FANUC");
                }
            }

            lgInfo("End init Adapter FANUC");

        }

        /// <summary>
        /// Reads or writes a single byte. It returns false without calling the library when the
        /// controller is not connected, and also when the library call throws. commPlcActive is
        /// true only while the library call runs.
        /// </summary>
        public bool FanucMemRW(bool bWrite, CncLib.CNC.FANUC.MemType MemType, int memIndex, ref byte Value)
        {
            bool output = false;
            if (FANUC_ref.Connected)
            {
                try
                {
                    parentForm.commPlcActive = true;
                    output = FANUC_ref.F_RW_Byte(bWrite, MemType, memIndex, ref Value);
                }
                catch
                {
                }
            }
            parentForm.commPlcActive = false;
            return output;
        }

        /// <summary>
        /// Array overload used for whole-area reads. The length of Value sets how many bytes the
        /// library transfers, starting at memIndex. Errors are swallowed, and false is returned as
        /// in the single-byte overload.
        /// </summary>
        public bool FanucMemRW(bool bWrite, CncLib.CNC.FANUC.MemType MemType, int memIndex, ref byte[] Value)
        {
            bool output = false;
            if (FANUC_ref.Connected)
            {
                try
                {
                    parentForm.commPlcActive = true;
                    output = FANUC_ref.F_RW_Byte(bWrite, MemType, memIndex, ref Value);
                }
                catch
                {
                }
            }
            parentForm.commPlcActive = false;
            return output;
        }


        /// <summary>
        /// Forzo disconnessione
        /// </summary>
        override public void tryDisconnect()
        {
            // Runs only when a connection is marked open. On success it also clears the collected
            // timing statistics, so timings restart with the next session.
            if (connectionOk)
            {
                string szStatusConnection = "";
                try
                {
                    FANUC_ref.Disconnect(ref szStatusConnection);
                    connectionOk = false;
                    TimingData.resetData();
                    lgInfo(szStatusConnection);
                    lgInfo("Effettuata disconnessione adapter FANUC!");
                }
                catch (Exception exc)
                {
                    lgFatal(exc, $"Errore nella disconnessione dall'adapter FANUC");
                }
            }
            else
                lgError("IMPOSSIBILE effettuare disconnessione: Connessione non disponibile...");
        }

        override public void tryConnect()
        {
            // Connection attempts are limited to one every pingTestSec seconds. A ping must
            // succeed before FOCAS Connect is tried. For example, with pingTestSec = 10 and calls
            // every second, nine out of ten calls skip straight to the disconnected-data step at
            // the end.
            if (!connectionOk)
            {
                // testo ping
                if (DateTime.Now.Subtract(lastPING).TotalSeconds > utils.CRI("pingTestSec"))
                {
                    if (verboseLog || periodicLog)
                        lgInfo("ConnKO - tryConnect");

                    // The timestamp is updated before the ping, so a failed ping also starts the
                    // waiting interval.
                    lastPING = DateTime.Now;

                    Ping p = new Ping();
                    // The address may be an IP address or a host name.
                    // The ping has a 100 ms timeout, so a host that does not answer costs little
                    // time before the next attempt.
                    PingReply reply = p.Send(currIobConf.cncIpAddr, 100);
                    if (reply.Status == IPStatus.Success)
                    {

                        string szStatusConnection = "";
                        try
                        {
                            parentForm.commPlcActive = true;
                            FANUC_ref.Connect(ref szStatusConnection);
                            parentForm.commPlcActive = false;


                            lgInfo($"szStatusConnection: {szStatusConnection}");
                            // connectionOk is set only when Connect returns without throwing; a
                            // thrown exception leads to the catch block, which keeps it false.
                            connectionOk = true;

                            if (connectionOk)
                            {
                                // resetto dt avvio
                                dtAvvioAdp = DateTime.Now;
                                // When the adapter is already running, a reconnection reloads the
                                // whole alarm state, so alarms raised while disconnected are
                                // picked up.
                                if (adpRunning)
                                {
                                    lgInfo("Inizio refresh completo stato allarmi...");
                                    forceAlarmCheck();
                                    lgInfo("Completato refresh completo stato allarmi!");
                                }
                                else
                                    lgInfo("Connessione OK");
                            }
                            else
                                lgError("Impossibile procedere, connessione mancante...");
                        }
                        catch (Exception exc)
                        {
                            // log duplice...
                            lgFatal($"Errore nella connessione all'adapter FANUC: {szStatusConnection}{Environment.NewLine}{exc}");

                            // Leaves the state disconnected, so the next call past the ping
                            // interval tries again.
                            connectionOk = false;
                            lgInfo($"Eccezione in TryConnect, Adapter NON running, pausa di {utils.CRI("waitRecMSec")} msec prima di ulteriori tentativi di riconnessione");
                        }
                    }
                    else
                    {
                        connectionOk = false;
                        if (verboseLog || periodicLog)
                            lgInfo($"Attenzione: controllo PING fallito per IP {currIobConf.cncIpAddr} - {reply.Status}");
                    }
                }
            }

            // ora he ho concluso (ho connessione o meno) procedo a scaricare dati in caso di errore...
            if (!connectionOk)
                processMemoryDiscon();
        }

        /// <summary>
        /// Lettura semafori
        /// </summary>
        override public void readSemafori()
        {
            // Runs the base-class reading first and then sets sIN to Off before the FANUC areas
            // are read.
            base.readSemafori();
            try
            {
                if (verboseLog)
                    lgInfo("inizio read semafori");
                // leggo da parentForm i valori...
                parentForm.sIN = IOB_UT.Semaforo.Off;
                int offsetMem = 0;
                // Each area is read only when its buffer has a non-zero length, and every read
                // starts at offset 0 and covers the whole buffer.
                if (MemBlockR.Length > 0)
                {
                    stopwatch.Restart();
                    FanucMemRW(R, FANUC.MemType.MT_SPINDLE_MEM, offsetMem, ref MemBlockR);
                    // With recTime on, each read is timed under a label made of the byte count and
                    // the area letter, such as "R8-R".
                    if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"R{MemBlockR.Length}-R", stopwatch.ElapsedTicks);
                    if (verboseLog)
                        for (int i = 0; i < MemBlockR.Length; i++)
                        {
                            lgInfo($"MemBlockR{i}: {utils.binaryForm(MemBlockR[i])}");
                        }
                }

                if (MemBlockX.Length > 0)
                {
                    stopwatch.Restart();
                    FanucMemRW(R, FANUC.MemType.MT_MACHINE_INPUT, offsetMem, ref MemBlockX);
                    if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"R{MemBlockX.Length}-X", stopwatch.ElapsedTicks);
                    if (verboseLog)
                        for (int i = 0; i < MemBlockX.Length; i++)
                        {
                            lgInfo($"MemBlockX{i}: {utils.binaryForm(MemBlockX[i])}");
                        }
                }

                if (MemBlockY.Length > 0)
                {
                    stopwatch.Restart();
                    FanucMemRW(R, FANUC.MemType.MT_MACHINE_OUTPUT, offsetMem, ref MemBlockY);
                    if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"R{MemBlockY.Length}-Y", stopwatch.ElapsedTicks);
                    if (verboseLog)
                        for (int i = 0; i < MemBlockY.Length; i++)
                            lgInfo($"MemBlockY{i}: {utils.binaryForm(MemBlockY[i])}");
                }
                stopwatch.Stop();
                // Decoding runs on the buffers as they stand after the reads, because the results
                // of FanucMemRW are not checked here.
                decodeToBitmap();
            }
            catch (Exception exc)
            {
                lgError($"Eccezione in readSemafori:{Environment.NewLine}{exc}");
                // Exceptions here come from decoding or logging, because FanucMemRW swallows its
                // own. Marking the connection down makes the next tryConnect reconnect.
                connectionOk = false;
            }
        }

        /// <summary>
        /// effettua decodifica segnali in bitmap
        /// </summary>
        private void decodeToBitmap()
        {
            // pulizia elenco
            B_input = 0;

            // setup heartbeat attivo...
            if (FANUC_ref.Connected)
            {
                // Bit 0 of B_input is the heartbeat and is set whenever the controller reports a
                // connection. A mapping on BIT0 adds to the same bit.
                B_input += 1;
            }

            // decodifica LUT
            string sigName = "";
            string currValue = "";
            bool valInvert = false;
            string[] stp;
            int childVal = 0;
            int numByte = 0;
            int currByte = 0;
            // Mapping values have the form [!]<area letter><byte>[.<bit>]. For BIT5 = "!X4.3", the
            // '!' is removed and the area is 'X', byte 4, bit 3; bit 5 of B_input is set when bit
            // 3 of MemBlockX[4] is 0.
            for (int i = 0; i < 8; i++)
            {
                sigName = $"BIT{i}";
                // controllo avere dato in lista
                if (signLUT.ContainsKey(sigName))
                {
                    currValue = signLUT[sigName];
                    // verifico sia definizione PZCOUNT
                    if (currValue.StartsWith("PZCOUNT"))
                    {
                        string rawODL = "";
                        try
                        {
                            rawODL = utils.callUrl(urlGetCurrODL);
                            lgInfo($"Lettura ODL, {currIdxODL} --> {rawODL}");
                            // When rawODL is not a number, TryParse sets currIdxODL to 0.
                            int.TryParse(rawODL, out currIdxODL);
                        }
                        catch (Exception exc)
                        {
                            // A failed ODL call is logged at most once every 15 seconds, so a
                            // repeated failure does not flood the log.
                            if (DateTime.Now.Subtract(lastWarnODL).TotalSeconds > 15)
                            {
                                lgError(exc, $"Errore in fase di chiamata URL x ODL corrente | URL chiamato: {urlGetCurrODL}");
                                lastWarnODL = DateTime.Now;
                            }
                        }

                        // Counting goes on only for a non-empty work order other than "0".
                        if (rawODL != null && rawODL != "" && rawODL != "0")
                        {
                            // lastCountSend
                            if (DateTime.Now >= lastPzCountSend.AddMilliseconds(pzCountDelay))
                            {
                                if (lastCountCNC > contapezzi)
                                {
                                    contapezzi++;
                                    // Bit 2 of B_input marks that a part was counted in this pass,
                                    // whatever BIT index carries the PZCOUNT mapping.
                                    B_input += 1 << 2;
                                }
                                lgInfo($"Contapezzi FANUC: {lastCountCNC} | Contapezzi interno {contapezzi}");
                                // The current count is sent on every throttled pass, even when it
                                // did not change.
                                string saveResult = utils.callUrl(urlSetPzCount + contapezzi.ToString());
                                if (saveResult != "OK")
                                    lgInfo($"Errore salvataggio Contapezzi FANUC: {lastCountCNC} | Contapezzi interno {contapezzi} | Errore salvataggio: {saveResult}");
                                // salvo tempo in salvataggio...
                                lastPzCountSend = DateTime.Now;
                            }
                        }
                        else
                        {
                            // caso 2 --> segnalo ODL nullo
                            if (DateTime.Now >= lastPzCountSend.AddMilliseconds(pzCountDelay))
                            {
                                lgInfo($"Attenzione: mancanza ODL non procedo con gestione contapezzi. Contapezzi FANUC: {lastCountCNC} | Contapezzi interno {contapezzi}");
                                // salvo tempo in salvataggio...
                                lastPzCountSend = DateTime.Now;
                            }

                        }
                    }
                    else
                    {
                        valInvert = false;
                        // check presenza flag invertito...
                        valInvert = currValue.StartsWith("!");
                        currValue = currValue.Replace("!", "");
                        // The first character after the optional '!' picks the buffer; the rest is
                        // split on '.' into byte index and bit index.
                        char memType = currValue[0];
                        // recupero stringa da elaborare
                        stp = currValue.Substring(1, currValue.Length - 1).Split('.');
                        // A non-numeric byte or bit field parses to 0.
                        int.TryParse(stp[0], out numByte);
                        if (stp.Length > 1)
                            int.TryParse(stp[1], out childVal);

                        // An unknown area letter leaves currByte unchanged from the previous
                        // mapping.
                        switch (memType)
                        {
                            case 'G':
                                currByte = MemBlockG[numByte];
                                break;
                            case 'R':
                                currByte = MemBlockR[numByte];
                                break;
                            case 'X':
                                currByte = MemBlockX[numByte];
                                break;
                            case 'Y':
                                currByte = MemBlockY[numByte];
                                break;
                            default:
                                break;
                        }
                        // With the '!' prefix the bit is set when the source bit is 0; without it,
                        // when the source bit is 1. For example, BIT5 = "R2.1" with MemBlockR[2] =
                        // 0b00000010 adds 32.
                        if (valInvert)
                        {
                            if ((currByte & (1 << childVal)) == 0)
                            {
                                B_input += 1 << i;
                            }
                        }
                        else
                        {
                            if ((currByte & (1 << childVal)) != 0)
                            {
                                B_input += 1 << i;
                            }
                        }
                    }
                }
            }

            if (verboseLog)
                lgInfo($"Trasformazione B_input: {B_input}");
        }

        override public string getPrgName()
        {
            string prgName = "";
            try
            {
                // The main program name is read as a character array and turned into a string; the
                // basePrgMemPath prefix is then removed, so names keep the same form across
                // controllers.
                prgName = utils.purgedChar2String(FANUC_ref.getPrgNameMain());
                // rimuovo path iniziale x compatibilità...
                prgName = prgName.Replace(utils.CRS("basePrgMemPath"), "");
                lgInfo("Current PROG: {0}", prgName);
            }
            catch (Exception exc)
            {
                lgError($"Eccezione in recupero PRG NAME MAIN:{Environment.NewLine}{exc}");
                // On failure an empty name is returned and the connection is marked down.
                connectionOk = false;
            }
            return prgName;
        }

        /// <summary>
        /// Recupero informazioni di sistema del CNC
        /// </summary>
        /// <returns></returns>
        override public Dictionary<string, string> getSysInfo()
        {
            // Returns the system data twice: once packed into one '#'-separated SYSINFO entry, and
            // once as separate keys.
            Dictionary<string, string> valori = new Dictionary<string, string>();
            stopwatch.Restart();
            CncLib.Focas1.ODBSYS sysInfo = FANUC_ref.getSysInfo();
            if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"SYS-INFO", stopwatch.ElapsedTicks);
            try
            {
                // The controller's fixed-size character fields are copied into strings exactly as
                // they are.
                string cncType = new string(sysInfo.cnc_type);
                string mtType = new string(sysInfo.mt_type);
                string series = new string(sysInfo.series);
                string version = new string(sysInfo.version);
                string axes = new string(sysInfo.axes);
                short maxAxis = sysInfo.max_axis;
                // compattazione x ridurre numero chiamate
                valori.Add("SYSINFO", $"{cncType}#{mtType}#{series}#{version}#{axes}#{maxAxis}");
                valori.Add("CNC", cncType);
                valori.Add("MTT", mtType);
                valori.Add("SER", series);
                valori.Add("VER", version);
                // AXS joins the axes field and the maximum axis count with '|'.
                valori.Add("AXS", $"{axes}|{maxAxis}");
            }
            catch (Exception exc)
            {
                lgError(exc, "Errore in getSysInfo");
                connectionOk = false;
            }
            return valori;
        }

        override public void processContapezzi()
        {
            // Reads the CNC part count into lastCountCNC; decodeToBitmap later moves the internal
            // counter toward it.
            if (utils.CRB("enableContapezzi"))
            {
                try
                {
                    // includo leggere lastPartsCountCNC_Mem_Area...
                    if (currIobConf.optPar.Count > 0 && currIobConf.optPar.ContainsKey("PZCOUNT_MODE") && currIobConf.optPar["PZCOUNT_MODE"] != "")
                    {
                        // Only "STD..." modes are handled. "STD." is removed and the rest says
                        // where the count is, for example "STD.PAR.6711" or a memory address
                        // string.
                        string valMemDef = currIobConf.optPar["PZCOUNT_MODE"];
                        if (valMemDef.StartsWith("STD"))
                        {
                            valMemDef = valMemDef.Replace("STD.", "");
                            int pzCountAddr = 0;
                            object outputVal = new object();
                            if (valMemDef.StartsWith("PAR."))
                            {
                                // A parameter number that is missing or not numeric becomes 0, and
                                // 0 falls back to parameter 6711.
                                int.TryParse(valMemDef.Replace("PAR.", ""), out pzCountAddr);
                                if (pzCountAddr == 0)
                                    pzCountAddr = 6711;
                                stopwatch.Restart();
                                FANUC_ref.F_RW_Param_Integer(false, pzCountAddr, 3, ref outputVal);
                                if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"R{4}-PAR", stopwatch.ElapsedTicks);

                                // The parameter value arrives as an object; when it does not
                                // parse, TryParse sets lastCountCNC to 0.
                                int.TryParse(outputVal.ToString(), out lastCountCNC);
                            }
                            else
                            {
                                // considero la struttura xxx.d | .dw | .b
                                memAddressFanuc memArea = new memAddressFanuc(valMemDef);

                                if (utils.CRB("verbose")) lgInfo("[0] area memoria: {0}.{1}.{2}", memArea.mType, memArea.mPos, memArea.vType);

                                stopwatch.Restart();
                                switch (memArea.vType)
                                {
                                    case "B":
                                        byte valB = 0;
                                        FANUC_ref.F_RW_Byte(false, memArea.mType, memArea.mPos, ref valB);
                                        outputVal = valB;
                                        break;
                                    case "D":
                                        ushort valD = 0;
                                        FANUC_ref.F_RW_Word(false, memArea.mType, memArea.mPos, ref valD);
                                        outputVal = valD;
                                        break;
                                    case "DW":
                                        uint valDW = 0;
                                        FANUC_ref.F_RW_DWord(false, memArea.mType, memArea.mPos, ref valDW);
                                        if (utils.CRB("verbose")) lgInfo("[1] valDW contapezzi: {0}", valDW);
                                        outputVal = valDW;
                                        if (utils.CRB("verbose")) lgInfo("[2] outputVal contapezzi: {0}", outputVal);
                                        break;
                                    // For any other size, outputVal stays a plain object, its text
                                    // is not a number, and lastCountCNC becomes 0.
                                    default:
                                        // niente
                                        break;
                                }
                                if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"R-{memArea.mType}.{memArea.mPos}.{memArea.vType}", stopwatch.ElapsedTicks);
                                int.TryParse(outputVal.ToString(), out lastCountCNC);
                                if (utils.CRB("verbose")) lgInfo("[3] lastCountCNC contapezzi: {0}", lastCountCNC);
                            }
                            // When the mode is not STD or PZCOUNT_MODE is missing, lastCountCNC
                            // keeps its previous value.
                            stopwatch.Stop();
                        }
                    }
                    // se non valido lascio come precedente...
                }
                catch (Exception exc)
                {
                    lgError(exc, "Errore in contapezzi FANUC");
                    // esco...
                    connectionOk = false;
                }
            }
        }

        /// <summary>
        /// Reads the whole G area from offset 0 into MemBlockG. This read also supplies the
        /// override bytes used by getOverrides.
        /// </summary>
        override public void processMode()
        {
            // procedo solo se abilitato...
            if (utils.CRB("enableMode"))
            {
                try
                {
                    int offsetMem = 0;
                    stopwatch.Restart();
                    FanucMemRW(R, FANUC.MemType.MT_G, offsetMem, ref MemBlockG);
                    if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"R{MemBlockG.Length}-G-AREA", stopwatch.ElapsedTicks);
                    stopwatch.Stop();

                    // Byte 43 of the G area holds the mode code, so the G block is at least
                    // 44 bytes long.
                    CNC_MODE currVal = decodeG43(MemBlockG[43]);
                    // verifico cambiamento valore
                    if (currVal != currMode)
                    {
                        // A new mode is queued to the file log only when it differs from the last
                        // one, so a mode that stays the same gives one record.
                        currMode = currVal;
                        string testoMode = Enum.GetName(typeof(CNC_MODE), currMode);
                        string dbgLog = $"[CNC_MODE]{testoMode}";
                        accodaFLog(dbgLog, qEncodeFLog("CNC_MODE", testoMode));
                    }
                }
                catch (Exception exc)
                {
                    lgError(exc, $"Errore in process Mode G43: {Environment.NewLine}{exc}");
                    // esco...
                    connectionOk = false;
                    stopwatch.Stop();
                }
            }
        }

        /// <summary>
        /// Decodifica G43 per identificare MODE da metodo F_RW x pannelli Fanuc tipo A
        /// </summary>
        /// <param name="currVal"></param>
        /// <returns></returns>
        protected CNC_MODE decodeG43(byte currVal)
        {
            // Turns a raw mode code into CNC_MODE: 3 gives MEM, 133 gives REF, and an unlisted
            // code such as 2 gives UNDEFINED.
            CNC_MODE cMode = CNC_MODE.UNDEFINED;
            switch (currVal)
            {
                case 0:
                    cMode = CNC_MODE.MDL;
                    break;
                case 1:
                    cMode = CNC_MODE.MDA;
                    break;
                case 3:
                    cMode = CNC_MODE.MEM;
                    break;
                case 4:
                    cMode = CNC_MODE.DNC;
                    break;
                case 5:
                    cMode = CNC_MODE.EDIT;
                    break;
                case 6:
                    cMode = CNC_MODE.HND;
                    break;
                case 7:
                    cMode = CNC_MODE.JOG;
                    break;
                case 33:
                    cMode = CNC_MODE.TEACH;
                    break;
                case 133:
                    cMode = CNC_MODE.REF;
                    break;
                default:
                    cMode = CNC_MODE.UNDEFINED;
                    break;
            }
            return cMode;
        }

        /// <summary>
        /// Reads all dynamic data in one FOCAS call. DYNDATA always holds feed and spindle speed as
        /// "FEED f#SPEED_RPM s"; separate keys are added only when their settings are on.
        /// </summary>
        override public Dictionary<string, string> getDynData()
        {
            Dictionary<string, string> valori = new Dictionary<string, string>();

            // The library call sits outside the try, so only the building of the dictionary is
            // covered by the catch; this method does not change connectionOk.
            stopwatch.Restart();
            CncLib.Focas1.ODBDY2_1 result = FANUC_ref.getAllDynData();
            if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"PROC-DYN-DATA", stopwatch.ElapsedTicks);
            try
            {
                string act_f = result.actf.ToString();
                string act_s = result.acts.ToString();
                // compattazione x ridurre numero chiamate
                valori.Add("DYNDATA", $"FEED {act_f}#SPEED_RPM {act_s}");

                if (utils.CRB("SendFeedSpeed"))
                {
                    valori.Add("FEED", act_f);
                    valori.Add("SPEED_RPM", act_s);
                }

                if (utils.CRB("SendAxPos"))
                {
                    // siglatura asse semplificata
                    int[] axAbs = result.pos.absolute;
                    // Axis keys start at 1 and have two digits: POS_01, POS_02 and so on, one for
                    // each entry in the absolute position array.
                    int j = 0;
                    foreach (int axPos in axAbs)
                    {
                        j++;
                        valori.Add($"POS_{j:00}", axPos.ToString());
                    }
                }

            }
            catch (Exception exc)
            {
                lgError(exc, "Errore in getDynData");
            }
            stopwatch.Stop();
            return valori;
        }

        /// <summary>
        /// Gestione override v1.0.0.3 a partire da...
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, string> getOverrides()
        {
            Dictionary<string, string> overrideDict = new Dictionary<string, string>();

            // The override values are only as fresh as the last processMode, which runs only when
            // enableMode is on; that is why the same setting guards this read.
            if (utils.CRB("enableMode") && MemBlockG != null )
            {
                // Bytes 30 and 12 of the G block are raw override values from the last processMode
                // read. The G block is always long enough for these reads.
                overrideDict.Add("FEED_OVER", MemBlockG[30].ToString());
                overrideDict.Add("RAPID_OVER", MemBlockG[12].ToString());
            }
            return overrideDict;
        }



        /// <summary>
        /// Esegue un dump dell'area di memoria dati x debug...
        /// </summary>
        /// <param name="tipo"></param>
        override public void saveMemDump(dumpType tipo)
        {

            // Writes each configured area to disk; areas whose size is 0 are skipped. The D, R, X
            // and Y ranges are read as display, spindle, machine input and machine output memory,
            // and the parameter range goes through dump_ParArea.
            if (areaD.arraySize > 0)
                dump_MemArea(tipo, FANUC.MemType.MT_DISPLAY_MEM, areaD.startIdx, areaD.arraySize);
            if (areaR.arraySize > 0)
                dump_MemArea(tipo, FANUC.MemType.MT_SPINDLE_MEM, areaR.startIdx, areaR.arraySize);
            if (areaX.arraySize > 0)
                dump_MemArea(tipo, FANUC.MemType.MT_MACHINE_INPUT, areaX.startIdx, areaX.arraySize);
            if (areaY.arraySize > 0)
                dump_MemArea(tipo, FANUC.MemType.MT_MACHINE_OUTPUT, areaY.startIdx, areaY.arraySize);
            if (areaPAR.arraySize > 0)
                dump_ParArea(tipo, areaPAR.startIdx, areaPAR.arraySize);

        }

        /// <summary>
        /// Effettua una dump area memoria in formato raw + 16bit + 32bit
        /// </summary>
        /// <param name="tipo"></param>
        /// <param name="tipoMem"></param>
        /// <param name="memIndex"></param>
        /// <param name="memSizeByte"></param>
        private void dump_MemArea(dumpType tipo, CncLib.CNC.FANUC.MemType tipoMem, int memIndex, int memSizeByte)
        {
            // get tempo...
            DateTime adesso = DateTime.Now;
            // definizioni stringhe output...
            string fullPath = "";
            string fullPathW = "";
            string fullPathDW = "";
            Dictionary<string, string> linesOut = new Dictionary<string, string>();

            // The size is capped at 9999, so the four-digit keys "0000" to "9998" stay in order.
            if (memSizeByte > 9999)
                memSizeByte = 9999;
            byte[] valMemoria = new byte[memSizeByte];

            if (verboseLog)
                lgInfo("START MemDump", tipoMem);
            stopwatch.Restart();
            // The read result is not checked; when it fails, the buffer is written as it stands,
            // starting out as zeros.
            FanucMemRW(R, tipoMem, memIndex, ref valMemoria);
            if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"R{valMemoria.Length}-{tipoMem}", stopwatch.ElapsedTicks);
            if (verboseLog)
                lgInfo("END MemDump", tipoMem);

            // Sample dumps go to a SAMPLES folder with a timestamp in the file name and are kept.
            // Other dumps use fixed names, and each new dump replaces the previous file.
            if (tipo == dumpType.dumpCampione)
            {
                fullPath = $"{utils.dataDatDir}\\SAMPLES\\{currIobConf.codIOB}_{tipoMem}_Byte_{adesso:yyyyMMdd_HHmmss}.dat";
                fullPathW = $"{utils.dataDatDir}\\SAMPLES\\{currIobConf.codIOB}_{tipoMem}_W_{adesso:yyyyMMdd_HHmmss}.dat";
                fullPathDW = $"{utils.dataDatDir}\\SAMPLES\\{currIobConf.codIOB}_{tipoMem}_DW_{adesso:yyyyMMdd_HHmmss}.dat";
            }
            else
            {
                fullPath = $"{utils.dataDatDir}\\{currIobConf.codIOB}_{tipoMem}_Byte.dat";
                fullPathW = $"{utils.dataDatDir}\\{currIobConf.codIOB}_{tipoMem}_W.dat";
                fullPathDW = $"{utils.dataDatDir}\\{currIobConf.codIOB}_{tipoMem}_DW.dat";
            }

            // log 8bit
            linesOut = new Dictionary<string, string>();
            for (int i = 0; i < valMemoria.Length; i++)
            {
                linesOut.Add(i.ToString("0000"), valMemoria[i].ToString());
            }
            utils.WritePlain(linesOut, fullPath);

            // log 16bit
            linesOut = new Dictionary<string, string>();
            // Whole 16-bit words only: 7 bytes give 3 words and the last byte is left out. Keys
            // count words, not byte offsets, and BitConverter uses the platform's byte order.
            for (int i = 0; i < valMemoria.Length / 2; i++)
            {
                linesOut.Add(i.ToString("0000"), BitConverter.ToUInt16(valMemoria, i * 2).ToString());
            }
            utils.WritePlain(linesOut, fullPathW);

            // log 32bit
            linesOut = new Dictionary<string, string>();
            // Whole 32-bit values only, so 7 bytes give a single value, built from bytes 0 to 3.
            for (int i = 0; i < valMemoria.Length / 4; i++)
            {
                linesOut.Add(i.ToString("0000"), BitConverter.ToUInt32(valMemoria, i * 4).ToString());
            }
            utils.WritePlain(linesOut, fullPathDW);
        }

        /// <summary>
        /// Effettua una dump area parametri
        /// </summary>
        /// <param name="tipo"></param>
        /// <param name="memIndex"></param>
        /// <param name="numPar"></param>
        private void dump_ParArea(dumpType tipo, int memIndex, int numPar)
        {
            // get tempo...
            DateTime adesso = DateTime.Now;
            // definizioni stringhe output...
            string fullPath = "";
            Dictionary<string, string> linesOut = new Dictionary<string, string>();

            // Parameters are read one call each, starting at memIndex; the cap of 9999 limits both
            // the number of calls and the key width.
            if (numPar > 9999)
                numPar = 9999;
            object[] valMemoria = new object[numPar];

            if (verboseLog)
                lgInfo("START ParamDump");
            stopwatch.Restart();
            for (int i = 0; i < numPar; i++)
            {
                FANUC_ref.F_RW_Param_Integer(false, memIndex + i, 3, ref valMemoria[i]);
            }
            // The timing label counts 4 bytes for each parameter read.
            if (utils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, $"R{4 * numPar}-PAR", stopwatch.ElapsedTicks);
            if (verboseLog)
                lgInfo("END ParamDump");

            if (tipo == dumpType.dumpCampione)
                fullPath = $"{utils.dataDatDir}\\SAMPLES\\{currIobConf.codIOB}_{"PAR"}_{adesso:yyyyMMdd_HHmmss}.dat";
            else
                fullPath = $"{utils.dataDatDir}\\{currIobConf.codIOB}_{"PAR"}.dat";

            linesOut = new Dictionary<string, string>();
            for (int i = 0; i < valMemoria.Length; i++)
            {
                // Keys are positions counted from memIndex, not parameter numbers: key "0000" is
                // parameter memIndex.
                linesOut.Add(i.ToString("0000"), valMemoria[i].ToString());
            }
            utils.WritePlain(linesOut, fullPath);


        }

    }

}
