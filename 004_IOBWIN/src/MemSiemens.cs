/*
 * Parses an S7 data-block address into block number, byte offset and width code ("B", "W" or
 * "DW"). For example, "DB30.DBW4" gives 30, 4 and "W", and "db30.28" gives 30, 28 and "DW".
 */
namespace IOB_WIN
{
    /// <summary>
    /// Indirizzo di memoria S7 in un DB: DBn.DBBm (byte), DBn.DBWm (word), DBn.DBDm (double word),
    /// oppure DBn.m (double word, es. contapezzi DB30.28)
    /// </summary>
    public class memAreaSiemens
    {
        public int DbNum = 0;
        public int indiceMem = 0;
        public string tipoMem = "B";

        /// <summary>
        /// Null is treated as empty. Unparseable numbers stay 0, and an address with no dot keeps
        /// offset 0 and type "B".
        /// </summary>
        public memAreaSiemens(string addr)
        {
            string[] parti = (addr ?? "").Trim().ToUpper().Split('.');
            if (parti[0].StartsWith("DB"))
            {
                int.TryParse(parti[0].Substring(2), out DbNum);
            }
            if (parti.Length > 1)
            {
                string pos = parti[1];
                if (pos.StartsWith("DBB"))
                {
                    tipoMem = "B";
                    pos = pos.Substring(3);
                }
                else if (pos.StartsWith("DBW"))
                {
                    tipoMem = "W";
                    pos = pos.Substring(3);
                }
                else if (pos.StartsWith("DBD"))
                {
                    tipoMem = "DW";
                    pos = pos.Substring(3);
                }
                else
                {
                    tipoMem = "DW";
                }
                int.TryParse(pos, out indiceMem);
            }
        }
    }
}
