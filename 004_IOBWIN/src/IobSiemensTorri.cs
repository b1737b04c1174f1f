using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.NetworkInformation;
using System.Windows;
using IOB_UT;
using S7.Net;
using S7.Net.Types;

namespace IOB_WIN
{
  public class IobSiemensTorri : IobGeneric
  {
    #region gestione lettura Siemens

    public IOB_UT.otherData[] memMapR;
    public IOB_UT.otherData[] memMapW;
    public int numByte;
    protected S7.Net.Plc currPLC;

    protected connParamS7Torri parametri;
    protected IobConfiguration _IOBConf;

    /// <summary>
    /// Lettura buffer di byte da indirizzo
    /// </summary>
    /// <param name="Value"></param>
    /// <returns></returns>
    public bool S7ReadBB(ref byte[] Value)
    {
      bool answ = false;

      sw.Restart();
            // imposto flag x txt verbose
      parentForm.commPlcActive = true;
      // testo connessione
      if (testCncConn())
      {
        memAreaSiemens myMem = new memAreaSiemens(parametri.memAddrRead);
        int vLen = parametri.memSizeRead;
        // One read of memSizeRead bytes from the data block and offset parsed out of ADDR_READ.
        byte[] buffR = currPLC.ReadBytes(DataType.DataBlock, myMem.DbNum, myMem.indiceMem, vLen);
        // The caller's buffer is replaced only if the sizes match. On a mismatch, Value keeps its
        // old content and only an error is logged.
        if (buffR.Length == Value.Length)
        {
          Value = buffR;
        }
        else
        {
          lgError(string.Format("Mismatch dimensione array memoria: passato array di {0} byte, letti da S7 {1} byte", Value.Length, buffR.Length));
        }
        string str = string.Format("READ BLOCK MEM BYTE: {0} --> {1} byte", parametri.memAddrRead, vLen);
                if (this.verboseLog)
                {
                  lgInfo(str);
                }
                string memMap = "";
                memMap = string.Format("Contenuto area memoria aquisita{0}", Environment.NewLine);
                string bitCell = "";
                for (int i = 0; i < buffR.Length; i++)
                {
                  bitCell = Convert.ToString(buffR[i], 2).PadLeft(8, '0');
                  memMap += string.Format("B{0:000}: {1} | {2}{3}", i, bitCell, buffR[i], Environment.NewLine);
                }
                if (verboseLog)
                {
                  lgInfo(memMap);
                }
              }
              else
              {
                connectionOk = false;
              }
      parentForm.commPlcActive = false;
      sw.Stop();
      if (baseUtils.CRB("recTime")) TimingData.addResult(currIobConf.codIOB, string.Format("{0}|{1}", parametri.memAddrRead, numByte), sw.ElapsedTicks);
      // answ is never set to true, so callers cannot use the return value to tell a good read from
      // a failed one.
      return answ;
    }

    /// <summary>
    /// Scrittura su memoria PLC (non implementata)
    /// </summary>
    /// <param name="Value"></param>
    /// <returns></returns>
    public bool S7WriteBB(ref byte[] Value)
    {
      bool answ = false;

      return answ;
    }
    #endregion

    protected int maxStrChar = 20;
    private bool needRefresh = true;

    protected System.Diagnostics.Stopwatch sw = new System.Diagnostics.Stopwatch();
    /// <summary>
    /// CTR std: parametri di default inizializzazione
    /// </summary>
    /// <param name="caller"></param>
    /// <param name="IOBConf"></param>
    public IobSiemensTorri(AdapterForm caller, IobConfiguration IOBConf)
            : base(caller, IOBConf)
    {
      pzCountDelay = IOB_UT.baseUtils.CRI("pzCountDelay");
      lastPzCountSend = DateTime.Now;
      lastWarnODL = DateTime.Now;
      _IOBConf = IOBConf;
      parametri = new connParamS7Torri();
      parametri.ipAdrr = "127.0.0.1";
      parametri.tipoCpu = CpuType.S7200;
      parametri.slot = 0;
      parametri.rack = 0;
      parametri.pingMsTimeout = IOBConf.pingMsTimeout;
      // memoria di default
      parametri.memAddrRead = "DB700.DBB0";
      parametri.memAddrWrite = "DB701.DBB0";
      parametri.memSizeRead = 0;
      parametri.memSizeWrite = 0;
      // aggiorno parametri in base a quelli attuali
      setParamPlc();
    }

    /// <summary>
    /// Testa x verificare che connessione effettiva al CNC sia disponibile...
    /// </summary>
    /// <returns></returns>
    private bool testCncConn()
    {
      bool answ = false;

      // carico PING
      IPStatus esitoPing = testPing();
      if (esitoPing != IPStatus.Success)
      {
        // errore in ping --> scrivo log errore x ciascuna condizione diversa da SUCCESS
        lgError(string.Format("Errore in testCncConn: reply Status per {0}: {1}", parametri.ipAdrr, esitoPing));
      }
      else
      {
        // Se disconnesso --> provo connettendomi...
        if (!currPLC.IsConnected)
        {
          // Open is attempted before the availability check, so one call both reconnects and
          // checks the state.
          currPLC.Open();
        }
        // testo se disponibile
        if (!currPLC.IsAvailable)
        {
          lgError(string.Format("PLC Siemens NON disponibile:{0} | {1}", currPLC.LastErrorCode, currPLC.LastErrorString));
          // The last error is cleared after logging, so the next failure is not reported with
          // stale codes.
          currPLC.ClearLastError();
        }
        else
        {
          if (!currPLC.IsConnected)
          {
            lgError(string.Format("PLC Siemens NON connesso:{0} | {1}", currPLC.LastErrorCode, currPLC.LastErrorString));
            currPLC.ClearLastError();
            parentForm.updateComStats("NO connection");
          }
          else
          {
            parentForm.updateComStats("Connection OK");
            answ = true;
          }
        }
      }
      return answ;
    }

    private IPStatus testPing()
    {
      Ping pingSender = new Ping();
      // The address may be an IP address or a host name.
      int pingTimeout = parametri.pingMsTimeout;
      PingReply reply = pingSender.Send(parametri.ipAdrr, pingTimeout);
      return reply.Status;
    }

    /// <summary>
    /// Effettua setup parametri iniziali comunicazione
    /// </summary>
    private void setParamPlc()
    {
      // imposto flag x txt verbose
      parentForm.commPlcActive = true;
      lgInfo("Start init Adapter SIEMENS TORRI all'IP {0} | CPU: {1} | R/S: {2}/{3} | --> IOB {4}", _IOBConf.cncIpAddr, _IOBConf.cpuType, _IOBConf.rack, _IOBConf.slot, _IOBConf.codIOB);
      // valorizzo parametri dalla configurazione SW del CNC (file ini)...
      if (needRefresh)
      {
        lgInfo("Refreshing connection...");
        try
        {
          // parametri letti da conf
          parametri.slot = _IOBConf.slot;
          parametri.rack = _IOBConf.rack;
          // cpuType must match a CpuType member name exactly. Otherwise Enum.Parse throws, and the
          // remaining ini values in this try are skipped, so RawInput keeps whatever it held
          // before.
          parametri.tipoCpu = (CpuType)Enum.Parse(typeof(CpuType), _IOBConf.cpuType);
          parametri.ipAdrr = _IOBConf.cncIpAddr;
          // parametri da file
          IOB_UT.IniFile ini = new IOB_UT.IniFile(_IOBConf.iniFileName);
          parametri.memAddrRead = ini.ReadString("MEMORY", "ADDR_READ", "");
          parametri.memAddrWrite = ini.ReadString("MEMORY", "ADDR_WRITE", "");
          parametri.memSizeRead = ini.ReadInteger("MEMORY", "SIZE_READ", 0);
          parametri.memSizeWrite = ini.ReadInteger("MEMORY", "SIZE_WRITE", 0);

          // The buffers are sized from the ini. A SIZE_READ of 0 gives empty buffers, and the
          // fixed offsets used in getOverrides then fail.
          RawInput = new byte[parametri.memSizeRead];
          RawOutput = new byte[parametri.memSizeWrite];
          lgInfo(string.Format("Parametri memoria: memAddrRead: {0} | memAddrWrite: {1} | memSizeRead: {2} | memSizeWrite: {3}", parametri.memAddrRead, parametri.memAddrWrite, parametri.memSizeRead, parametri.memSizeWrite));
        }
        catch (Exception exc)
        {
          lgError(exc, "Errore in parse parametri da IOBConf");
        }
        // creo oggetto PLC anche senza risposta al ping, la connessione verrà tentata in seguito
        try
        {
          currPLC = new S7.Net.Plc(parametri.tipoCpu, parametri.ipAdrr, parametri.rack, parametri.slot);
        }
        catch (Exception exc)
        {
          lgError(exc, "Errore in creazione PLC S7+");
        }
        // provo a verificare stato connessione
        if (testPing() == IPStatus.Success)
        {
          try
          {
            // The Plc object is created again when the ping succeeds. If the ping fails,
            // needRefresh stays true and the connection is attempted later by tryConnect.
            currPLC = new S7.Net.Plc(parametri.tipoCpu, parametri.ipAdrr, parametri.rack, parametri.slot);
            if (baseUtils.CRB("verbose")) lgInfo("SIEMENS-TORRI: tryDisconnect");
            tryDisconnect();
            lgInfo("SIEMENS-TORRI: tryConnect");
            tryConnect();
            lgInfo("End init Adapter SIEMENS-TORRI");
            if (baseUtils.CRB("verbose")) lgInfo("S7+ CONNESSIONE AVVENUTA");
          }
          catch (Exception exc)
          {
            lgError(exc, "Errore in INIT PLC S7+");
          }
          needRefresh = false;
        }
        // imposto flag x txt verbose
        parentForm.commPlcActive = false;
        // Carico conf mappa in memoria
        loadMemConf();

        #region gestione contapezzi

        if (baseUtils.CRB("enableContapezzi"))
        {
          lgInfo("TORRI-SIEMENS: inizio gestione contapezzi");
          try
          {
            // If optPar has entries but no PZCOUNT_MODE key, the indexer throws. The catch below
            // logs the exception, and contapezzi is not reset.
            if (currIobConf.optPar.Count > 0 && currIobConf.optPar["PZCOUNT_MODE"] != "")
            {
              if (currIobConf.optPar["PZCOUNT_MODE"].StartsWith("STD"))
              {
                // reimposto il contapezzi
                pzCntReload();
                sendM2IOB();
                // memorizzo valore x "ignorare" override
                lastCountCNC = contapezzi;
              }
              else
              {
                // azzero...
                contapezzi = 0;
                lgInfo("Contapezzi STD disabilitato: modalità {0}", currIobConf.optPar["PZCOUNT_MODE"]);
              }
            }
            else
            {
              contapezzi = 0;
              lgInfo("Parametro mancante PZCOUNT_MODE");
            }
          }
          catch (Exception exc)
          {
            lgError(exc, "Errore in contapezzi TORRI-SIEMENS");
          }
        }
        #endregion

      }
    }

    /// <summary>
    /// disconnette CNC
    /// </summary>
    public override void tryDisconnect()
    {
      // Close is called only when a connection is flagged as up. Otherwise this only logs an
      // error, as it does during the first init.
      if (this.connectionOk)
      {
        string StatoConn = "";
        try
        {
          // effettuo disconnessione...
          currPLC.Close();
          connectionOk = false;
          lgInfo(StatoConn);
          lgInfo("Effettuata disconnessione adapter SIEMENS-TORRI!");
        }
        catch (Exception exc)
        {
          lgFatal(exc, "Errore nella disconnessione dall'adapter SIEMENS-TORRI");
        }
      }
      else
      {
        lgError("IMPOSSIBILE effettuare disconnessione SIEMENS-TORRI: Connessione non disponibile...");
      }
    }


    /// <summary>
    /// prova a connettersi
    /// </summary>
    public override void tryConnect()
    {
      if (!this.connectionOk)
      {
        // controllo quanto tempo è passato ...
        if (DateTime.Now.Subtract(lastPING).TotalSeconds > baseUtils.CRI("pingTestSec"))
        {
          if (verboseLog || periodicLog) lgInfo("ConnKO - tryConnect");
          lastPING = DateTime.Now;
          // TEST PING!
          if (testPing() == IPStatus.Success)
          {
            string statoConn = "";
            try
            {
              // imposto flag x txt verbose
              parentForm.commPlcActive = true;
              // effettuo connessione...
              currPLC.Open();
              // imposto flag x txt verbose
              parentForm.commPlcActive = false;
              lgInfo("szStatusConnection: " + statoConn);
              // connectionOk is set unconditionally after Open, so the else branch below cannot be
              // reached.
              connectionOk = true;
              if (connectionOk)
              {
                if (adpRunning)
                {
                  lgInfo("Inizio refresh completo stato allarmi...");
                  // The full alarm refresh runs only when the adapter is already running, so alarm
                  // states missed while disconnected are resent.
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
            catch (Exception exc)
            {
              lgFatal(string.Format("Errore nella connessione all'adapter SIEMENS-TORRI: {0}{1}{2}", statoConn, Environment.NewLine, exc));
              connectionOk = false;
              lgInfo(string.Format("Eccezione in TryConnect, Adapter SIEMENS-TORRI NON running, pausa di {0} msec prima di ulteriori tentativi di riconnessione", baseUtils.CRI("waitRecMSec")));
            }
          }
          else
          {
            this.connectionOk = false;
            if (verboseLog || periodicLog)
            {
              lgInfo(string.Format("Attenzione: SIEMENS-TORRI controllo PING fallito per IP {0}", currIobConf.cncIpAddr));
            }
          }
        }
      }
      // Whenever there is no connection, the inputs are reset, so stale signals are not reported
      // while the controller is unreachable.
      if (!this.connectionOk)
      {
        // carico azzeramento memoria
        processMemoryDiscon();
      }
    }

    #region gestione dati ingresso (leggi INPUT)

    /// <summary>
    /// Effettua caricamento Dati da file per configurazione IO
    /// </summary>
    private void loadMemConf()
    {
      // carico file CONF map R
      loadConfFile(ref memMapR, filePath("MMapR"), 1, ref numByte);
      // rifaccio per mappa W
      loadConfFile(ref memMapW, filePath("MMapW"), 1, ref numByte);
    }

    /// <summary>
    /// Restituisce path per chiave richiesta
    /// </summary>
    /// <param name="keyFile"></param>
    /// <returns></returns>
    protected string filePath(string keyFile)
    {
      string answ = "";
      try
      {
        answ = string.Format("{0}\\{1}", utils.confDir, baseUtils.CRS(keyFile));
      }
      catch (Exception exc)
      {
        lgError(exc, "Eccezione in recupero filePath");
      }
      return answ;
    }

    #endregion

    #region funzioni STD x overrides

    /// <summary>
    /// CTR x estrazione contenuto contapezzi dalla memoria PLC
    /// </summary>
    /// Il countpezzi nei SIEMENS-TORRI si trova a DWord alla posizione di memoria data da
    /// PZCOUNT_MODE=STD.DB30.28
    public override void processContapezzi()
    {
      if (baseUtils.CRB("enableContapezzi"))
      {
        try
        {
          if (currIobConf.optPar.Count > 0 && currIobConf.optPar.ContainsKey("PZCOUNT_MODE") && currIobConf.optPar["PZCOUNT_MODE"] != "")
          {
            string locStr = currIobConf.optPar["PZCOUNT_MODE"];
            if (locStr.StartsWith("STD"))
            {
              // rimuovo indicazione "STD"
              locStr = locStr.Replace("STD.", "");
              // controllo inizio con indice INT (locazione contatore pezzi)...
              object myValue = new object();
              if (locStr.StartsWith("DB"))
              {
                memAreaSiemens myMem = new memAreaSiemens(locStr);
                if (baseUtils.CRB("verbose"))
                {
                  lgInfo("[0] area memoria: {1}.{2}.{3}", locStr, myMem.DbNum, myMem.indiceMem, myMem.tipoMem);
                }

                // estraggo dalla memoria PLC...
                switch (myMem.tipoMem)
                {
                  case "B":
                    // Offsets index RawInput, the block read from ADDR_READ, and not the DB number
                    // written in PZCOUNT_MODE. For the count to be correct, the counter has to lie
                    // inside that block.
                    myValue = RawInput[myMem.indiceMem];
                    break;

                  case "W":
                    myValue = Word.FromByteArray(RawInput.Skip(myMem.indiceMem).Take(2).ToArray());
                    break;

                  case "DW":
                    myValue = DWord.FromByteArray(RawInput.Skip(myMem.indiceMem).Take(4).ToArray());
                    if (baseUtils.CRB("verbose"))
                    {
                      lgInfo("[2] outputVal contapezzi: {0}", myValue);
                    }
                    break;

                  default:
                    break;
                }

                // memorizzo valore letto
                Int32.TryParse(myValue.ToString(), out lastCountCNC);
                if (baseUtils.CRB("verbose"))
                {
                  lgInfo("[3] lastCountCNC contapezzi: {0}", lastCountCNC);
                }
              }
              stopwatch.Stop();
            }
          }
        }
        catch (Exception exc)
        {
          lgError(exc, "Errore in contapezzi SIEMENS-TORRI");
        }
      }
    }

    /// <summary>
    /// Restituisce override
    /// </summary>
    /// <returns></returns>
    public override Dictionary<string, string> getOverrides()
    {
      // recupero overrides (e tutti i parametri dal file di memory map inviato dal CNC) 
      // x valorizzare le variabili gestite nella tabella di stato
      Dictionary<string, string> answ = new Dictionary<string, string>();

      uint myVal = 0;

      // The fixed offsets assume the read block covers at least bytes 0..31: feed override at 19,
      // rapid override at 20, mode bitmap at 21, and two 4-byte spindle speeds at 24 and 28. With
      // a smaller SIZE_READ, these indexes throw.
      answ.Add("FEED_OVER", RawInput[19].ToString());
      answ.Add("RAPID_OVER", RawInput[20].ToString());
      answ.Add("CURR_MODE", decodeCurrMode(RawInput[21]));

      // DWord.FromByteArray decodes the 4 bytes as an unsigned big-endian value, the S7 byte
      // order.
      myVal = S7.Net.Types.DWord.FromByteArray(RawInput.Skip(24).Take(4).ToArray());
      answ.Add("RPM_01", myVal.ToString());
      myVal = S7.Net.Types.DWord.FromByteArray(RawInput.Skip(28).Take(4).ToArray());
      answ.Add("RPM_02", myVal.ToString());

      return answ;
    }

    /// <summary>
    /// Lettura semafori da memoria PLC
    /// </summary>
    public override void readSemafori()
    {
      base.readSemafori();
      if (verboseLog)
      {
        lgInfo("inizio read semafori");
      }
      parentForm.sIN = default(IOB_UT.Semaforo);
      // leggo blocco memoria e lo copio nel buffer di input
      byte[] buffIn = new byte[parametri.memSizeRead];
      S7ReadBB(ref buffIn);
      Buffer.BlockCopy(buffIn, 0, RawInput, 0, parametri.memSizeRead);
      if (verboseLog)
      {
        lgInfo(string.Format("RawInput[0]: {0}", baseUtils.binaryForm(RawInput[0])));
      }
      // The decode runs after the copy into RawInput, because decodeToBaseBitmap reads byte 0 from
      // it.
      decodeToBaseBitmap();
      decodeOtherData();
    }

    /// <summary>
    /// Decodifica modo corrente da byte secondo info del CNC SIEMENS-TORRI
    /// </summary>
    /// <param name="currModeBitmap">Valore letto in memoria da CNC</param>
    /// <returns></returns>
    protected string decodeCurrMode(byte currModeBitmap)
    {
      string answ = "";
      if (verboseLog)
      {
        lgInfo("CURR_MODE raw data: {0}", baseUtils.binaryForm(currModeBitmap));
      }
      // The base modes are checked in priority order, so if bit 0 is set, AUTO wins over MDI and
      // JOG. Bits 3..7 are appended as modifiers. With no base bit set, the result can begin with
      // " | ".
      if (currModeBitmap.SelectBit(0))
      {
        answ = "AUTO";
      }
      else if (currModeBitmap.SelectBit(1))
      {
        answ = "MDI";
      }
      else if (currModeBitmap.SelectBit(2))
      {
        answ = "JOG";
      }
      // test aggiuntivo...
      if (currModeBitmap.SelectBit(3)) answ += " | TEACH-IN";
      if (currModeBitmap.SelectBit(4)) answ += " | REPOS";
      if (currModeBitmap.SelectBit(5)) answ += " | REF-POINT";
      if (currModeBitmap.SelectBit(6)) answ += " | INCR-1";
      if (currModeBitmap.SelectBit(7)) answ += " | INCR-10";

      return answ;
    }

    /// <summary>
    /// Legge altri dati previsti
    /// </summary>
    private void decodeOtherData()
    {
    }

    /// <summary>
    /// Effettua decodifica e semplificazione dati in 16 bit da adottare UNIVOCAMENTE x le varie implementazioni
    /// </summary>
    private void decodeToBaseBitmap()
    {
      // annullo prima...
      B_input = 0;
      // combino bit x formare BASE MAP: PROTOCOLLO VERSIONE 2!!!
      int bitResMemPn = RawInput[ 0];
      // Clears bits 2, 5, 6 and 7 of byte 0 before it becomes B_input, so only bits 0, 1, 3 and 4
      // pass through. Example: 0xFF gives 0x1B (27). Bit 2 has to be cleared here because the
      // piece-count pulse further down reuses that bit.
      bitResMemPn &= ~4;     // tolgo bit 3 (4 bit ovvero bit indice 2 --> 2^2 = 4) --> OK
      bitResMemPn &= ~32;  // tolgo BIT attesa parametro calibrazione 32 (2^5= 32) --> OK
      bitResMemPn &= ~64;  // tolgo BIT attesa parametro centesimo  64 (2^6= 64)
      bitResMemPn &= ~128;  // tolgo BIT attesa parametro decimale  128 (2^7= 128)
      B_input = bitResMemPn;

      string vrCodOdl = "";
      try
      {
        vrCodOdl = baseUtils.callUrl(urlGetCurrODL);
        lgInfo(string.Format("Lettura ODL, {0} --> {1}", currIdxODL,  vrCodOdl));
        // If the reply is not an integer, TryParse sets currIdxODL to 0. The log line above still
        // shows the previous index.
        Int32.TryParse(vrCodOdl, out currIdxODL);
      }
      catch (Exception exc)
      {
        // Errors from the work-order URL are logged at most once every 15 seconds, so a server
        // that stays down does not flood the log on every read cycle.
        if (System.DateTime.Now.Subtract(lastWarnODL).TotalSeconds > 15)
        {
          lgError(exc, "Errore in fase di chiamata URL x ODL corrente | URL chiamato: {0}", urlGetCurrODL);
          lastWarnODL = System.DateTime.Now;
        }
      }
      // A null, empty or "0" order from the URL call means there is no active work order, and the
      // counter is not advanced. The warning below is rate-limited by the same pzCountDelay window
      // as the sends.
      if (vrCodOdl != null && vrCodOdl != "" && vrCodOdl != "0")
      {
        // se LASTCOUNT != da contapezzi incremento e aggiungo "pulse" --> leggo codODL e se trovato spedisco...
        // filtrato granularita'...
        if (System.DateTime.Now >= lastPzCountSend.AddMilliseconds(pzCountDelay))
        {
          // correzione contapezzi continuo...
          if (lastCountCNC > contapezzi)
          {
            contapezzi++;
            // Adding 4 sets bit 2. It cannot carry into another bit, because bit 2 was cleared a
            // few lines up. Each pass of the delay window raises contapezzi by at most one, so a
            // jump of several pieces on the controller is reported as one pulse per window until
            // the two counters match.
            B_input += 4;
          }
          lgInfo(string.Format("Contapezzi SIEMENST-TORRI: {0} | Contapezzi interno {1}", lastCountCNC, contapezzi));
          string errCont = baseUtils.callUrl(urlSetPzCount + contapezzi.ToString());
          if (errCont != "OK")
          {
            lgInfo(string.Format("Errore salvataggio Contapezzi SIEMENST-TORRI: {0} | Contapezzi interno {1} | Errore salvataggio: {2}", lastCountCNC, contapezzi, errCont));
          }
          lastPzCountSend = System.DateTime.Now;
        }
      }
      else
      {
        if (System.DateTime.Now >= lastPzCountSend.AddMilliseconds(pzCountDelay))
        {
          lgInfo(string.Format("Attenzione: mancanza ODL non procedo con gestione contapezzi. Contapezzi SIEMENST-TORRI: {0} | Contapezzi interno {1}", lastCountCNC, contapezzi));
          lastPzCountSend = System.DateTime.Now;
        }
      }

      if (verboseLog)
      {
        lgInfo(string.Format("Trasformazione B_input: {0}", B_input));
      }
    }
    public override string getPrgName()
    {
      return "";
    }

    public override Dictionary<string, string> getSysInfo()
    {
      return new Dictionary<string, string>();
    }

    public override void processMode()
    {
      baseUtils.CRB("enableMode");
    }

    public override Dictionary<string, string> getDynData()
    {
      return new Dictionary<string, string>();
    }

    #endregion

    #region funzioni memDump

    public override void saveMemDump(dumpType tipo)
    {
    }

    /// <summary>
    /// Effettua dump area memoria come da parametri immessi
    /// </summary>
    /// <param name="memIndex"></param>
    /// <param name="memSyzeByte"></param>
    /// <returns></returns>
    private void dump_MemAreaD(int memIndex, int memSyzeByte)
    {
      // imposto byte array
      byte[] areaD = new byte[memSyzeByte];

      stopwatch.Restart();
      if (verboseLog) lgInfo("START MemDump AreaD");
    }
    
    /// <summary>
    /// sovraccarico x originale D
    /// </summary>
    /// <returns></returns>
    private void dump_MemAreaD()
    {
      // imposto byte array
      byte[] areaD = new byte[9999];

      stopwatch.Restart();
      if (verboseLog) lgInfo("START MemDump AreaD");
    }

    private void dump_MemAreaY()
    {
      // imposto byte array
      byte[] areaY = new byte[10];

      stopwatch.Restart();
      if (verboseLog) lgInfo("START MemDump AreaY");
    }

    #endregion

  }
}
