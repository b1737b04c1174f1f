using System;
using System.IO;
using System.Linq;
using IOB_UT;

namespace IOB_WIN
{
    /// <summary>
    /// Utilities IOB-WIN: helper di baseUtils + percorsi file (conf, dati, icona, simulazione)
    /// </summary>
    public class utils : baseUtils
    {
        /// <summary>
        /// Cartella dei file di configurazione (ini principale, un ini per IOB, mappe memoria, dati simulazione)
        /// </summary>
        public static string confDir
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "conf"); }
        }

        /// <summary>
        /// File ini principale (BRANCH, SERVER, IOB/STARTLIST)
        /// </summary>
        public static string mainConfFilePath
        {
            get { return Path.Combine(confDir, "IOB-WIN.ini"); }
        }

        /// <summary>
        /// File ini della IOB indicata: conf\{codIOB}.ini
        /// </summary>
        public static string iobConfFilePath(string codIOB)
        {
            return Path.Combine(confDir, string.Format("{0}.ini", codIOB));
        }

        /// <summary>
        /// File dati simulazione (un intero per riga, commenti con ;)
        /// </summary>
        public static string simDataFile
        {
            get { return Path.Combine(confDir, "SimData.txt"); }
        }

        /// <summary>
        /// Cartella dump memoria
        /// </summary>
        public static string dataDatDir
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"); }
        }

        /// <summary>
        /// Icona applicazione
        /// </summary>
        public static string defIconFilePath
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IOB-WIN.ico"); }
        }

        /// <summary>
        /// Converte array char (da CNC) in string eliminando i caratteri \0
        /// </summary>
        public static string purgedChar2String(char[] valore)
        {
            if (valore == null)
            {
                return "";
            }
            return new string(valore.Where(c => c != '\0').ToArray());
        }
    }
}

namespace IOB_UT_NEW
{
}
