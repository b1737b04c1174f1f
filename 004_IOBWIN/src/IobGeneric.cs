/*
 * Base adapter for one IOB unit. It reads an input word from a machine, either through the
 * overridable readSemafori or by simulation, and filters blinking bits. It queues each changed
 * state and other machine data (program name, alarms, overrides, system and dynamic info) as
 * '#'-separated strings, then forwards them to the server as HTTP GET calls. getAndSend is the
 * per-cycle entry point: it first drains both queues, up to nMaxSend items each, after ping, alive
 * and enabled checks, then runs the stage chosen by gatherCycle, guarded by the adpCommAct flag.
 * B_input flows through filterData into B_output, which is compared with B_previous; the parent
 * form receives monitor text and traffic-light states. startAdapter must run first to reset
 * counters and queues, and stopAdapter flushes every queued item before tryDisconnect.
 */
using System;
using System.Collections.Generic;
using System.Collections; //--> BitArray!
using System.Linq;
using System.Net.NetworkInformation;
using System.Diagnostics;
using System.Net;
using IOB_UT;

namespace IOB_WIN
{
    /// <summary>
    /// Classe per comunicazioni generiche con umemoria controllo...
    /// </summary>
    public class IobGeneric
    {
        #region Metodi Pubblici

        /// <summary>
        /// Res.x pattern EventHandler x aggiornamento comunicazioni
        /// </summary>
        public event EventHandler eh_refreshed;

        /// <summary>
        /// Read from configuration on every access; when true, input is simulated and connectionOk
        /// reports true, so the processing stages run without a real connection.
        /// </summary>
        public bool DemoIn { get { return baseUtils.CRB("DemoIn"); } }

        /// <summary>
        /// Exposes the same configuration key that simReadMem reads directly to choose between file
        /// samples and the internal counter.
        /// </summary>
        public bool DemoInSample { get { return baseUtils.CRB("DemoInSample"); } }

        /// <summary>
        /// Loaded from "numSim" in setDefaults; simReadMem decrements it each time it reloads the
        /// sample file, and once it is below zero the next simReadMem call stops the adapter.
        /// </summary>
        protected int numSim { get; set; }
        /// <summary>
        /// When false, processProgram reuses lastPrgName instead of reading the program, so no new
        /// PROG entry is queued.
        /// </summary>
        public bool enablePrgName = true;

        /// <summary>
        /// contatore segnali in campo di CYCTIM
        /// </summary>
        public int counterSigIN { get; set; }

        /// <summary>
        /// contatore segnali in campo di CYCFLUX
        /// </summary>
        public int counterFLog { get; set; }

        /// <summary>
        /// Incremented once per readAllData, whether the read is real or simulated; verboseLog
        /// samples on it and reportDataProc shows it as RAW.
        /// </summary>
        protected int nReadIN { get; set; }

        /// <summary>
        /// Indici lettura/invio dati IN e OUT
        /// </summary>
        protected int nReadFilt { get; set; }

        /// <summary>
        /// Incremented once per sendToMoonPro, including simulated sends, and shown as OUT by
        /// reportDataProc.
        /// </summary>
        protected int nSendOut { get; set; }

        /// <summary>
        /// Flag gestione scrittura/invio
        /// </summary>
        public bool DemoOut { get { return baseUtils.CRB("DemoOut"); } }

        /// <summary>
        /// Dati x Debug per console apposita
        /// </summary>
        public Queue<int> QueueDebug = new Queue<int>();

        /// <summary>
        /// Coda segni samples x simulazione
        /// </summary>
        public Queue<int> QueueSIM = new Queue<int>();

        /// <summary>
        /// Coda segni x comunicazione con MoonPro
        /// </summary>
        public Queue<string> QueueIN = new Queue<string>();

        /// <summary>
        /// Coda segni x FLog generico...
        /// </summary>
        public Queue<string> QueueFLog = new Queue<string>();

        /// <summary>
        /// Ultimo URL con invio elementi IN
        /// </summary>
        public string lastUrl { get; set; }

        /// <summary>
        /// Ultimo Nome Programma sorgete
        /// </summary>
        public string lastPrgName { get; set; }

        /// <summary>
        /// Last SIGN_IN entry taken from the queue; the watchdog in svuotaCodaSignIN resends it,
        /// and skips the resend while it is still empty.
        /// </summary>
        public string lastSignInVal = "";
        /// <summary>
        /// Last SYSINFO value seen; processSysInfo queues entries only when this changes.
        /// </summary>
        public string lastSysInfo { get; set; }
        /// <summary>
        /// Last DYNDATA value seen; processDynData queues entries only when this changes.
        /// </summary>
        public string lastDynData { get; set; }
        /// <summary>
        /// Last CNC_ALARM value seen; setDefaults clears it, so the first alarm read after a start
        /// is queued.
        /// </summary>
        public string lastAlarm { get; set; }
        /// <summary>
        /// Together with lastOverrideRapid, lets processOverride queue only when either override
        /// value changes.
        /// </summary>
        public string lastOverrideFS { get; set; }
        public string lastOverrideRapid { get; set; }

        public byte[] RawInput = new byte[32];
        public byte[] RawOutput = new byte[32];
        public bool R = false;
        public bool W = true;

        /// <summary>
        /// Indica se eseguire verbose Log
        /// </summary>
        public bool verboseLog
        {
            // Re-reads configuration on every access, so changing "verbose" or "logEvery" takes
            // effect without a restart.
            get
            {
                int LogEvery = baseUtils.CRI("logEvery");
                // A missing or non-positive logEvery is replaced by 10, which also keeps the
                // modulo below from dividing by zero.
                if (LogEvery < 1)
                {
                    LogEvery = 10;
                }
                // True only on every LogEvery-th read: with logEvery 10, reads 0, 10, 20 and so on
                // qualify.
                return baseUtils.CRB("verbose") && (nReadIN % LogEvery) == 0;
            }
        }

        /// <summary>
        /// Indica se logga perodico...
        /// </summary>
        public bool periodicLog
        {
            // Reading this property has a side effect: a true result moves lastPeriodicLog to now,
            // so across all callers it returns true at most once per verboseLogTOut seconds.
            get
            {
                // With verboseLogTOut 30, a check 31 seconds after the last true result returns
                // true, and a second check in the same cycle returns false.
                bool answ = DateTime.Now.Subtract(lastPeriodicLog).TotalSeconds > baseUtils.CRI("verboseLogTOut");
                if (answ) lastPeriodicLog = DateTime.Now;
                return answ;
            }
        }

        /// <summary>
        /// Time of the previous simReadMem call; counter simulation compares against it for its 100
        /// ms step.
        /// </summary>
        public DateTime lastSim;
        /// <summary>
        /// Set in setDefaults and each time periodicLog returns true.
        /// </summary>
        public DateTime lastPeriodicLog;
        /// <summary>
        /// In file mode this counts samples taken from QueueSIM; in counter mode it is itself the
        /// simulated input value, cycling 0 to 255.
        /// </summary>
        public int countSim;
        /// <summary>
        /// Reset by startAdapter and tryConnect; logTimeResults divides call time by the time
        /// elapsed since this moment.
        /// </summary>
        public DateTime dtAvvioAdp = DateTime.Now;
        /// <summary>
        /// Set when stopAdapter finishes its shutdown steps.
        /// </summary>
        public DateTime dtStopAdp = DateTime.Now;
        /// <summary>
        /// Moved to now by each sendToMoonPro; svuotaCodaSignIN resends the last value once this is
        /// older than watchdogMaxSec.
        /// </summary>
        public DateTime lastWatchDog;
        /// <summary>
        /// processMemoryDiscon forces a zero state once this is older than disconMaxSec, then
        /// resets it.
        /// </summary>
        public DateTime lastDisconnCheck;
        /// <summary>
        /// Set to the adapter start time by startAdapter.
        /// </summary>
        public DateTime lastPING;
        /// <summary>
        /// Re-entry guard for getAndSend: set while a gathering stage runs and cleared after it; a
        /// call that finds it still set skips processing until maxAdapterLockSec has passed.
        /// </summary>
        protected bool adpCommAct = false;

        /// <summary>
        /// True from startAdapter until stopAdapter finishes.
        /// </summary>
        public bool adpRunning = false;

        public bool adpSaving = false;

        /// <summary>
        /// Loaded from configuration in setDefaults, so it follows the config at every start.
        /// </summary>
        public bool doStartMemDump = false;

        /// <summary>
        /// Flag richiesta dump iniziale di memoria (primo giro)
        /// </summary>
        public bool doSampleMemory = false;

        /// <summary>
        /// When true and the connection is down, getAndSend calls tryConnect; stopAdapter clears it
        /// during shutdown and then sets it to its tryRestart argument.
        /// </summary>
        public bool adpTryRestart = false;

        //Stopwatch di servizio x profiling
        public Stopwatch stopwatch = new Stopwatch();

        //Pubbliche int di gestione
        protected int[] i_counters;
        /// <summary>
        /// Holds B_output from before the current read so processAllMemory can queue only on
        /// change.
        /// </summary>
        protected int B_previous = 0;
        /// <summary>
        /// Raw input word written by readSemafori overrides or by simReadMem.
        /// </summary>
        protected int B_input = 0;
        /// <summary>
        /// Filtered input word; qEncodeIN writes it into queued entries as at least two hex digits.
        /// </summary>
        protected int B_output = 0;
        /// <summary>
        /// Reset to undefined in setDefaults; processMode overrides are where it can change.
        /// </summary>
        public CNC_MODE currMode = CNC_MODE.undefined;

        //Flag bigEndian SI/NO
        public bool hasBigEndian = false;

        /// <summary>
        /// Flag esecuzione procIoMem
        /// </summary>
        public bool procIotMem = false;

        /// <summary>
        /// Massimo numero di invii per volta
        /// </summary>
        protected int nMaxSend = 5;

        /// <summary>
        /// running effettivo x porta selezionata...
        /// </summary>
        protected int adpPortNum = 0;

        /// <summary>
        /// Inizio running
        /// </summary>
        protected DateTime adpStartRun;

        /// <summary>
        /// Contatori effettivi pz/h
        /// </summary>
        public double contOreMaccOn = 0;

        public double contOreMaccLav = 0;

        /// <summary>
        /// Contapezzi e ODL correnti
        /// </summary>
        protected int contapezzi;
        /// <summary>
        /// Fallback for contapezzi in pzCntReload when the server returns -1, returns nothing
        /// usable, or is not reachable.
        /// </summary>
        protected int lastCountCNC;
        /// <summary>
        /// Updated by pzCntReload only when the server returns an index other than empty or "0".
        /// </summary>
        public int currIdxODL;
        protected DateTime lastPzCountSend;
        protected DateTime lastWarnODL;
        protected int pzCountDelay;

        /// <summary>
        /// Stato IOB (DATI IN INVIABILI)
        /// </summary>
        public bool IobOnline = false;

        /// <summary>
        /// Stato server
        /// </summary>
        public bool MPOnline = false;

        /// <summary>
        /// Form that receives monitor text, counters, traffic-light states and stop requests;
        /// assigned in the constructor after setDefaults, which does not touch it.
        /// </summary>
        protected AdapterForm parentForm;

        /// <summary>
        /// Supplies the server address parts, codIOB and the blink filter settings; every logging
        /// helper reads codIOB from it, so it must be set before the first log call.
        /// </summary>
        public IobConfiguration currIobConf;

        //preliminare
        protected static NLog.Logger lg;

        #endregion Metodi Pubblici

        #region Metodi e ptoprietà protetti, privati e accessori

        /// <summary>
        /// Indica se istanza connessione OK
        /// </summary>
        protected bool _connOk = false;

        /// <summary>
        /// Memorizzazione x ODL e valori persistenti (chiave/valore)
        /// </summary>
        public Dictionary<string, string> persistenceLayer;

        /// <summary>
        /// Reports true when the real connection flag is set or when DemoIn is on, so demo runs
        /// take the connected paths everywhere.
        /// </summary>
        public virtual bool connectionOk
        {
            get { return _connOk || DemoIn; }
            set { _connOk = value; }
        }

        #region Gestione PerstLayer Dictionary

        /// <summary>
        /// Looks up a persisted value. For a missing key TryGetValue leaves answ null and the key
        /// is added as "0", so the first read returns null and later reads return "0". When
        /// persistenceLayer is null the result is the empty string.
        /// </summary>
        private string getStoredVal(string keyVal)
        {
            string answ = "";
            try
            {
                if (persistenceLayer != null)
                {
                    if (!persistenceLayer.TryGetValue(keyVal, out answ))
                    {
                        //se non esiste voce aggiungo zero!
                        persistenceLayer.Add(keyVal, "0");
                    }
                }
            }
            catch (Exception exc)
            {
                // Any exception here is logged, not rethrown, and the caller gets whatever answ
                // held at that point.
                string source = Environment.NewLine + exc;
                lgError("Eccezione in getStoredVal: " + source);
            }
            return answ;
        }

        private uint getStoredValUInt(string keyVal)
        {
            uint answ = 0;
            try
            {
                // Convert.ToUInt32 turns a null string into 0, so a first read of a new key yields
                // 0 without an exception, while an empty string from a null persistenceLayer
                // throws and is logged here.
                answ = Convert.ToUInt32(getStoredVal(keyVal));
            }
            catch (Exception exc)
            {
                string source = Environment.NewLine + exc;
                lgError("Eccezione in getStoredValUInt: " + source);
            }
            // Values at or above this threshold are reset to 0 rather than returned.
            if (answ >= 3865470561u)
            {
                answ = 0;
            }
            return answ;
        }

        private long getStoredValLong(string keyVal)
        {
            long answ = 0;
            try
            {
                // Conversion failures are swallowed silently here and leave 0.
                answ = Convert.ToInt64(getStoredVal(keyVal));
            }
            catch { }
            // Values at or above this threshold come back as 0.
            return (answ < 8301034833169298220L) ? answ : 0;
        }

        private double getStoredValDouble(string keyVal)
        {
            double answ = 0;
            try
            {
                answ = Convert.ToDouble(getStoredVal(keyVal));
            }
            catch (Exception exc)
            {
                string source = Environment.NewLine + exc;
                lgError("Eccezione in getStoredValDouble: " + source);
            }
            // Values at or above this threshold come back as 0.
            return (answ < 1.6179238213760842e+308) ? answ : 0;
        }

        /// <summary>
        /// The key comes from formatting searchString with i + 1, so index 0 fills the {0}
        /// placeholder with 1: "CNT_{0}" with i = 0 gives "CNT_1". Unlike getStoredVal, this
        /// indexer write needs persistenceLayer to be non-null.
        /// </summary>
        private void updateValString(int i, string newVal, string searchString)
        {
            string keyVal = string.Format(searchString, i + 1);
            persistenceLayer[keyVal] = newVal;
        }

        private void updateValUInt(int i, uint newVal, string searchString)
        {
            string keyVal = string.Format(searchString, i + 1);
            persistenceLayer[keyVal] = newVal.ToString();
        }

        /// <summary>
        /// Read-modify-write on one key: a stored "5" with delta 3 becomes "8", and a missing key
        /// starts from 0. The return value is the stored result.
        /// </summary>
        private uint updateValUIntByIncr(int i, uint delta, string searchString)
        {
            string keyVal = string.Format(searchString, i + 1);
            uint newVal = getStoredValUInt(keyVal);
            newVal += delta;
            persistenceLayer[keyVal] = newVal.ToString();
            return newVal;
        }

        /// <summary>
        /// Same pattern for long values; conversion errors here are silent, so an unreadable stored
        /// value restarts from 0.
        /// </summary>
        private long updateValLongByIncr(int i, long delta, string searchString)
        {
            string keyVal = string.Format(searchString, i + 1);
            long newVal = getStoredValLong(keyVal);
            newVal += delta;
            persistenceLayer[keyVal] = newVal.ToString();
            return newVal;
        }

        /// <summary>
        /// Same pattern for double values; the sum is stored with the current-culture ToString.
        /// </summary>
        private double updateValDoubleByIncr(int i, double delta, string searchString)
        {
            string keyVal = string.Format(searchString, i + 1);
            double newVal = getStoredValDouble(keyVal);
            newVal += delta;
            persistenceLayer[keyVal] = newVal.ToString();
            return newVal;
        }

        #endregion Gestione PerstLayer Dictionary

        /// <summary>
        /// Carica variabili da file di configurazione vari (DataOut/Sys/Dyn)
        /// </summary>
        /// <param name="nomeFile"></param>
        /// <param name="memSize"></param>
        protected void loadConfFile(ref otherData[] vettoreConf, string nomeFile, int memSize, ref int numVett)
        {
            // The line count only sizes the array as an upper bound; comment lines are not stored,
            // so Array.Resize later trims it to the entries actually filled.
            int numRow = System.IO.File.ReadLines(nomeFile).Count();
            otherData datoLetto = new otherData();
            numRow = System.IO.File.ReadLines(nomeFile).Count();
            vettoreConf = new otherData[numRow];
            string line = "";
            System.IO.StreamReader file = new System.IO.StreamReader(nomeFile);
            int i = 0;
            int byteNum = 0;
            int bitNum = 0;
            //leggo la prima riga
            while ((line = file.ReadLine()) != null)
            {
                // Lines whose first character is '#' are comments and take no slot in vettoreConf.
                if (line.Substring(0, 1) != "#")
                {
                    //traduco i dati
                    if (line.EndsWith("BOOL"))
                    {
                        try
                        {
                            string[] memInfo = line.Split(baseUtils.CRC("testCharSep"))[0].Split('.');

                            int.TryParse(memInfo[0], out byteNum);
                            if (memInfo.Length > 1)
                            {
                                int.TryParse(memInfo[1], out bitNum);
                            }
                            else { bitNum = 0; }
                        }
                        catch
                        {
                            // Any parse failure falls back to byte 0, bit 0 instead of rejecting
                            // the line.
                            byteNum = 0;
                            bitNum = 0;
                        }

                        // Bit entries are decoded with memSize 1, so the address step is one byte
                        // per index.
                        datoLetto = decodeBitData(line, baseUtils.CRC("testCharSep"), byteNum, 1, bitNum);
                        vettoreConf[i] = datoLetto;
                    }
                    else
                    {
                        // Non-bit lines get an empty prefix, base address 1 and the file's
                        // memSize.
                        datoLetto = decodeOtherData(line, baseUtils.CRC("testCharSep"), "", 1, memSize);
                        vettoreConf[i] = datoLetto;
                    }
                    i++;
                }
            }
            try
            {
                // numVett is taken from the last decoded entry's address plus one: an address "41"
                // gives 42. When that address is not an integer, such as a "byte.bit" address, the
                // catch uses i + 1.
                numVett = Convert.ToInt32(datoLetto.memAddr) + 1;
            }
            catch
            {
                numVett = i + 1;
            }
            file.Close();

            // Trims the array to the i non-comment lines actually decoded.
            Array.Resize(ref vettoreConf, i);
            if (baseUtils.CRB("verbose"))
            {
                lgInfo(string.Format("Fine caricamento vettore di {0} variabili per file {1}", i, nomeFile));
            }
        }

        /// <summary>
        /// decodifica linea x otherData di configurazione
        /// </summary>
        /// <param name="linea"></param>
        /// <param name="separator"></param>
        /// <param name="memPre"></param>
        /// <param name="baseAddr"></param>
        /// <param name="memSize"></param>
        /// <returns></returns>
        protected otherData decodeOtherData(string linea, char separator, string memPre, int baseAddr, int memSize)
        {
            // Lines need at least three separator-delimited fields: index, then two values that
            // are trimmed into the result.
            otherData answ;
            string[] valori = linea.Split(separator);
            int offSet = 0;
            try
            {
                // The first field is a 1-based index; a non-numeric field leaves offSet at 0.
                offSet = Convert.ToInt32(valori[0]) - 1;
            }
            catch { }
            // Address = prefix + baseAddr + offSet * memSize: index 3 with base 1 and memSize 4
            // gives 1 + 2 * 4 = 9.
            string memAddr = string.Format("{0}{1}", memPre, baseAddr + offSet * memSize);
            answ = new otherData(valori[0], memAddr, valori[1].Trim(), valori[2].Trim());
            return answ;
        }

        /// <summary>
        /// decodifica linea x otherData di configurazione
        /// </summary>
        /// <param name="linea"></param>
        /// <param name="separator"></param>
        /// <param name="ByteNum"></param>
        /// <param name="memSize"></param>
        /// <param name="BitNum"></param>
        /// <returns></returns>
        protected otherData decodeBitData(string linea, char separator, int ByteNum, int memSize, int BitNum)
        {
            // Builds a "byte.bit" address; the first field is also tried as an integer offset.
            otherData answ;
            string[] valori = linea.Split(separator);
            int offSet = 0;
            try
            {
                // For a field like "12.3" the integer conversion fails and offSet stays 0; a plain
                // "12" parses, giving offSet 11.
                offSet = Convert.ToInt32(valori[0]) - 1;
            }
            catch { }
            int divided, offSetBit = 0;
            // Only the remainder is used, folding the bit into 0..7: BitNum 11 gives offSetBit 3.
            divided = Math.DivRem(BitNum, 8, out offSetBit);
            // "12.3" with ByteNum 12 and BitNum 3 gives "12.3"; a plain "12" gives 12 + 11 * 1 =
            // "23.0".
            string memAddr = string.Format("{0}.{1}", ByteNum + offSet * memSize, offSetBit);
            answ = new otherData(valori[0], memAddr, valori[1].Trim(), valori[2].Trim());
            return answ;
        }

        /// <summary>
        /// Empty hook that subclasses can override to force an alarm read.
        /// </summary>
        public virtual void forceAlarmCheck()
        {
            //dummy
        }

        /// <summary>
        /// Legge un campione di dati simulati (da file o contatore)
        /// </summary>
        public void simReadMem()
        {
            // The configuration key picks the mode: replay samples from the simulation file, or
            // generate a counter.
            if (baseUtils.CRB("DemoInSample"))
            {
                if (numSim >= 0)
                {
                    // The file is reloaded only when every queued sample has been consumed, and
                    // each reload costs one unit of numSim.
                    if (QueueSIM.Count == 0)
                    {
                        leggiSimFile();
                        numSim--;
                    }
                    // Exactly one sample is consumed per call and becomes the raw input.
                    B_input = QueueSIM.Dequeue();
                    countSim++;
                    // Logs progress on every fifth sample only.
                    if (countSim % 5 == 0)
                        lgInfo("Read {0} sim data", countSim);
                }
                else
                {
                    //arrivato in fondo stoppa adapter
                    parentForm.sIN = Semaforo.ROSSO;
                    // Once the reload budget is spent, the input light turns red and the parent
                    // form is asked to stop the adapter, with false passed as its argument.
                    parentForm.fermaAdapter(false);
                }
            }
            else
            {
                //calcolo sensibilità lettura
                if (DateTime.Now.Subtract(lastSim).TotalMilliseconds > 100)
                {
                    countSim++;
                    // Wraps after 255 so the value fits in one byte, which filterData's
                    // Convert.ToByte requires.
                    if (countSim > 255)
                    {
                        countSim = 0;
                    }
                    B_input = countSim;
                }
            }
            lastSim = DateTime.Now;
        }

        /// <summary>
        /// Lettura file SIM
        /// </summary>
        private void leggiSimFile()
        {
            // The first pass only counts lines for the log; the second pass fills QueueSIM.
            int count = 0;
            //recupero  dati da file fisico x simulazione
            string filePath = utils.simDataFile;
            count = System.IO.File.ReadLines(filePath).Count();
            lgInfo("File SIM: TROVATE {0} righe", count);
            //leggo q.tà standard di dati...
            count = 0;
            string line;
            System.IO.StreamReader file = new System.IO.StreamReader(filePath);
            int dato = 0;
            while ((line = file.ReadLine()) != null)
            {
                // Lines whose first character is ';' are comments.
                if (line.Substring(0, 1) != ";")
                {
                    // TryParse sets dato to 0 on failure, so a non-numeric line enqueues a 0
                    // sample.
                    Int32.TryParse(line, out dato);
                    QueueSIM.Enqueue(dato);
                    count++;
                }
            }
            file.Close();
            lgInfo("File SIM: LETTE {0} righe", count);
        }

        /// <summary>
        /// URL x test raggiagnibilità server
        /// </summary>
        public string urlAlive
        {
            get { return string.Format("http://{0}{1}{2}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDALIVE); }
        }

        /// <summary>
        /// URL x test abilitazione IOB
        /// </summary>
        public string urlIobEnabled
        {
            // codIOB is appended right after CMDENABLED, so that command must end where the code
            // can follow it directly.
            get { return string.Format("http://{0}{1}{2}{3}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDENABLED, currIobConf.codIOB); }
        }

        /// <summary>
        /// URL x riavvio/ripristino IOB
        /// </summary>
        public string urlReboot
        {
            get
            {
                string answ = "";
                try
                {
                    // The MAC address is added as a "mac" parameter; if building it throws, the
                    // catch returns the same URL without it.
                    answ = string.Format("http://{0}{1}{2}{3}&mac={4}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDREBO, currIobConf.codIOB, GetMACAddress());
                }
                catch
                {
                    answ = string.Format("http://{0}{1}{2}{3}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDREBO, currIobConf.codIOB);
                }
                return answ;
            }
        }

        /// <summary>
        /// URL x recupero ODL Corrente
        /// </summary>
        public string urlGetCurrODL
        {
            get
            {
                string answ = "";
                try
                {
                    answ = string.Format("http://{0}{1}{2}/getCurrODL/{3}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDALIVE, currIobConf.codIOB);
                }
                catch (Exception exc)
                {
                    lgError(exc, "Errore in composizione urlGetCurrODL");
                }
                return answ;
            }
        }

        /// <summary>
        /// URL x passaggio contapezzi!
        /// </summary>
        public string urlSetPzCount
        {
            get
            {
                string answ = "";
                try
                {
                    // Ends with "?counter=" so a caller can append the count value directly.
                    answ = string.Format("http://{0}{1}{2}/setCounter/{3}?counter=", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDALIVE, currIobConf.codIOB);
                }
                catch (Exception exc)
                {
                    lgError(exc, "Errore in composizione urlSetPzCount");
                }
                return answ;
            }
        }

        /// <summary>
        /// URL x recupero contaore acceso/lavorazione da server MoonPro
        /// </summary>
        public string urlGetOreCntr
        {
            get
            {
                string answ = "";
                try
                {
                    // Same base path, with "/getOreCntr/" and the IOB code.
                    answ = string.Format("http://{0}{1}{2}/getOreCntr/{3}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDALIVE, currIobConf.codIOB);
                }
                catch (Exception exc)
                {
                    lgError(exc, "Errore in composizione urlGetOreCntr");
                }
                return answ;
            }
        }

        /// <summary>
        /// URL x recupero contapezzi da TCICLO (server MoonPro)
        /// </summary>
        public string urlGetPzCountRec
        {
            get
            {
                string answ = "";
                try
                {
                    // Same base path, with "/getCounterTCRec/"; pzCntReload uses it when QueueIN
                    // is empty.
                    answ = string.Format("http://{0}{1}{2}/getCounterTCRec/{3}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDALIVE, currIobConf.codIOB);
                }
                catch (Exception exc)
                {
                    lgError(exc, "Errore in composizione urlGetPzCountRec");
                }
                return answ;
            }
        }

        /// <summary>
        /// URL x recupero contapezzi (server MoonPro)
        /// </summary>
        public string urlGetPzCount
        {
            get
            {
                string answ = "";
                try
                {
                    // Same base path, with "/getCounter/"; pzCntReload uses it while signals are
                    // still queued.
                    answ = string.Format("http://{0}{1}{2}/getCounter/{3}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDALIVE, currIobConf.codIOB);
                }
                catch (Exception exc)
                {
                    lgError(exc, "Errore in composizione urlGetPzCount");
                }
                return answ;
            }
        }

        /// <summary>
        /// URL x segnalazione da IOB a MoonPro
        /// </summary>
        public string urlSetM2IOB
        {
            get
            {
                string answ = "";
                try
                {
                    string nomePC = System.Environment.MachineName;
                    // The local machine name is sent as the IOB_name parameter.
                    answ = string.Format("http://{0}{1}{2}/setM2IOB/{3}?IOB_name={4}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDALIVE, currIobConf.codIOB, nomePC);
                }
                catch (Exception exc)
                {
                    lgError(exc, "Errore in composizione urlSetM2IOB");
                }
                return answ;
            }
        }

        /// <summary>
        /// Effettua una richiesta x recuperre il MAC Address del PC corrente
        /// </summary>
        /// <returns>MAC Address del PC corrente come string nella forma FF:FF:FF:FF:FF:FF</returns>
        public string GetMACAddress()
        {
            // Walks the interfaces in the order the system reports them and keeps the first
            // non-empty hardware address, formatted as upper-case two-digit hex bytes joined by
            // ':'.
            NetworkInterface[] nics = NetworkInterface.GetAllNetworkInterfaces();
            String sMacAddress = string.Empty;
            foreach (NetworkInterface adapter in nics)
            {
                if (sMacAddress == String.Empty)// only return MAC Address from first card  
                {
                    IPInterfaceProperties properties = adapter.GetIPProperties();
                    // An interface with an empty physical address joins to an empty string, so the
                    // loop goes on to the next adapter.
                    sMacAddress = string.Join(":", (from z in adapter.GetPhysicalAddress().GetAddressBytes() select z.ToString("X2")).ToArray());
                }
            }
            return sMacAddress;
        }

        /// <summary>
        /// Resituisce url per messaggio di input
        /// </summary>
        /// <param name="queueVal"></param>
        /// <returns></returns>
        public string urlInput(string queueVal)
        {
            // Expects an entry from qEncodeIN, "timestamp#hex#counter": "T#1F#42" adds
            // "M1?valore=1F&&dtEve=T&&dtCurr=<now>&&cnt=42" after the base path, using "&&"
            // between parameters.
            string answ;
            answ = string.Format("http://{0}{1}{2}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDBASE);
            string[] valori = qDecodeIN(queueVal);
            answ += string.Format("{0}?valore={1}", currIobConf.codIOB, valori[1]);
            answ += string.Format("&&dtEve={0}&&dtCurr={1:yyyyMMddHHmmssfff}&&cnt={2}", valori[0], DateTime.Now, valori[2]);

            return answ;
        }

        /// <summary>
        /// Resituisce url per messaggio di input
        /// </summary>
        /// <param name="queueVal"></param>
        /// <returns></returns>
        public string urlFLog(string queueVal)
        {
            string answ;
            answ = string.Format("http://{0}{1}{2}", currIobConf.serverData.MPIP, currIobConf.serverData.MPURL, currIobConf.serverData.CMDFLOG);
            // For "T#PROG#a#b#7" the split gives five parts; the join takes the two middle ones,
            // giving "a#b", which becomes "a%23b". The last part, "7", is the counter and the
            // second part, "PROG", is the flow.
            string[] valori = qDecodeIN(queueVal);
            // '#' in the value is escaped, or it would start the URL fragment
            string valore = string.Join("#", valori, 2, valori.Length - 3).Replace("#", "%23");
            answ += string.Format("{0}?flux={1}&&valore={2}", currIobConf.codIOB, valori[1], valore);
            answ += string.Format("&&dtEve={0}&&dtCurr={1:yyyyMMddHHmmssfff}&&cnt={2}", valori[0], DateTime.Now, valori[valori.Length - 1]);

            return answ;
        }

        /// <summary>
        /// Effettua chiamata GET all'URL indicato
        /// </summary>
        /// <param name="URL"></param>
        /// <returns></returns>
        public string callUrl(string URL)
        {
            // A new WebClient is created for each call; DownloadString throws on network or HTTP
            // errors, and this method does not catch them.
            System.Net.WebClient wbClient = new System.Net.WebClient();
            wbClient.Headers.Add("user-agent", baseUtils.CRS("appName"));
            return wbClient.DownloadString(URL);
        }

        /// <summary>
        /// Testa ping server
        /// </summary>
        /// <returns></returns>
        private IPStatus testPingServer()
        {
            // The URL scheme is stripped so Ping receives a bare host; the timeout is in
            // milliseconds from "pingMsTimeout".
            Ping ping = new Ping();
            // MPIP may be an IP address or a host name.
            string host = currIobConf.serverData.MPIP.Replace("http://", "").Replace("https://", "");
            int timeout = baseUtils.CRI("pingMsTimeout");
            PingReply repl = ping.Send(host, timeout);
            return repl.Status;
        }

        /// <summary>
        /// Testa come da file x vedere se MP server raggiungibile...
        /// </summary>
        public bool checkServerAlive
        {
            // In DemoOut this returns false with no network traffic. Otherwise it first pings,
            // then requires the alive URL to answer exactly "OK".
            get
            {
                bool answ = false;
                if (!DemoOut)
                {
                    if (testPingServer() == IPStatus.Success)
                    {
                        try
                        {
                            answ = callUrl(urlAlive) == "OK";
                        }
                        catch { }
                        // Only transitions are logged and stored in MPOnline; a failed ping logs
                        // every time and leaves MPOnline unchanged.
                        if (MPOnline != answ)
                        {
                            if (answ)
                                lgInfo("SERVER ONLINE");
                            else
                                lgInfo("SERVER OFFLINE");
                            MPOnline = answ;
                        }
                    }
                    else
                    {
                        lgInfo("SERVER NOT RESPONDING (PING)");
                    }
                }
                return answ;
            }
        }

        /// <summary>
        /// Testa come da file x vedere se server RAGGIUNGIBILE, ma iOT non abilitato/presente...
        /// </summary>
        private bool checkIobEnabled
        {
            get
            {
                bool answ = false;
                // In DemoOut the IOB counts as enabled once both queues together hold nMaxSend
                // items: 3 signals and 2 flux entries with nMaxSend 5 qualify.
                if (DemoOut)
                {
                    answ = QueueIN.Count + QueueFLog.Count >= nMaxSend;
                }
                else
                {
                    //EVENTUALE RICHIAMO OPERATIVO
                    try
                    {
                        // Any failure of the call counts as not enabled.
                        answ = callUrl(urlIobEnabled) == "OK";
                    }
                    catch { }
                }
                // Like checkServerAlive, this logs and stores only changes of state.
                if (IobOnline != answ)
                {
                    if (answ)
                        lgInfo("IOB ONLINE");
                    else
                        lgInfo("IOB OFFLINE");
                    IobOnline = answ;
                }
                return answ;
            }

        }

        /// <summary>
        /// effettua svuotamento in chiamata Moonpro dei campi in coda
        /// </summary>
        public void svuotaCodaSignIN()
        {
            // Gates sending on three checks in order: something is queued, the server is alive,
            // and this IOB is enabled. At most nMaxSend entries go out per call, so a backlog
            // drains over several cycles.
            if (QueueIN.Count > 0)
            {
                if (checkServerAlive)
                {
                    if (checkIobEnabled)
                    {
                        //invio max nMaxSend elementi alla volta...
                        for (int i = 0; i < nMaxSend; i++)
                        {
                            if (QueueIN.Count > 0)
                            {
                                // Kept so the watchdog below can repeat it.
                                lastSignInVal = QueueIN.Dequeue();
                                sendToMoonPro(urlType.SIGN_IN, lastSignInVal);
                            }
                        }
                    }
                    else
                    {
                        // Yellow means the server answers but this IOB is not enabled; red below
                        // means the server is unreachable.
                        parentForm.sOUT = Semaforo.GIALLO;
                        if (periodicLog)
                        {
                            lgInfo("IOB - VETO SEND");
                        }
                    }
                }
                else
                {
                    parentForm.sOUT = Semaforo.ROSSO;
                    if (periodicLog)
                    {
                        lgInfo("IOB - SERVER NOT READY");
                    }
                }
            }
            // Keeps the link alive: when nothing has been sent for watchdogMaxSec, the last value
            // is resent even if unchanged. This runs without the server checks, and sendToMoonPro
            // then resets lastWatchDog.
            if (DateTime.Now.Subtract(this.lastWatchDog).TotalSeconds > baseUtils.CRI("watchdogMaxSec") && lastSignInVal != "")
            {
                //invio ultimo elemento fosse anche uguale...
                sendToMoonPro(urlType.SIGN_IN, lastSignInVal);
            }
        }

        /// <summary>
        /// effettua svuotamento in chiamata Moonpro dei campi in coda di dati generici (FluxLog)
        /// </summary>
        private void svuotaCodaFLog()
        {
            // Same gating and batch limit as svuotaCodaSignIN, but with no watchdog resend and no
            // periodic logging.
            if (QueueFLog.Count > 0)
            {
                if (checkServerAlive)
                {
                    if (checkIobEnabled)
                    {
                        //invio max nMaxSend elementi alla volta...
                        for (int i = 0; i < nMaxSend; i++)
                        {
                            if (QueueFLog.Count > 0)
                            {
                                sendToMoonPro(urlType.FLUXLOG, QueueFLog.Dequeue());
                            }
                        }
                    }
                    else
                    {
                        parentForm.sOUT = Semaforo.GIALLO;
                    }
                }
                else
                {
                    parentForm.sOUT = Semaforo.ROSSO;
                }
            }
        }

        /// <summary>
        /// Processa tutti I/O della IOB
        /// </summary>
        private void processAllMemory()
        {
            // The previous output is saved before reading so that only a change after filtering
            // queues a new signal: input 0x05 twice in a row queues once.
            B_previous = B_output;
            readAllData();                                          //leggo ingressi dalla PLC 8 byte
            filterData();                                           //filtro dati (Blink, ecc...)
            if (B_output != B_previous)
            {                     //invio solo se cambia qualcosa...
                accodaSigIN();
            }
        }

        /// <summary>
        /// Gestisce le condizioni di disconnessione macchina (default 60" senza ricevere dati...)
        /// </summary>
        public void processMemoryDiscon()
        {
            // After disconMaxSec since the last check, forces all input state to zero and queues
            // it, then restarts the interval, so a zero state is queued at most once per interval.
            if (DateTime.Now.Subtract(this.lastDisconnCheck).TotalSeconds > baseUtils.CRI("disconMaxSec"))
            {
                B_input = 0;
                B_output = 0;
                B_previous = 0;
                accodaSigIN();
                lastDisconnCheck = DateTime.Now;
            }
        }

        /// <summary>
        /// Applica filtri ai dati grezzi
        /// </summary>
        private void filterData()
        {
            // Bits in BLINK_FILT are held on after their input drops. With mask 0x04 and
            // MAX_COUNTER_BLINK 3: input 0x05 outputs 0x05 and sets counter[2] to 3. Then input
            // 0x01 outputs 0x05 twice (counter 2, then 1), and on the third cycle the counter
            // reaches 0 and the output becomes 0x01. Masked input bits must lie within 0..255 for
            // Convert.ToByte.
            B_output = 0;
            if (currIobConf.BLINK_FILT == 0)
            {
                B_output = B_input;
            }
            else
            {
                //azzero bit x quelli selezionati in FILT
                B_output = B_input & ~(currIobConf.BLINK_FILT);
                //verifico se qualcuno di quelli da mantenere è ON e accendo i relativi in bOut!
                int bOut = B_input & currIobConf.BLINK_FILT;
                //mantengo i bit corrispondenti da FILT
                B_output += bOut;
                //decodifico bit da mantenere x avviare le linee...
                int[] selFilt = new BitArray(new byte[] { Convert.ToByte(bOut) }).Cast<bool>().Select(bit => bit ? 1 : 0).ToArray<int>();
                //controllo quali bit sono ATTIVI su B_input --> azzero i flag
                for (int i = 0; i < selFilt.Length; i++)
                {
                    // Only the low eight bits are examined, because the BitArray is built from a
                    // single byte, so only i_counters[0..7] are used.
                    if (selFilt[i] == 1)
                    {
                        // START is logged only when the counter was idle; a bit that stays on just
                        // keeps refreshing its counter.
                        if (i_counters[i] == 0)
                        {
                            lgInfo("START BLINK: B{0}", i);
                        }
                        i_counters[i] = currIobConf.MAX_COUNTER_BLINK;
                    }
                }
                //verifico i bit NON attivi x decrementare eventuale valore...
                int nonOut = ~B_input & currIobConf.BLINK_FILT;
                //decodifico bit da mantenere
                int[] ctrFilt = new BitArray(new byte[] { Convert.ToByte(nonOut) }).Cast<bool>().Select(bit => bit ? 1 : 0).ToArray<int>();
                for (int i = 0; i < ctrFilt.Length; i++)
                {
                    //se NON settato allora il valore di i_counter va decrementato...
                    if (ctrFilt[i] == 1 && i_counters[i] > 0)
                    {
                        // Counts down only for masked bits whose input is off and whose counter is
                        // still running.
                        i_counters[i]--;
                        //se sono ancora "al di sopra" della soglia scrivo il dato
                        if (i_counters[i] > 0)
                        {
                            // The bit is known to be clear in B_output here, since its input is
                            // off and masked bits were cleared, so adding 1 << i has the same
                            // effect as setting it.
                            B_output += 1 << i;
                        }
                        else
                        {
                            lgInfo("END BLINK: B{0}", i);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Legge ingressi (reali o simulati) e aggiorna monitor RAW
        /// </summary>
        public virtual void readAllData()
        {
            // A real read happens only when connected; otherwise an error is logged and B_input
            // keeps its previous value. In demo the input light turns grey and simulated data is
            // used.
            if (!DemoIn)
            {
                if (connectionOk)
                {
                    readSemafori();
                }
                else
                {
                    lgError("Errore connessione mancante x readSemafori");
                }
            }
            else
            {
                parentForm.sIN = Semaforo.GRIGIO;
                simReadMem();
            }
            // Counted and displayed even when the read was skipped for lack of a connection.
            nReadIN++;
            displayRawData();
        }
        #endregion Metodi e ptoprietà protetti, privati e accessori

        /// <summary>
        /// Costr.
        /// </summary>
        /// <param name="caller"></param>
        /// <param name="IOBConf"></param>
        public IobGeneric(AdapterForm caller, IobConfiguration IOBConf)
        {
            // Assigned before the first lgInfo because every logging helper reads codIOB from the
            // configuration.
            this.currIobConf = IOBConf;
            // The logger field is static, so all instances share it.
            lg = NLog.LogManager.GetCurrentClassLogger();
            lgInfo("Avvio preliminare AdapterGeneric");
            setDefaults();
            parentForm = caller;
            lgInfo("Istanziata classe preliminare IOBGeneric");
        }
        private void setDefaults()
        {
            // Also runs on every startAdapter, so configuration changes apply at each start.
            numSim = baseUtils.CRI("numSim");
            lastPrgName = "";
            nReadIN = 0; //indice
            nReadFilt = 0; //indice
            nSendOut = 0; //indice
            currMode = CNC_MODE.undefined;
            lastAlarm = "";
            doStartMemDump = baseUtils.CRB("doStartMemDump");
            doSampleMemory = baseUtils.CRB("doSampleMemory");
            //svuoto code codici
            if (!DemoIn)
            {
                QueueIN.Clear();
                QueueFLog.Clear();
                QueueSIM.Clear();
            }
            // Fresh counters on each start drop any blink hold in progress; only the first eight
            // are used by filterData.
            i_counters = new int[32];
            lastPeriodicLog = DateTime.Now;
            enablePrgName = true;
        }

        protected void lgInfo(string message)
        {
            // Sets the NLog configuration variable codIOB before each message so layouts that
            // reference it show this instance's code; the variable is shared through the logger's
            // factory configuration.
            lg.Factory.Configuration.Variables["codIOB"] = this.currIobConf.codIOB;
            lg.Info(message);
        }
        protected void lgInfo(string message, params object[] args)
        {
            lg.Factory.Configuration.Variables["codIOB"] = this.currIobConf.codIOB;
            lg.Info(message, args);
        }

        protected void lgError(string message)
        {
            lg.Factory.Configuration.Variables["codIOB"] = this.currIobConf.codIOB;
            lg.Error(message);
        }
        protected void lgError(string message, params object[] args)
        {
            lg.Factory.Configuration.Variables["codIOB"] = this.currIobConf.codIOB;
            lg.Error(message, args);
        }
        protected void lgError(Exception exception, string message, params object[] args)
        {
            lg.Factory.Configuration.Variables["codIOB"] = this.currIobConf.codIOB;
            lg.Error(exception, message, args);
        }

        protected void lgFatal(string message)
        {
            lg.Factory.Configuration.Variables["codIOB"] = this.currIobConf.codIOB;
            lg.Fatal(message);
        }
        protected void lgFatal(string message, params object[] args)
        {
            lg.Factory.Configuration.Variables["codIOB"] = this.currIobConf.codIOB;
            lg.Fatal(message, args);
        }
        protected void lgFatal(Exception exception, string message, params object[] args)
        {
            lg.Factory.Configuration.Variables["codIOB"] = this.currIobConf.codIOB;
            lg.Fatal(exception, message, args);
        }

        /// <summary>
        /// Sends only when checkServerAlive passes, and uses baseUtils.callUrl rather than this
        /// class's callUrl.
        /// </summary>
        protected void sendM2IOB()
        {
            if (checkServerAlive)
            {
                lgInfo("chiamata URL " + urlSetM2IOB);
                baseUtils.callUrl(urlSetM2IOB);
            }
        }

        /// <summary>
        /// Effettua ricarica contapezzi da dati tabella
        /// </summary>
        protected void pzCntReload()
        {
            // Reloads the parts counter from the server. With signals still queued it reads only
            // the plain counter. Otherwise it reads the counter from the cycle-time record and the
            // current order index, and that index is applied only when the counter answer is
            // empty.
            string contaPz = "";
            string idxODL = "";
            if (checkServerAlive)
            {
                if (QueueIN.Count > 0)
                {
                    contaPz = baseUtils.callUrl(urlGetPzCount);
                    lgInfo("Lettura contapezzi dall'url {0}", urlGetPzCount);
                }
                else
                {
                    contaPz = baseUtils.callUrl(urlGetPzCountRec);
                    lgInfo("Lettura contapezzi da TCiclo dall'url {0} --> {1}", urlGetPzCountRec, contaPz);
                    idxODL = baseUtils.callUrl(urlGetCurrODL);
                    lgInfo("Lettura ODL dall'url {0} --> {1}", urlGetCurrODL, idxODL);
                }

                // A non-empty, non-"-1" answer is parsed; TryParse leaves contapezzi at 0 if the
                // text is not numeric.
                if (contaPz != "")
                {
                    if (contaPz != "-1")
                    {
                        Int32.TryParse(contaPz, out this.contapezzi);
                        lgInfo("Ricevuta conferma da server di {0} pezzi registrati per ODL", contaPz);
                    }
                    else
                    {
                        this.contapezzi = lastCountCNC;
                        lgInfo("Errore lettura contapezzi (-1) - uso lastCountCNC --> " + contapezzi);
                    }
                }
                else
                {
                    // An empty counter answer with a real order index sets the index and restarts
                    // the count at 0; "0" or an empty index falls back to lastCountCNC.
                    if (idxODL != "" && idxODL != "0")
                    {
                        lgInfo(string.Format("Lettura ODL in pzCntReload, {0} --> {1}", this.currIdxODL, idxODL));
                        Int32.TryParse(idxODL, out this.currIdxODL);
                        this.contapezzi = 0; //faccio ripartire SEMPRE da zero in caso di ODL!
                        lgInfo("RESET contapezzi (ZERO)");
                    }
                    else
                    {
                        this.contapezzi = lastCountCNC;
                        lgInfo(string.Format("Errore lettura ODL: {0} - uso lastCountCNC --> {1}", idxODL, contapezzi));
                    }
                }
            }
            else
            {
                this.contapezzi = lastCountCNC;
                lgError("Errore server NON pronto in pzCntReload");
            }
        }

        public void loadPersData()
        {
        }

        /// <summary>
        /// Avvia adapter
        /// </summary>
        public virtual void startAdapter(int port)
        {
            // Order matters: flags and timestamps are set, timing statistics reset, then
            // setDefaults reloads configuration and clears queues, and only then is automatic
            // reconnection enabled.
            lgInfo("Starting adapter...");
            parentForm.commPlcActive = false;

            //Prosegue
            adpRunning = true;
            //Memorizzo ora di inizio adapter!
            this.dtAvvioAdp = DateTime.Now;
            lastWatchDog = this.dtAvvioAdp;
            this.lastPING = this.dtAvvioAdp;
            this.lastDisconnCheck = this.dtAvvioAdp;
            TimingData.resetData();
            setDefaults();
            adpTryRestart = true;
            parentForm.displayTaskAndLog("Adapter Started!");
        }

        /// <summary>
        /// Ferma adapter
        /// </summary>
        /// <param name="tryRestart">Indica se provare a riavviare l'adapter...</param>
        public void stopAdapter(bool tryRestart)
        {
            //svuoto code
            parentForm.displayTaskAndLog("Svuotamento FORZATO coda segnali...");
            // Both queues are flushed entry by entry without the alive and enabled checks or the
            // nMaxSend limit; nothing here catches a failed send, so a callUrl exception ends
            // stopAdapter at that point.
            while (QueueIN.Count > 0)
            {
                sendToMoonPro(urlType.SIGN_IN, QueueIN.Dequeue());
            }
            parentForm.displayTaskAndLog("Svuotamento FORZATO coda FluxLOG...");
            while (QueueFLog.Count > 0)
            {
                sendToMoonPro(urlType.FLUXLOG, QueueFLog.Dequeue());
            }
            parentForm.displayTaskAndLog("Stopping adapter...");
            // Restart is disabled while disconnecting and only afterwards set to the requested
            // value.
            adpTryRestart = false;
            parentForm.displayTaskAndLog("Stopping adapter - last periodic data read...");
            tryDisconnect();
            this.dtStopAdp = DateTime.Now;
            adpTryRestart = tryRestart;
            adpRunning = false;
            parentForm.displayTaskAndLog("Adapter Stopped.");
            parentForm.commPlcActive = false;
        }

        /// <summary>
        /// Legge e invia dati
        /// </summary>
        /// <param name="ciclo"></param>
        public void getAndSend(gatherCycle ciclo)
        {
            //svuota code
            try
            {
                // Queues are drained first on every call, connected or not; send errors are logged
                // here and do not stop the cycle.
                svuotaCodaSignIN();
                svuotaCodaFLog();
            }
            catch (Exception exc)
            {
                lgError(exc, "Errore in gestione svuotamento/invio preliminare code memoria");
            }
            if (connectionOk)
            {
                // Skips the stage when adpCommAct is still set from an unfinished run.
                if (!adpCommAct)
                {
                    try
                    {
                        adpCommAct = true;
                        adpStartRun = DateTime.Now;
                    }
                    catch (Exception exc)
                    {
                        parentForm.displayTaskAndLog(string.Format("Adapter NOT STARTED!!!{0}{1}", Environment.NewLine, exc));
                        adpCommAct = false;
                        adpStartRun = DateTime.Now;
                    }
                    if (adpCommAct) //solo se eseguito o iniziate a correre riprovo a rimetterlo in running
                    {
                        try
                        {
                            bool SaveData = false;
                            // BASE reads and filters inputs and the CNC mode. RUNN handles
                            // overrides, the parts counter and alarms. PROG reads the program
                            // name. OTHER optionally reloads the counter and announces the IOB,
                            // then reads dynamic and system data and, if "recTime" is set, logs
                            // timing.
                            switch (ciclo)
                            {
                                case gatherCycle.BASE:
                                    processAllMemory();
                                    processMode();
                                    break;
                                case gatherCycle.RUNN:
                                    processOverride();
                                    processContapezzi();
                                    processCncAlarms();
                                    break;
                                case gatherCycle.PROG:
                                    processProgram();
                                    break;
                                case gatherCycle.OTHER:
                                    if (baseUtils.CRB("enableContapezzi"))
                                    {
                                        pzCntReload();
                                        sendM2IOB();
                                    }
                                    //abilitando nuovi: sys/dyn/macro
                                    processDynData();
                                    processSysInfo();

                                    //Controllo se devo loggare dati temporali...
                                    if (baseUtils.CRB("recTime"))
                                    {
                                        logTimeResults();
                                    }
                                    break;
                                default:
                                    break;
                            }

                            //Aggiorno info
                            reportDataProc();

                            if (SaveData)
                            {
                                checkSavePersDataLayer();
                            }
                        }
                        catch (Exception exc)
                        {
                            // Any exception in a stage is logged and the parent form is asked to
                            // stop the adapter with true as its argument.
                            lgError(exc, string.Format("Errore in gestione ciclo principale ADP, fermo adapter{0}{1}", Environment.NewLine, exc));
                            parentForm.fermaAdapter(true);
                        }
                        //libera acquisizione 
                        adpCommAct = false;
                    }
                    else
                    {
                        if (periodicLog) lgInfo("ADP not running...");
                    }
                }
                else
                {
                    lgError("Non eseguo chiamata: ADP ancora in running");
                    //terminazione incondizionata dopo timeout se non chiude acquisizione!
                    if (DateTime.Now.Subtract(adpStartRun).TotalSeconds > baseUtils.CRI("maxAdapterLockSec"))
                    {
                        adpCommAct = false;
                        adpStartRun = DateTime.Now;
                    }
                }
            }
            else
            {
                // Reconnection is tried only when restart is allowed.
                if (adpTryRestart && !connectionOk)
                {
                    tryConnect();
                }
            }
            // The refresh event fires at the end of every call, whatever branch ran.
            if (eh_refreshed != null)
            {
                eh_refreshed(this, new EventArgs());
            }
        }

        /// <summary>
        /// Reporting dati elaborati nelle varie fasi ciclo!
        /// </summary>
        private void reportDataProc()
        {
            // Shows reads, queued signals and sends as RAW, IN and OUT.
            parentForm.dataProcLabel = string.Format("RAW: {0} --> IN: {1} --> OUT: {2}", nReadIN, this.nReadFilt, this.nSendOut);
        }

        /// <summary>
        /// Loggo risultati chiamate
        /// </summary>
        public void logTimeResults()
        {
            // Only entries whose classCall equals this IOB's code are counted. Channel use is
            // total call time divided by time since start: 30 s of calls over 600 s gives 0.05,
            // printed by {P3} as a percentage.
            if (TimingData.results.Count > 0)
            {
                lgInfo("{0}--------------- START TIMING DATA ---------------", Environment.NewLine);
                int totCall = 0;
                TimeSpan totMsec = new TimeSpan(0);
                foreach (var item in TimingData.results)
                {
                    // mostro SOLO dati del task in corso!
                    if (item.classCall == currIobConf.codIOB)
                    {
                        lgInfo("{4}|Chiamate {0}: effettuate {1}, tempo medio {2:N2} msec | impegno canale {3:P3}", item.codCall, item.numCall, item.avgMsec, item.totMsec.TotalSeconds / DateTime.Now.Subtract(dtAvvioAdp).TotalSeconds, currIobConf.codIOB);
                        totCall += item.numCall;
                        totMsec += item.totMsec;
                    }
                }

                // When no entry matches, totCall is 0 and the double division gives NaN for the
                // average instead of throwing.
                lgInfo("{4}|Chiamate GLOBALI: {0}, periodo: {1:N2} minuti.cent, tempo medio {2:N2} msec | impegno canale {3:P3}", totCall, DateTime.Now.Subtract(dtAvvioAdp).TotalMinutes, totMsec.TotalMilliseconds / totCall, totMsec.TotalSeconds / DateTime.Now.Subtract(dtAvvioAdp).TotalSeconds, currIobConf.codIOB);
                lgInfo("{0}--------------- STOP TIMING DATA ---------------{0}", Environment.NewLine);
                // Shows the same totals in the form's statistics area.
                parentForm.updateComStats(string.Format("Periodo: {0:N2}min | {1} x {2:N2}ms | canale {3:P3}", DateTime.Now.Subtract(dtAvvioAdp).TotalMinutes, totCall, totMsec.TotalMilliseconds / totCall, totMsec.TotalSeconds / DateTime.Now.Subtract(dtAvvioAdp).TotalSeconds));
            }
        }

        public void checkSavePersDataLayer()
        {

        }

        /// <summary>
        /// Azzera console debug
        /// </summary>
        public void resetDebugConsole()
        {
        }

        /// <summary>
        /// Effettua la connessione verso Snap7
        /// </summary>
        public virtual void tryConnect()
        {
            // Base version only restarts the timing reference; subclasses supply the real
            // connection.
            dtAvvioAdp = DateTime.Now;
        }

        /// <summary>
        /// Effetua la disconnessione(se connesso...)
        /// </summary>
        public virtual void tryDisconnect()
        {

        }

        /// <summary>
        /// Lettura semafori/ingressi (implementazione specifica x classe IOB)
        /// </summary>
        public virtual void readSemafori()
        {

        }

        public virtual void processContapezzi()
        {

        }

        public virtual void processMode()
        {

        }

        #region Varie Per I/0 DATI condivisi x tutti i tipi di comunicazioni

        /// <summary>
        /// metodo eseguito in elaborazione x calcolo dati sys da inviare via queue
        /// </summary>
        public void processDynData()
        {
            // Dynamic data is handled only when "enableDynData" is set. The dictionary must
            // contain a "DYNDATA" key, because the indexer below throws when it is absent,
            // including when not connected.
            if (baseUtils.CRB("enableDynData"))
            {
                Dictionary<string, string> dynData = new Dictionary<string, string>();
                if (!DemoIn)
                {
                    if (connectionOk)
                    {
                        dynData = getDynData();
                    }
                    else
                    {
                        lgError("Errore connessione mancante x getDynData");
                    }
                }
                else
                {
                    // In demo the value is the current hour and minute, so it changes, and is
                    // queued, once a minute.
                    dynData.Add("DYNDATA", String.Format("D-{0:HHmm}", DateTime.Now));
                }
                // Change detection uses only the DYNDATA entry; when it changes, every entry in
                // the dictionary is queued.
                if (lastDynData != dynData["DYNDATA"])
                {
                    lastDynData = dynData["DYNDATA"];
                    string val2save = "";
                    foreach (var item in dynData)
                    {
                        val2save = string.Format("[DYNDATA]{0}|{1}", item.Key, item.Value);
                        accodaFLog(val2save, qEncodeFLog(item.Key, item.Value));
                    }
                }
            }
        }

        /// <summary>
        /// metodo virtuale (la reale implementazione è specifica x classe IOB) eseguito in elaborazione x calcolo dati sys da inviare via queue, da inlcudere in elaborazione
        /// </summary>
        public virtual Dictionary<string, string> getSysInfo()
        {
            return new Dictionary<string, string>();
        }

        /// <summary>
        /// metodo virtuale (la reale implementazione è specifica x classe IOB) eseguito in elaborazione x calcolo dati sys da inviare via queue, da inlcudere in elaborazione
        /// </summary>
        /// <returns></returns>
        public virtual Dictionary<string, string> getDynData()
        {
            return new Dictionary<string, string>();
        }

        /// <summary>
        /// metodo eseguito in elaborazione x calcolo dati variabile Sistema WIN da inviare via queue
        /// </summary>
        private void processSysInfo()
        {
            // Same pattern as processDynData, keyed on "SYSINFO" and enabled by "enableSysInfo".
            if (baseUtils.CRB("enableSysInfo"))
            {
                Dictionary<string, string> sysInfo = new Dictionary<string, string>();
                if (!DemoIn)
                {
                    if (connectionOk)
                    {
                        sysInfo = getSysInfo();
                    }
                    else
                    {
                        lgError("Errore connessione mancante x getSysInfo");
                    }
                }
                else
                {
                    sysInfo.Add("SYSINFO", String.Format("S-{0:HHmm}", DateTime.Now));
                }
                // The indexer needs a "SYSINFO" key, so getSysInfo overrides must provide one.
                if (lastSysInfo != sysInfo["SYSINFO"])
                {
                    lastSysInfo = sysInfo["SYSINFO"];
                    string val2save = "";
                    foreach (var item in sysInfo)
                    {
                        val2save = string.Format("[SYSINFO]{0}|{1}", item.Key, item.Value);
                        accodaFLog(val2save, qEncodeFLog(item.Key, item.Value));
                    }
                }
            }
        }

        /// <summary>
        /// metodo virtuale(implementazione x classe IOB) eseguito in elaborazione x calcolo variabili OVERRIDE 
        /// </summary>
        public virtual Dictionary<string, string> getOverrides()
        {
            return new Dictionary<string, string>();
        }

        /// <summary>
        /// metodo virtuale(implementazione x classe IOB) eseguito in elaborazione x calcolo variabili ALLARME 
        /// </summary>
        public virtual Dictionary<string, string> getCncAlarms()
        {
            return new Dictionary<string, string>();
        }

        public void processCncAlarms()
        {
            // Enabled by "enableAlarms"; unlike the dyn and sys paths, an empty dictionary is
            // skipped by the Count check below.
            if (baseUtils.CRB("enableAlarms"))
            {
                Dictionary<string, string> allarmi = new Dictionary<string, string>();
                if (!DemoIn)
                {
                    if (connectionOk)
                    {
                        allarmi = getCncAlarms();
                    }
                    else
                    {
                        lgError("Errore connessione mancante x getCncAlarms");
                    }
                }
                else
                {
                    allarmi.Add("CNC_ALARM", String.Format("ALRM-{0:HHmm}", DateTime.Now));
                }
                // A non-empty dictionary must contain "CNC_ALARM"; a change in that entry queues
                // all entries.
                if (allarmi.Count > 0 && lastAlarm != allarmi["CNC_ALARM"])
                {
                    lastAlarm = allarmi["CNC_ALARM"];
                    string val2save = "";
                    foreach (var item in allarmi)
                    {
                        val2save = string.Format("[CNC_ALARM]{0}|{1}", item.Key, item.Value);
                        accodaFLog(val2save, qEncodeFLog(item.Key, item.Value));
                    }
                }
            }
        }

        /// <summary>
        /// metodo eseguito in elaborazione x calcolo variabili OVERRIDE 
        /// </summary>
        public virtual void processOverride()
        {
            // Enabled by "enableOverrides"; queuing requires both "FEED_OVER" and "RAPID_OVER",
            // and a change in either one queues every entry.
            if (baseUtils.CRB("enableOverrides"))
            {
                Dictionary<string, string> overrides = new Dictionary<string, string>();
                if (!DemoIn)
                {
                    if (connectionOk)
                    {
                        overrides = getOverrides();
                    }
                    else
                    {
                        lgError("Errore connessione mancante x getOverrides");
                    }
                }
                else
                {
                    overrides.Add("FEED_OVER", String.Format("D-{0:HHmm}", DateTime.Now));
                    overrides.Add("RAPID_OVER", String.Format("D-{0:HHmm}", DateTime.Now));
                }
                // Nothing is queued while disconnected; DemoIn counts as connected through
                // connectionOk.
                if (connectionOk)
                {
                    if (lastOverrideFS != overrides["FEED_OVER"] || lastOverrideRapid != overrides["RAPID_OVER"])
                    {
                        lastOverrideFS = overrides["FEED_OVER"];
                        lastOverrideRapid = overrides["RAPID_OVER"];
                        string val2save = "";
                        foreach (var item in overrides)
                        {
                            val2save = string.Format("[OVERRIDES]{0}|{1}", item.Key, item.Value);
                            accodaFLog(val2save, qEncodeFLog(item.Key, item.Value));
                        }
                    }
                }
            }
        }

        /// <summary>
        /// La reale implementazione è specifica x classe (nuova x IOB-WIN)
        /// </summary>
        /// <returns></returns>
        public virtual string getPrgName()
        {
            return "";
        }

        /// <summary>
        /// La reale implementazione è specifica x classe (nuova x IOB-WIN)
        /// </summary>
        /// <param name="tipo"></param>
        public virtual void saveMemDump(dumpType tipo)
        {

        }

        /// <summary>
        /// Processa Nome Programma (necessario x tutti tipi IOB)
        /// </summary>
        private void processProgram()
        {
            // Reads the program name only when enablePrgName is set.
            string currVal = "";
            if (enablePrgName)
            {
                if (!DemoIn)
                {
                    if (connectionOk)
                    {
                        currVal = getPrgName();
                    }
                    else
                    {
                        lgError("Errore connessione mancante x getPrgName");
                    }
                }
                else
                {
                    // The demo value embeds the current time to the second, so it changes, and is
                    // queued, every second.
                    currVal = string.Format("{0:HHmmss}|O{0:HHmmss}", DateTime.Now);
                }
            }
            else
            {
                currVal = this.lastPrgName;
            }
            // An unconnected read leaves currVal empty, so a non-empty previous name is followed
            // by a PROG entry with an empty value.
            if (lastPrgName != currVal)
            {
                lastPrgName = currVal;
                string val2save = string.Format("[PROG]{0}", currVal);
                accodaFLog(val2save, qEncodeFLog("PROG", currVal));
            }
        }

        /// <summary>
        /// Qeueue encoder IN-WEB
        /// </summary>
        protected string qEncodeIN
        {
            get
            {
                string answ = "";
                try
                {
                    // Produces "timestamp#XX#counter": B_output 0x05 with counter 12 gives
                    // "<time>#05#12". Each read builds a fresh timestamp, so the logged copy in
                    // accodaSigIN can differ from the queued one.
                    answ = string.Format("{0:yyyyMMddHHmmssfff}#{1:X2}#{2}", DateTime.Now, B_output, counterSigIN);
                }
                catch
                {
                }
                return answ;
            }
        }
        /// <summary>
        /// The counter embedded here is counterFLog before accodaFLog increments it, because
        /// callers encode the entry as an argument to that call.
        /// </summary>
        public string qEncodeFLog(string flusso, string valore)
        {
            string answ = "";
            try
            {
                // FLog entry layout is timestamp#flow#value#counter; urlFLog takes the first two
                // fields, the counter last and the value, which may hold '#' itself, in between.
                answ = string.Format("{0:yyyyMMddHHmmssfff}#{1}#{2}#{3}", DateTime.Now, flusso, valore, counterFLog);
            }
            catch
            {
            }
            return answ;
        }

        /// <summary>
        /// Encode/decode accodamento dati per chiamate...
        /// </summary>
        /// <param name="queueVal"></param>
        protected string[] qDecodeIN(string queueVal)
        {
            // A plain split on '#'; urlInput relies on exactly three parts, and urlFLog on at
            // least four.
            return queueVal.Split('#');
        }
        /// <summary>
        /// accoda dati x invio su web
        /// </summary>
        public void accodaSigIN()
        {
            //aggiorno display data...
            displayInData();
            // The monitor line is written before the counter increments, so it shows the same
            // counter value that qEncodeIN embeds.
            QueueIN.Enqueue(qEncodeIN);
            lgInfo(string.Format("[QUEUE-IN] {0}", qEncodeIN));
            // nReadFilt wraps to 0 just before Int32.MaxValue; counterSigIN wraps after 9999,
            // keeping four digits.
            nReadFilt++;
            //riporto a zero i valori visto che sono a 32bit...
            if (nReadFilt > Int32.MaxValue - 1)
                nReadFilt = 0;
            counterSigIN++;
            if (counterSigIN > 9999)
                counterSigIN = 0;

        }
        /// <summary>
        /// accoda dati x invio su web
        /// </summary>
        public void accodaFLog(string val, string encodedVal)
        {
            //aggiorno display data...
            displayOtherData(val);
            // Queued as given; the display receives the readable form val, while the queue holds
            // the encoded entry.
            QueueFLog.Enqueue(encodedVal);
            lgInfo(string.Format("[QUEUE-FLOG] {0}", encodedVal));
            counterFLog++;
            if (counterFLog > 9999)
                counterFLog = 0;
        }
        /// <summary>
        /// Invia effettivamente dati verso moonpro...
        /// </summary>
        public void sendToMoonPro(urlType tipoUrl, string queueVal)
        {
            // Only FLUXLOG and SIGN_IN build a real URL; every other type leaves lastUrl empty.
            switch (tipoUrl)
            {
                case urlType.FLUXLOG:
                    lastUrl = urlFLog(queueVal);
                    break;
                case urlType.SIGN_IN:
                    lastUrl = urlInput(queueVal);
                    break;
                case urlType.MP_IP:
                    lastUrl = "";
                    break;
                case urlType.MP_URL:
                    lastUrl = "";
                    break;
                default:
                    lastUrl = "";
                    break;
            }
            // Outside DemoOut, the output light turns green only on an exact "OK" answer and red
            // on any other answer; exceptions from callUrl propagate to the caller.
            if (!DemoOut)
            {
                //mando chiamata...
                string answ = callUrl(lastUrl);
                lgInfo(string.Format("[SEND] {0} -> {1}", queueVal, answ));
                if (answ == "OK")
                {
                    parentForm.sOUT = Semaforo.VERDE;
                }
                else
                {
                    parentForm.sOUT = Semaforo.ROSSO;
                }
            }
            else
            {
                // DemoOut makes no network call and reports success.
                parentForm.sOUT = Semaforo.VERDE;
                lgInfo(string.Format("{0} -> [SIM]", queueVal));
            }
            nSendOut++;
            //aggiorno display data...
            displayOutData();
            // Every send, real or simulated, resets the watchdog timer used in svuotaCodaSignIN.
            lastWatchDog = DateTime.Now;
        }

        /// <summary>
        /// Mostra console debug 
        /// </summary>
        private void displayRawData()
        {
            // The raw input is shown in hex and also queued for the debug console.
            string monRec = string.Format("{0:X}", B_input);
            accodaRawData(monRec);
            QueueDebug.Enqueue(B_input);
        }

        public void displayInData()
        {
            // Shows the four-digit signal counter next to B_output as converted by
            // baseUtils.IntToBinStr with 8.
            string monRec = string.Format("{0:0000}|{1}", counterSigIN, baseUtils.IntToBinStr(B_output, 8));
            accodaSignaInlData(monRec);
        }

        public void displayOutData()
        {
            accodaUrlData(lastUrl);
        }
        public void displayOtherData(string newData)
        {
            accodaOtherData(newData);
        }

        /// <summary>
        /// Accoda nuovo dato x monitor RAWDATA
        /// </summary>
        /// <param name="newLine"></param>
        public void accodaRawData(string newLine)
        {
            // Each monitor keeps the newest line on top; limitLine2show trims the oldest.
            parentForm.dataMonitor_0 = limitLine2show(string.Format("{0}{1}{2}", newLine, Environment.NewLine, parentForm.dataMonitor_0));
        }
        /// <summary>
        /// Accoda nuovo dato x monitor SIGNAL-IN
        /// </summary>
        /// <param name="newLine"></param>
        public void accodaSignaInlData(string newLine)
        {
            parentForm.dataMonitor_1 = limitLine2show(string.Format("{0}{1}{2}", newLine, Environment.NewLine, parentForm.dataMonitor_1));
        }
        /// <summary>
        /// Accoda nuovo dato x monitor SIGNAL-OUT
        /// </summary>
        /// <param name="newLine"></param>
        public void accodaUrlData(string newLine)
        {
            parentForm.dataMonitor_2 = limitLine2show(string.Format("{0}{1}{2}", newLine, Environment.NewLine, parentForm.dataMonitor_2));
        }
        /// <summary>
        /// Accoda nuovo dato x monitor OTHERS
        /// </summary>
        /// <param name="newLine"></param>
        public void accodaOtherData(string newLine)
        {
            parentForm.dataMonitor_3 = limitLine2show(string.Format("{0}{1}{2}", newLine, Environment.NewLine, parentForm.dataMonitor_3));
        }
        /// <summary>
        /// delimita numero righe con troppi LF
        /// </summary>
        /// <param name="newString"></param>
        /// <returns></returns>
        private string limitLine2show(string newString)
        {
            // Splitting on '\n' counts lines; when the count exceeds nLine2show, the text after
            // the last NewLine is dropped. With a limit of 3 on Windows, adding "c" to
            // "b\r\na\r\n" gives four pieces and trims to "c\r\nb\r\na", and later additions stay
            // at three lines.
            if (newString.Split('\n').Length > parentForm.nLine2show)
            {
                //rimuovo ultima linea!
                int lastLF = newString.LastIndexOf(Environment.NewLine);
                newString = newString.Substring(0, lastLF);
            }
            return newString;
        }

        #endregion Varie Per I/0 DATI condivisi x tutti i tipi di comunicazioni
    }
}
