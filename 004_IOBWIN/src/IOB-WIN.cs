/*
 * Holds the settings an IOB adapter starts from. IobConfiguration gathers the controller
 * connection data (address, port, CPU type, rack, slot, ping timeout), an INI file name, the
 * server paths and free-form optional parameters. Its constructor gives each field a fallback, so
 * a partly filled source still yields usable values. serverMapo carries the server host together
 * with the command paths that are built on it.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Net.NetworkInformation;

using NLog;

using IOB_UT;
using zalveVan;

namespace IOB_WIN
{
    /// <summary>
    /// Storico, modello x importazione da JSON
    /// </summary>
    [Serializable]
    public class IobConfiguration
    {
        public tipoAdapter tipoIob { get; set; }
        public string vendor { get; set; }
        public string model { get; set; }
        public string codIOB { get; set; }
        public string versIOB { get; set; }
        public string cncIpAddr { get; set; }
        public string cncPort { get; set; }
        public string iniFileName { get; set; }

        public string cpuType { get; set; }
        public short rack { get; set; }
        public short slot { get; set; }
        /// <summary>
        /// The constructor does not set this field, so it stays 0 unless a value is supplied.
        /// </summary>
        public int pingMsTimeout { get; set; }
        public serverMapo serverData { get; set; }

        // parametri conf su iFactory Cloud
        public int MAX_COUNTER_BLINK = 10;
        /// <summary>
        /// MAX_COUNTER_BLINK and BLINK_FILT are public fields rather than properties, and the
        /// constructor assigns them again.
        /// </summary>
        public int BLINK_FILT = 0;

        // parametri opzionali
        public Dictionary<string, string> optPar = new Dictionary<string, string>();
        public IobConfiguration()
        {
            this.vendor = "ND";
            this.model = "ND";
            this.codIOB = "ND";
            this.versIOB = "0";
            this.cncIpAddr = "127.0.0.1";
            // The port is kept as text, with "0" when no port is given.
            this.cncPort = "0";
            this.iniFileName = "";
            this.cpuType = "";
            this.rack = 0;
            this.slot = 0;

            // The adapter kind stays UNKNOWN until a source sets it.
            this.tipoIob = tipoAdapter.UNKNOWN;
            this.serverData = new serverMapo("127.0.0.1", "/", "/IOB/input/", "/IOB/flog/", "/IOB", "/IOB/enabled/", "/sendReboot.aspx?idxMacchina=");

            // default
            this.MAX_COUNTER_BLINK = 10;
            this.BLINK_FILT = 0;

            // optPar starts empty. IobOSAI reads its PZCOUNT_MODE entry to choose the
            // piece-counter mode.
            this.optPar = new Dictionary<string, string>();
        }
    }

    /// <summary>
    /// Dati connessione server iFactory (MP)
    /// </summary>
    public class serverMapo
    {
        public string MPIP = "";
        public string MPURL = "";
        public string CMDBASE = "";
        public string CMDFLOG = "";
        public string CMDALIVE = "";
        public string CMDENABLED = "";
        public string CMDREBO = "";

        public serverMapo(string MPIP_, string MPURL_, string CMDBASE_, string CMDFLOG_, string CMDALIVE_, string CMDENABLED_, string CMDREBO_)
        {
            this.MPIP = MPIP_.Replace("http://", "");
            this.MPURL = MPURL_;
            this.CMDBASE = CMDBASE_;
            this.CMDFLOG = CMDFLOG_;
            this.CMDALIVE = CMDALIVE_;
            this.CMDENABLED = CMDENABLED_;
            this.CMDREBO = CMDREBO_;
        }
    }
}
