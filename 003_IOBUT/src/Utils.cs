/*
 * Provides the shared helpers and data types used across IOB_UT. Flag enums name single bits of 8-
 * or 32-bit status words, and baseUtils tests those bits with its IsSetAll/IsSetAny pairs.
 * baseUtils also reads typed settings from the application config, falling back to a default
 * instead of throwing; it also stores string dictionaries in binary or key:value text files and
 * queries the network (ping, first IPv4 and MAC address, HTTP GET). sampleVect keeps a time window
 * of integer samples, sized by the countWindSize setting, and reports their median, while
 * TimingData accumulates call counts and durations in TimeRec entries. BinaryFormatter is the
 * custom formatter that binaryForm passes to string.Format to print integers as space-separated
 * binary, octal or hex bytes.
 */
using NLog;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Numerics;

namespace IOB_UT
{
    #region GLOBAL ENUMERATOR DEFINITIONS

    /// <summary>
    /// Each member is one bit of a 32-bit int, so members can be combined with | and tested with
    /// baseUtils.IsSetAll or IsSetAny; NONE is the empty set.
    /// </summary>
    [Flags]
    public enum Strobe
    {
        NONE = 0,
        M_CODE = 1 << 0, //0 =1, 2^0
        S_CODE = 1 << 1, //1 =2, 2^1
        T_CODE = 1 << 2, //2 =4, 2^2
        PZ_OK = 1 << 3,
        PZ_KO = 1 << 4,
        FEED_SPEED = 1 << 5,
        POS_ACT = 1 << 6,
        SP07 = 1 << 7, //7 =128, 2^7
        SP08 = 1 << 8, //8 =256
        SP09 = 1 << 9,
        SP10 = 1 << 10,
        SP11 = 1 << 11,
        SP12 = 1 << 12,
        SP13 = 1 << 13,
        SP14 = 1 << 14,
        SP15 = 1 << 15,
        SP16 = 1 << 16,
        SP17 = 1 << 17,
        SP18 = 1 << 18,
        SP19 = 1 << 19,
        SP20 = 1 << 20,
        SP21 = 1 << 21,
        SP22 = 1 << 22,
        SP23 = 1 << 23,
        SP24 = 1 << 24,
        SP25 = 1 << 25,
        SP26 = 1 << 26,
        SP27 = 1 << 27,
        SP28 = 1 << 28,
        SP29 = 1 << 29,
        SP30 = 1 << 30,
        /// <summary>
        /// 1 &lt;&lt; 31 lands on the sign bit, so this member equals int.MinValue and any combined
        /// value containing it is negative.
        /// </summary>
        SP31 = 1 << 31
    }

    /// <summary>
    /// Eight single-bit members covering one byte, from B0 = 1 up to B7 = 128.
    /// </summary>
    [Flags]
    public enum StFlag8
    {
        NONE = 0,
        B0 = 1 << 0,
        B1 = 1 << 1,
        B2 = 1 << 2,
        B3 = 1 << 3,
        B4 = 1 << 4,
        B5 = 1 << 5,
        B6 = 1 << 6,
        B7 = 1 << 7
    }

    /// <summary>
    /// Same bit layout as Strobe with neutral names B00 to B31; B31 is the sign bit and therefore
    /// negative.
    /// </summary>
    [Flags]
    public enum StFlag32
    {
        NONE = 0,
        B00 = 1 << 0, //0 =1, 2^0
        B01 = 1 << 1, //1 =2, 2^1
        B02 = 1 << 2, //2 =4, 2^2
        B03 = 1 << 3,
        B04 = 1 << 4,
        B05 = 1 << 5,
        B06 = 1 << 6,
        B07 = 1 << 7, //7 =128, 2^7
        B08 = 1 << 8, //8 =256
        B09 = 1 << 9,
        B10 = 1 << 10,
        B11 = 1 << 11,
        B12 = 1 << 12,
        B13 = 1 << 13,
        B14 = 1 << 14,
        B15 = 1 << 15,
        B16 = 1 << 16,
        B17 = 1 << 17,
        B18 = 1 << 18,
        B19 = 1 << 19,
        B20 = 1 << 20,
        B21 = 1 << 21,
        B22 = 1 << 22,
        B23 = 1 << 23,
        B24 = 1 << 24,
        B25 = 1 << 25,
        B26 = 1 << 26,
        B27 = 1 << 27,
        B28 = 1 << 28,
        B29 = 1 << 29,
        B30 = 1 << 30,
        B31 = 1 << 31
    }

    /// <summary>
    /// Four values 0 to 3, each with a second name; aliases share the value, so VERDE == SV, and
    /// GRIGIO, Off and N_A all equal SS and cannot be told apart after parsing or comparison.
    /// </summary>
    public enum Semaforo
    {
        SV = 0,
        SG = 1,
        SR = 2,
        SS = 3,
        VERDE = SV,
        GIALLO = SG,
        ROSSO = SR,
        GRIGIO = SS,
        Off = SS,
        N_A = SS
    }

    /// <summary>
    /// The named states sit in bits 0 to 9, ST11 to ST16 in bits 10 to 15 and AL01 to AL16 in bits
    /// 16 to 31, one bit each; test them with the StatusBitMap overloads of IsSetAll and IsSetAny.
    /// </summary>
    [Flags]
    public enum StatusBitMap
    {
        NONE = 0,
        ESTOP = 1 << 0,
        RM_AUTO = 1 << 1,
        RM_MANUAL = 1 << 2,
        RM_MDI = 1 << 3,
        RM_EDIT = 1 << 4,
        EM_RUN = 1 << 5,
        EM_READY = 1 << 6,
        EM_STOP = 1 << 7,
        EM_FEEDHOLD = 1 << 8,
        HM = 1 << 9,
        ST11 = 1 << 10,
        ST12 = 1 << 11,
        ST13 = 1 << 12,
        ST14 = 1 << 13,
        ST15 = 1 << 14,
        ST16 = 1 << 15,
        AL01 = 1 << 16,
        AL02 = 1 << 17,
        AL03 = 1 << 18,
        AL04 = 1 << 19,
        AL05 = 1 << 20,
        AL06 = 1 << 21,
        AL07 = 1 << 22,
        AL08 = 1 << 23,
        AL09 = 1 << 24,
        AL10 = 1 << 25,
        AL11 = 1 << 26,
        AL12 = 1 << 27,
        AL13 = 1 << 28,
        AL14 = 1 << 29,
        AL15 = 1 << 30,
        /// <summary>
        /// As with Strobe.SP31, this top bit makes the member, and any value containing it,
        /// negative.
        /// </summary>
        AL16 = 1 << 31
    }

    /// <summary>
    /// Values 0 to 7; UNKNOWN aliases ND (3) and OSAI_BC aliases OSAI_OPEN (5), so those names are
    /// interchangeable.
    /// </summary>
    public enum tipoAdapter
    {
        DEMO = 0,
        FANUC = 1,
        KAWASAKI = 2,
        ND = 3,
        OSAI_CNDEX = 4,
        OSAI_OPEN = 5,
        SIEMENS = 6,
        SIEMENS_TORRI = 7,
        UNKNOWN = ND,
        OSAI_BC = OSAI_OPEN
    }

    /// <summary>
    /// Numbering starts at 1, so default(CNC_STATUS_OSAI) is 0, which matches no member.
    /// </summary>
    public enum CNC_STATUS_OSAI
    {
        IDLE = 1,
        CYCLE = 2,
        HODA = 3,
        RUNH = 4,
        HRUN = 5,
        ERRO = 6,
        WAIT = 7,
        RESET = 8,
        EMERG = 9,
        INPUT = 10,
    }

    /// <summary>
    /// ND is 0, so a default or unset value reads as ND; undefined, UNDEFINED and Unknown are
    /// further names for it, and MEM is another name for MEN (3).
    /// </summary>
    public enum CNC_MODE
    {
        ND = 0,
        AUTO = 1,
        EDIT = 2,
        MEN = 3,
        MDI = 4,
        HANDLE_INC = 5,
        HOME = 6,
        JOG = 7,
        JOG_MAN = 8,
        JOG_INC = 9,
        PROFILE = 10,
        SEMI = 11,
        THND = 12,
        TJOG = 13,
        RMT = 14,
        REF = 15,
        MDL = 16,
        MDA = 17,
        DNC = 18,
        HND = 19,
        TEACH = 20,
        RAPID = 21,
        RGSTP = 22,
        REPOS = 23,
        MPG = 24,
        undefined = ND,
        UNDEFINED = ND,
        Unknown = ND,
        MEM = MEN
    }

    /// <summary>
    /// dumpCampione is an alias of SAMPLE (1).
    /// </summary>
    public enum dumpType
    {
        STARTUP = 0,
        SAMPLE = 1,
        dumpCampione = SAMPLE
    }

    /// <summary>
    /// Five levels from VHF (0) to VLF (4); BASE, RUNN, PROG and OTHER alias the first four, and
    /// VLF has no alias.
    /// </summary>
    public enum gatherCycle
    {
        VHF = 0,
        HF = 1,
        MF = 2,
        LF = 3,
        VLF = 4,
        BASE = VHF,
        RUNN = HF,
        PROG = MF,
        OTHER = LF
    }

    /// <summary>
    /// FLUXLOG and SIGN_IN alias FLog (0) and SignIN (1).
    /// </summary>
    public enum urlType
    {
        FLog = 0,
        SignIN = 1,
        MP_IP = 2,
        MP_URL = 3,
        FLUXLOG = FLog,
        SIGN_IN = SignIN
    }

    #endregion GLOBAL ENUMERATOR DEFINITIONS

    #region STRUCTURES REDEFINITION

    /// <summary>
    /// Being a value type, assignment copies every field, but PathPosAct is a reference to a
    /// position object, so copies share it; it is null until assigned.
    /// </summary>
    public struct PathData
    {
        public int PathSel;
        public string PathType;
        public string RunMode;
        public string ExeMode;
        public int pzTot;//NC_QPRG,//qta particolari prodotti da CN: inc(+) se OK, dec(-) se KO
        public string ProgramName;
        public string ProgrRow;
        public string PartId;
        public string ActiveAxes;
        public string CodG_Act;
        public string SubMode;
        public int PathFeedrate;
        public int PathFeedrateOver;
        public int PathRapidOver;
        public int PathJogOver;
        public int PathSpindleOver_01;
        public int PathSpindleOver_02;
        public int PathSpindleOver_03;
        public int PathSpindleOver_04;
        public position PathPosAct;
    }

    public struct UnOpData
    {
        public int UnOpSel;
        public int UnOpToolId;
        public int UnOpNumCU;
        public string UnOpStatus;
        public int UnOpVitaRes;
        public int UnOpSpeed;
        public int UnOpLoad;
        public int UnOpAccTime;
    }

    public struct AxisData
    {
        public int AxisSel;
        public string AxisMainProc;
        public bool AxisIsMaster;
        public string AxisMastId;
        public string AxisType;
        public string AxisDir;
        public int AxisLoad;
        public int AxisPosAct;
        public int AxisPosTgt;
        public int AxisFeedAct;
        public int AxisFeedOver;
        public string AxisAccel;
        public string AxisAccTime;
        public string AxisBattery;
        public string DistDone;
        public string InvDDone;
    }

    public struct prodData
    {
        public string Operator;
        public bool Status;
        public int AccTime;
        public int Power;
        public string FuncMode;
        public bool EmrStop;
        public string MessageCode;
        public string MessageText;
    }

    #endregion STRUCTURES REDEFINITION

    #region DATA CLASS DEFINITIONS

    /// <summary>
    /// Classe generica x gestione utilities correnti
    /// </summary>
    public class baseUtils
    {
        //dichiarazione logger x global use di eventlog
        public static Logger lg;

        /// <summary>
        /// legge un valore char dal file di configurazione
        /// </summary>
        /// <param name="key">chiave da cercare</param>
        /// <returns></returns>
        public static char CRC(string key)
        {
            // This default comes back when the key is missing or its value is empty: both cases
            // throw inside the try (null reference, or index 0 of an empty array) and the throw is
            // swallowed.
            char answ = '-';
            try
            {
                // Only the first character of the setting is kept; e.g. a value of "abc" gives
                // 'a'.
                answ = ConfigurationManager.AppSettings[key].ToCharArray()[0];
            }
            catch
            { }
            return answ;
        }

        /// <summary>
        /// legge un valore string dal file di configurazione
        /// </summary>
        /// <param name="key">chiave da cercare</param>
        /// <returns></returns>
        public static string CRS(string key)
        {
            // Stays empty when the key is absent, because ToString on the null AppSettings entry
            // throws and the catch discards it.
            string answ = "";
            try
            {
                answ = ConfigurationManager.AppSettings[key].ToString();
            }
            catch
            { }
            return answ;
        }

        /// <summary>
        /// Legge un Intero dal file di configurazione
        /// </summary>
        /// <param name="key">chiave da cercare</param>
        /// <returns></returns>
        public static int CRI(string key)
        {
            int answ = 0;
            try
            {
                // Goes through CRS, so a missing key arrives as "" and Convert.ToInt32 throws
                // FormatException; that case, non-numeric text and values outside int range all
                // yield 0.
                answ = Convert.ToInt32(CRS(key));
            }
            catch
            {}
            return answ;
        }
        /// <summary>
        /// Legge un Booleano dal file di configurazione
        /// </summary>
        /// <param name="key">chiave da cercare</param>
        /// <returns></returns>
        public static bool CRB(string key)
        {
             bool answ = false;
            try
            {
                // Convert.ToBoolean accepts "true" or "false" in any letter case; anything else,
                // including a missing key, leaves false.
                answ = Convert.ToBoolean(CRS(key));
            }
            catch
            { }
            return answ;
        }

              /// <summary>
        /// Verifica se il flag <strobe> richiesto è attivo sul valore
        /// </summary>
        /// <param name="value"></param>
        /// <param name="flag"></param>
        /// <returns></returns>
        public static bool IsSetAll(Strobe value, Strobe flag)
        {
            // True only when every bit of flag is present in value; e.g. value M_CODE|T_CODE (5)
            // with flag M_CODE|S_CODE (3) gives 5 & 3 = 1, not 3, so false. With flag NONE the
            // result is always true.
            return (value & flag) == flag;
        }

        /// <summary>
        /// Verifica se almeno uno dei flag <strobe> richiesto è attivo sul valore
        /// </summary>
        /// <param name="value"></param>
        /// <param name="flag"></param>
        /// <returns></returns>
        public static bool IsSetAny(Strobe value, Strobe flag)
        {
            // True when the two share at least one bit; the same 5 and 3 give 1, not 0, so true.
            // With flag NONE the result is always false.
            return (value & flag) != 0;
        }

        /// <summary>
        /// Verifica se il flag <StatusBitMap> richiesto è attivo sul valore
        /// </summary>
        /// <param name="value"></param>
        /// <param name="flag"></param>
        /// <returns></returns>
        public static bool IsSetAll(StatusBitMap value, StatusBitMap flag)
        {
            // Same all-bits rule as the Strobe overload, applied to the status word.
            return (value & flag) == flag;
        }

        /// <summary>
        /// Verifica se almeno uno dei flag <StatusBitMap> richiesto è attivo sul valore
        /// </summary>
        /// <param name="value"></param>
        /// <param name="flag"></param>
        /// <returns></returns>
        public static bool IsSetAny(StatusBitMap value, StatusBitMap flag)
        {
            // Same any-bit rule as the Strobe overload, applied to the status word.
            return (value & flag) != 0;
        }

        /// <summary>
        /// Converte un valore intero in forma binaria
        /// </summary>
        /// <param name="valore"></param>
        /// <returns></returns>
        public static string binaryForm(int valore)
        {
            string answ = "";
            try
            {
                // The "B" format makes BinaryFormatter print each of the int's four bytes as eight
                // binary digits, most significant byte first on a little-endian machine, e.g. 5
                // gives "00000000 00000000 00000000 00000101"; any exception leaves the empty
                // string.
                answ = string.Format(new BinaryFormatter(), "{0:B}", valore);
            }
            catch
            { }
            return answ;
        }

        //Adds leading zeros if necessary
        public static string IntToBinStr(int theNumber, int minimumDigits)
        {
            // For negatives Convert.ToString emits the full 32-bit two's complement; PadLeft only
            // pads and never truncates, so (5, 8) gives "00000101" but (300, 8) gives "100101100".
            return Convert.ToString(theNumber, 2).PadLeft(minimumDigits, '0');
        }

        /// <summary>
        /// Writes into the caller's array in place and returns that same array; bitIndex counts
        /// from bit 0 of byte 0 upward, e.g. index 10 is bit 2 of byte 1.
        /// </summary>
        public static byte[] setBitOnStFlag(byte[] original, bool bitBool, int bitIndex)
        {
            int bitValue = 0;
            if (bitBool)
            {
                bitValue = 1;
            }
            byte[] answ = original;
            // An index past the last bit, original.Length * 8 - 1, is ignored and the array comes
            // back unchanged.
            if (bitValue <= 1 && bitValue >= 0 && bitIndex <= original.Length * 8 - 1)
            {
                int myBytePosition = bitIndex / 8;
                int myBitPosition = bitIndex % 8;
                byte myByteValue = (byte)(bitValue << myBitPosition);
                // The bit is ORed in, so true sets it while false leaves whatever value the bit
                // already had.
                original[myBytePosition] |= myByteValue;
            }
            return answ;
        }

        //Sicut exempla Convert the BitArrayToByteArray 
        public static byte[] ToByteArray(BitArray bits)
        {
            // Rounds up to whole bytes: 10 bits need 2 bytes, the last one partly filled.
            int numBytes = bits.Count / 8;
            if (bits.Count % 8 != 0) numBytes++;
            byte[] bytes = new byte[numBytes];
            int byteIndex = 0;
            int bitIndex = 0;

            for (int i = 0; i < bits.Count; i++)
            {
                if (bits[i])
                    bytes[byteIndex] |= (byte)(1 << (7 - bitIndex));

                bitIndex++;
                if (bitIndex == 8)
                {
                    bitIndex = 0;
                    byteIndex++;
                }
            }

            return bytes;
        }

        /// <summary>
        /// esegue scrittura binaria di un dictionary in un file
        /// </summary>
        /// <param name="dictionary">dictionary popolato</param>
        /// <param name="file">filename xperc completo di path</param>
        public static void WriteBin(Dictionary<string, string> dictionary, string file)
        {
            // The layout is an Int32 count followed by each key and value as length-prefixed
            // strings, the same order ReadBin reads back.
            using (FileStream fs = File.OpenWrite(file))
            using (BinaryWriter writer = new BinaryWriter(fs))
            {
                // Put count.
                writer.Write(dictionary.Count);
                // Write pairs.
                foreach (var pair in dictionary)
                {
                    writer.Write(pair.Key);
                    writer.Write(pair.Value);
                }
            }
        }


        /// <summary>
        /// esegue lettura binaria di un file e restituisce oggetto Dictionary
        /// </summary>
        /// <param name="file">filename xperc completo di path</param>
        public static Dictionary<string, string> ReadBin(string file)
        {
            // Create new dictionary.
            Dictionary<string, string> result = new Dictionary<string, string>();
            //creazione file se non esiste
            if (!File.Exists(file))
            {
                // A missing file is created empty and closed at once so the OpenRead below can
                // open it.
                File.Create(file).Close();
            }
            // Open file for reading.
            using (FileStream fs = File.OpenRead(file))
            using (BinaryReader reader = new BinaryReader(fs))
            {
                // Get count.
                int count = 0;
                try
                {
                    // An empty file has no count to read, so ReadInt32 throws, the catch leaves
                    // count at 0 and an empty dictionary is returned.
                    count = reader.ReadInt32();
                }
                catch
                { }
                // Read in all pairs.
                for (int i = 0; i < count; i++)
                {
                    // Only the count read is guarded: if the file holds fewer pairs than the count
                    // says, the string reads throw EndOfStreamException to the caller.
                    string key = reader.ReadString();
                    string value = reader.ReadString();
                    // Assigning through the indexer means a key repeated in the file keeps its
                    // last value instead of throwing.
                    result[key] = value;
                }
            }
            // Return the dictionary.
            return result;
        }

        /// <summary>
        /// esegue scrittura testuale di un dictionary in un file
        /// </summary>
        /// <param name="dictionary">dictionary popolato</param>
        /// <param name="file">filename xperc completo di path</param>
        public static void WritePlain(Dictionary<string, string> dictionary, string file)
        {
            //path sintetico
            string dirPath = file.Substring(0, file.LastIndexOf('\\'));
            //se necessario crea directory
            if (!Directory.Exists(dirPath))
            {
                // The path must contain a backslash, because the Substring above cuts at the last
                // one to get the directory that is created here if missing.
                Directory.CreateDirectory(dirPath);
            }
            // Lines are sorted by key and written as key:value; ReadPlain splits at the first
            // colon, so keys must not contain ':' while values may.
            string[] kvps = dictionary.OrderBy(i => i.Key).Select(
                kvp => kvp.Key + ":" + kvp.Value).ToArray();
            try
            {
                File.WriteAllLines(file, kvps);
            }
            catch (Exception exc)
            {
                // Write failures are logged at Info level and not rethrown; this line needs lg to
                // be assigned.
                lg.Info(exc, "Errore in scrittura file {0}", file);
            }
        }

        /// <summary>
        /// esegue lettura testuale di un file e restituisce oggetto Dictionary
        /// </summary>
        /// <param name="file">filename xperc completo di path</param>
        public static Dictionary<string, string> ReadPlain(string file)
        {
            int numRecord = 0;
            //init restituzione
            Dictionary<string, string> result = new Dictionary<string, string>();
            //creazione file se non esiste
            if (!File.Exists(file))
            {
                File.Create(file).Close();
            }
            // A line without ':' (a[1] out of range) or a duplicate key makes ToDictionary throw;
            // the catch then drops the whole file and an empty dictionary is returned, not a
            // partial one.
            try
            {
                // Each line is split at its first ':' only, e.g. "a:b:c" gives key "a" and value
                // "b:c"; an empty file gives an empty dictionary.
                result = File.ReadAllLines(file)
                    .Select(l => l.Split(new[] { ':' }, 2))
                    .ToDictionary(a => a[0], a => a[1]);

                numRecord = result.Count;
            }
            catch
            { }
            //se non sono presenti valori inizializza oggetto esistente
            if (numRecord == 0)
            {
                result = new Dictionary<string, string>();
            }
            return result;
        }

        /// <summary>
        /// Sends one ICMP echo with a 100 ms timeout; any status other than Success, TimedOut
        /// included, gives false, and exceptions from Send reach the caller.
        /// </summary>
        public static bool pingAddress(IPAddress address)
        {
            bool answ = false;
            Ping pingSender = new Ping();
            PingReply reply = pingSender.Send(address, 100);
            if (reply.Status == IPStatus.Success)
            {
                answ = true;
            }
            return answ;
        }

        /// <summary>
        /// Returns the last IPv4 unicast address of the first interface, in enumeration order, that
        /// has any: if the first interface has only IPv6 addresses and the second has IPv4
        /// addresses p then q, the result is q. Empty when no interface has IPv4.
        /// </summary>
        public static string GetIP()
        {
            // Get a list of all network interfaces (usually one per network card, dialup, and VPN connection) 
            NetworkInterface[] networkInterfaces = NetworkInterface.GetAllNetworkInterfaces();
            string MyIP = string.Empty;
            try
            {
                foreach (NetworkInterface networkInterface in networkInterfaces)
                {
                    //mi fermo al primo non nullo
                    if (MyIP == string.Empty)
                    {
                        // Read the IP configuration for each network 
                        IPInterfaceProperties properties = networkInterface.GetIPProperties();

                        //primo tentativo: cerco indirizzo ipv4 in quelli nel dot format unicast
                        foreach (var elemento in properties.UnicastAddresses)
                        {
                            if (elemento.Address.AddressFamily == System.Net.Sockets.AddressFamily.InterNetwork)
                            {
                                MyIP = elemento.Address.ToString();
                            }
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                // Failures are logged through lg, and the value found so far, possibly empty, is
                // returned.
                lg.Error(exc);
            }
            return MyIP;
        }

        /// <summary>
        /// Esegue lettura MAC Address primaria
        /// </summary>
        /// <returns></returns>
        public static string GetMACAddress()
        {
            // Get a list of all network interfaces (usually one per network card, dialup, and VPN connection) 
            NetworkInterface[] networkInterfaces = NetworkInterface.GetAllNetworkInterfaces();
            string macAddresses = string.Empty;
            foreach (NetworkInterface networkInterface in networkInterfaces)
            {
                //mi fermo al primo non nullo
                if (macAddresses == string.Empty)
                {
                    // There is no address-family or status filter: the first interface whose
                    // physical address has any bytes wins, written as two-digit uppercase hex
                    // joined by ':', e.g. bytes 0A 1B give "0A:1B"; an empty physical address
                    // yields "" and the search goes on.
                    IPInterfaceProperties properties = networkInterface.GetIPProperties();
                    //mac fisso anche se non rete connessa al pc
                    macAddresses += string.Join(":", networkInterface.GetPhysicalAddress().GetAddressBytes().Select(z => z.ToString("X2")).ToArray());
                }
            }
            // Empty when no interface reports a physical address; there is no exception handling,
            // so errors from the network API reach the caller.
            return macAddresses;
        }

        /// <summary>
        /// Effettua una http call verso un determinato URL
        /// </summary>
        /// <param name="URL"></param>
        public static string callUrl(string URL)
        {
            // The user-agent header is the appName setting, or "" if absent; DownloadString blocks
            // until the whole body is read and throws WebException on connection failure or an
            // HTTP error status.
            var http = new WebClient()
            {
                Headers = { { "user-agent", CRS("appName") } }
            };
            return http.DownloadString(URL);
        }
    }

    /// <summary>
    /// One timing bucket, identified by the pair classCall/codCall, holding a call count and a
    /// summed duration; TimingData.addResult creates and updates these.
    /// </summary>
    public class TimeRec
    {
        public string classCall;
        public string codCall;
        public int numCall;
        public TimeSpan totMsec;

        public double avgMsec
        {
            get
            {
                // Mean duration per call in milliseconds, e.g. 30 ms over 4 calls gives 7.5; after
                // the parameterless constructor both are 0, and 0.0 / 0 yields NaN rather than an
                // exception.
                return totMsec.TotalMilliseconds / numCall;
            }
        }

        /// <summary>
        /// classCall stays null here while codCall starts as "".
        /// </summary>
        public TimeRec()
        {
            codCall = "";
            numCall = 0;
            totMsec = new TimeSpan(0);
        }

        /// <summary>
        /// nTicks is in TimeSpan ticks of 100 ns, so 20000 ticks stores 2 ms; the record starts
        /// with one call counted.
        /// </summary>
        public TimeRec(string caller, string codice, long nTicks)
        {
            classCall = caller;
            codCall = codice;
            numCall = 1;
            totMsec = new TimeSpan(nTicks);
        }
    }
    /// <summary>
    /// A sliding time window of integer samples kept in the parallel lists lTime and lVal; every
    /// add and trim changes both together, so index k of one matches index k of the other.
    /// </summary>
    public class sampleVect
    {
        protected int windSize;
        protected List<DateTime> lTime;

        protected List<int> lVal;

        public sampleVect()
        {
            //ampiezza finestra x presa campioni (se non esiste parametro FileConf x ampiezza finestra uso valore di default 60s)
            windSize = (baseUtils.CRI("countWindSize") > 0) ? baseUtils.CRI("countWindSize") : 60;
            lTime = new List<DateTime>();
            lVal = new List<int>();
        }

        /// <summary>
        /// numero valori salvati
        /// </summary>
        protected int numElem
        {
            get
            {
                int answ = 0;
                try
                {
                    answ = lTime.Count;
                }
                catch
                {
                }
                return answ;
            }
        }

        /// <summary>
        /// Durata vettore in secondi da tempo minimo a finire
        /// </summary>
        protected double flWindSize
        {
            get
            {
                double answ = 0;
                // Span from the first to the last stored timestamp, 0 with fewer than two samples;
                // it uses list order, not min and max, so it is the true span only when samples
                // arrive in time order.
                if (numElem > 1)
                {
                    //durata totale timeSpan finestra
                    answ = lTime.Last().Subtract(lTime[0]).TotalSeconds;
                }
                return answ;
            }
        }

        /// <summary>
        /// Durata vettore in secondi da secondo tempo a finire
        /// </summary>
        protected double slWindSize
        {
            get
            {
                double answ = 0;
                // The span with the oldest sample left out, i.e. what flWindSize would become
                // after one trim; it needs three samples.
                if (numElem > 2)
                {
                    //durata totale timeSpan finestra
                    answ = lTime.Last().Subtract(lTime[1]).TotalSeconds;
                }
                return answ;
            }
        }

        /// <summary>
        /// aggiunta di un valore con relativo timestamp
        /// </summary>
        /// <param name="tempo"></param>
        /// <param name="valore"></param>
        public void addValue(DateTime tempo, int valore)
        {
            //effettua append
            lTime.Add(tempo);
            lVal.Add(valore);
            //test eventuale trim
            while (flWindSize > windSize && slWindSize > windSize)
            {
                // Trimming goes on only while the window would still exceed windSize after
                // dropping the oldest sample, so the kept span stays just above windSize. With
                // windSize 60 and times 0, 30, 70 nothing goes (70 - 30 = 40); adding 100 removes
                // 0 (100 - 30 = 70) and stops at 30, 70, 100. At least two samples always remain.
                lTime.RemoveAt(0);
                lVal.RemoveAt(0);
            }
        }

        /// <summary>
        /// Mediana valore nel periodo
        /// </summary>
        public double vcMedian
        {
            get
            {
                double answ = 0;
                // Reports 0 until the window is full (span greater than windSize) and holds more
                // than two samples.
                if (numElem > 2 && flWindSize > windSize)
                {
                    try
                    {
                        var lOrd = lVal.OrderBy(n => n);
                        int numberCount = lVal.Count;
                        int halfIndex = lVal.Count / 2;

                        // An even count averages the two middle values and an odd count takes the
                        // middle one: {3,1,4,2} sorts to 1,2,3,4 with halfIndex 2, giving (3 + 2)
                        // / 2.0 = 2.5, while {5,1,3} gives 3.
                        if ((numberCount % 2) == 0)
                        {
                            answ = (lOrd.ElementAt(halfIndex) + lOrd.ElementAt(halfIndex - 1)) / 2.0;
                        }
                        else
                        {
                            answ = lOrd.ElementAt(halfIndex);
                        }
                    }
                    catch
                    { }
                }
                return answ;
            }
        }

        /// <summary>
        /// Indica se il contenuto del vettore è stabile
        /// </summary>
        public bool vcValid
        {
            get
            {
                // Same fullness test as vcMedian but with only two samples needed, so with exactly
                // two samples vcValid can be true while vcMedian still returns 0.
                return (flWindSize > windSize) && (numElem > 1);
            }
        }
    }
    /// <summary>
    /// A process-wide table of TimeRec entries kept in a public static list that callers read
    /// directly and that resetData replaces.
    /// </summary>
    public static class TimingData
    {
        //storico temporale funzioni chiamate
        public static List<TimeRec> results = new List<TimeRec>();

        public static void addResult(string caller, string codice, long ticks)
        {
            //aggiungo funzione su lista
            if (results.Count == 0)
            {
                results.Add(new TimeRec(caller, codice, ticks));
                return;
            }

            int idx = -1;

            // Linear search on the caller/codice pair; the loop does not stop early, so the last
            // match is the one updated. An empty list takes the branch above, with the same
            // outcome as a miss.
            for (int i = 0; i < results.Count; i++)
            {
                if (results[i].codCall == (codice) && results[i].classCall == (caller))
                {
                    idx = i;
                }
            }

            if (idx >= 0)
            {
                results[idx].numCall++;
                // Ticks accumulate into totMsec; e.g. calls of 20000 and 10000 ticks give numCall
                // 2 and 3 ms in total, so avgMsec is 1.5.
                results[idx].totMsec = results[idx].totMsec.Add(new TimeSpan(ticks));
            }
            else
            {
                results.Add(new TimeRec(caller, codice, ticks));
            }
        }

        public static void resetData()
        {
            // A new list is assigned rather than the old one cleared, so a reference to the old
            // list taken earlier keeps its entries.
            results = new List<TimeRec>();
        }
    }
    public static class Endian
    {
        public static UInt16 SwapUInt16(UInt16 inValue)
        {
            // Swaps the two bytes, e.g. 0x1234 becomes 0x3412; the cast back is needed because the
            // shifted expression is an int.
            return (UInt16)(((inValue & 0xff00) >> 8) |
                     ((inValue & 0x00ff) << 8));
        }

        public static UInt32 SwapUInt32(UInt32 inValue)
        {
            // Reverses all four bytes, e.g. 0x12345678 becomes 0x78563412.
            return ((inValue & 0xff000000) >> 24) |
                   ((inValue & 0x00ff0000) >> 8) |
                   ((inValue & 0x0000ff00) << 8) |
                   ((inValue & 0x000000ff) << 24);
        }
    }
    /// <summary>
    /// Six float coordinates, all starting at 0; as a class it is shared by reference wherever it
    /// is stored, as in PathData.
    /// </summary>
    public class position
    {
        public float x;
        public float y;
        public float z;
        public float i;
        public float j;
        public float k;

        public position()
        {
            x = 0;
            y = 0;
            z = 0;
            i = 0;
            j = 0;
            k = 0;
        }
    }
    public class datiProdSCM
    {
        public string area;
        public string fileName;
        public string dimensioni;
        public DateTime start;
        public DateTime stop;
        public TimeSpan tEff;
        public TimeSpan tTot;
        public int qta;
        public TimeSpan tMed;

        /// <summary>
        /// start and stop both take the current local time, so the record describes an empty
        /// interval.
        /// </summary>
        public datiProdSCM()
        {
            area = "";
            fileName = "";
            dimensioni = "";
            start = DateTime.Now;
            stop = DateTime.Now;
            tEff = new TimeSpan(0);
            tTot = new TimeSpan(0);
            qta = 0;
            tMed = new TimeSpan(0);
        }

        /// <summary>
        /// Crea SCM completo da oggetto string
        /// </summary>
        /// <param name="valori">array di string da cui effettuare conversione items</param>
        public datiProdSCM(string[] valori)
        {
            // Fills fields in order from a split record; a short array, or a field Convert.ToInt16
            // cannot parse (non-numeric, or outside -32768 to 32767), stops at that point, and the
            // catch leaves later fields at their defaults: null strings, DateTime.MinValue and
            // zero spans.
            try
            {
                area = valori[0];
                fileName = valori[1];
                // Items 3, 4 and 5 are joined with 'x', e.g. "600", "400", "18" give "600x400x18".
                dimensioni = String.Format("{0}x{1}x{2}",valori[3] ,valori[4] ,valori[5]); 
                //convertito x comodità in timestamp sistema locale
                this.start = (DateTime.Today).AddHours(Convert.ToInt16((valori[6])))
                    .AddMinutes(Convert.ToInt16((valori[7])))
                    .AddSeconds(Convert.ToInt16((valori[8])));
                // start and stop are times of day from items 6 to 8 and 9 to 11, placed on today's
                // local date.
                this.stop = (DateTime.Today).AddHours(Convert.ToInt16((valori[9])))
                    .AddMinutes(Convert.ToInt16((valori[10])))
                    .AddSeconds(Convert.ToInt16((valori[11])));
                // An hour of 0 for stop is read as after midnight, so stop moves to the next day:
                // start 23:50:00 with stop 0:15:00 becomes today 23:50 to tomorrow 00:15.
                if (Convert.ToInt16((valori[9])) == 0)
                {
                    this.stop = this.stop.AddDays(1);
                }
                // tEff and tTot use TimeSpan(hours, minutes, seconds) from items 12 to 14 and 15
                // to 17; out-of-range parts carry over, e.g. 0, 90, 0 is an hour and a half.
                this.tEff = new TimeSpan(Convert.ToInt16((valori[12])), Convert.ToInt16((valori[13])), Convert.ToInt16((valori[14])));
                this.tTot = new TimeSpan(Convert.ToInt16((valori[15])), Convert.ToInt16((valori[16])), Convert.ToInt16((valori[17])));
                // qta comes from item 18; tMed then uses the four-argument TimeSpan constructor,
                // read as (days, hours, minutes, seconds), from items 19, 20, 22 and 23.
                this.qta = Convert.ToInt16((valori[18]));
                //uso impropriamente il time span
                this.tMed = new TimeSpan(Convert.ToInt16((valori[19])), Convert.ToInt16((valori[20])), Convert.ToInt16((valori[22])), Convert.ToInt16((valori[23])));
            }
            catch
            {}

        }
    }

    /// <summary>
    /// Plain alarm record of four strings; the parameterless constructor sets each to "" so none is
    /// null.
    /// </summary>
    public class allarme
    {
        public string codNum;

        public string gruppo;

        public string livello;

        public string descrizione;

        public allarme()
        {
            codNum = "";
            gruppo = "";
            livello = "";
            descrizione = "";
        }

        public allarme(string _codNum, string _gruppo, string _livello, string _descrizione)
        {
            codNum = _codNum;
            gruppo = _gruppo;
            livello = _livello;
            descrizione = _descrizione;
        }
    }
    /// <summary>
    /// Plain record of four strings; the parameterless constructor sets each to "" so none is null.
    /// </summary>
    public class otherData
    {
        public string codNum;

        public string memAddr;

        public string varName;

        public string dataType;

        public otherData()
        {
            codNum = "";
            memAddr = "";
            varName = "";
            dataType = "";
        }

        public otherData(string _codNum, string _memAddr, string _varName, string _dataType)
        {
            codNum = _codNum;
            memAddr = _memAddr;
            varName = _varName;
            dataType = _dataType;
        }
    }

    /// <summary>
    /// Custom number formatter used through string.Format with this provider: GetFormat hands
    /// itself back as the ICustomFormatter, and Format prints integral arguments as byte groups in
    /// base 2, 8 or 16, chosen by the first letter of the format string.
    /// </summary>
    public class BinaryFormatter : IFormatProvider, ICustomFormatter
    {
        public object GetFormat(Type formatType)
        {
            // Any other requested service gets null, so the framework uses its default formatting
            // for it.
            if (formatType == typeof(ICustomFormatter))
                return this;

            return null;
        }

        public string Format(string format, object arg, IFormatProvider formatProvider)
        {
            int toBase;
            string prefix = string.Empty;

            // If possible, handle the special formats, otherwise let the 
            // default arg.ToString(format, formatProvider) handle the arg
            if (!string.IsNullOrEmpty(format)) prefix = format.Length > 1 ? format.Substring(0, 1) : format;

            // Only the first character of the format counts, so "B" and "B16" give the same output
            // for integers.
            byte[] byteVals;
            string result, hexvalue;
            sbyte signedByteVal;
            if (arg is sbyte)
            {
                // The sbyte is written as two hex digits of its two's complement and parsed back,
                // giving its raw byte: -1 gives "FF" and then 0xFF.
                signedByteVal = (sbyte)arg;
                hexvalue = signedByteVal.ToString("X2");
                byteVals = new byte[1] { byte.Parse(hexvalue, System.Globalization.NumberStyles.HexNumber) };
            }
            else if (arg is byte)
                byteVals = new byte[1] { (byte)arg };
            else if (arg is short)
                byteVals = BitConverter.GetBytes((short)arg);
            else if (arg is int)
                byteVals = BitConverter.GetBytes((int)arg);
            else if (arg is long)
                byteVals = BitConverter.GetBytes((long)arg);
            else if (arg is ushort)
                byteVals = BitConverter.GetBytes((ushort)arg);
            else if (arg is uint)
                byteVals = BitConverter.GetBytes((uint)arg);
            else if (arg is ulong)
                byteVals = BitConverter.GetBytes((ulong)arg);
            else if (arg is BigInteger)
            {
                // BigInteger.ToByteArray is little-endian two's complement and may add a 0x00 byte
                // to keep a positive sign, e.g. 255 gives FF 00, printed in binary as "00000000
                // 11111111".
                BigInteger biArg = (BigInteger)arg;
                byteVals = biArg.ToByteArray();
            }
            else
            {
                try
                {
                    // Non-integral arguments such as floating point values, strings or null skip
                    // the byte logic and are formatted the standard way.
                    return HandleOtherFormats(format, arg);
                }
                catch (FormatException e)
                {
                    // A FormatException from the standard formatting is rethrown wrapped, with the
                    // rejected format in the message.
                    throw new FormatException(string.Format("The format of '{0}' is invalid.", format), e);
                }
            }

            // The letter is matched in any case; an empty or other format, e.g. "D" or "N2", sends
            // even an integer to standard formatting.
            switch (prefix.ToUpper())
            {
                case "B":
                    toBase = 2;
                    break;
                case "O":
                    toBase = 8;
                    break;

                case "H":
                    toBase = 16;
                    break;
                default:
                    try
                    {
                        return HandleOtherFormats(format, arg);
                    }
                    catch (FormatException e)
                    {
                        throw new FormatException(string.Format("The format of '{0}' is invalid.", format), e);
                    }
            }

            result = string.Empty;
            // Walks the bytes from the highest index down, so the most significant byte of the
            // little-endian arrays above comes first: int 258 with "H" has bytes 02 01 00 00 and
            // gives "00 00 01 02".
            for (int ctr = byteVals.GetUpperBound(0); ctr >= byteVals.GetLowerBound(0); ctr--)
            {
                string byteStr = Convert.ToString(byteVals[ctr], toBase);
                // Each byte is zero-padded to a fixed width: 8 binary digits, 4 octal digits (255
                // gives "0377") or 2 hex digits, the hex in lowercase.
                if (toBase == 2)
                    byteStr = new string('0', 8 - byteStr.Length) + byteStr;
                else if (toBase == 8)
                    byteStr = new string('0', 4 - byteStr.Length) + byteStr;
                else
                    byteStr = new string('0', 2 - byteStr.Length) + byteStr;

                result += byteStr + " ";
            }

            // Trim drops the trailing space left after the last group.
            return result.Trim();
        }

        private string HandleOtherFormats(string format, object arg)
        {
            // IFormattable values use the current culture, so a decimal separator may be a comma;
            // other objects use ToString, and null becomes "".
            if (arg is IFormattable)
                return ((IFormattable)arg).ToString(format, CultureInfo.CurrentCulture);
            else if (arg != null)
                return arg.ToString();
            else
                return string.Empty;
        }
    }
    #endregion DATA CLASS DEFINITIONS
}
