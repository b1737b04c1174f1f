using CncLib.CNC;

namespace IOB_WIN
{
    /// <summary>
    /// Area di memoria FANUC da leggere (dump): nome, indice iniziale, dimensione in byte
    /// </summary>
    public class memAreaFanuc
    {
        public string areaName = "";
        public int startIdx = 0;
        public int arraySize = 0;

        public memAreaFanuc()
        {
        }
    }

    /// <summary>
    /// Indirizzo di memoria FANUC nella forma {area}{pos}.{B|D|DW}, es. D2000.DW o R100.B
    /// (area G, Y, X, R, D; B = byte, D = 16 bit, DW = 32 bit)
    /// </summary>
    public class memAddressFanuc
    {
        public FANUC.MemType mType = FANUC.MemType.MT_DISPLAY_MEM;
        public int mPos = 0;
        public string vType = "B";

        public memAddressFanuc(string def)
        {
            string[] parti = (def ?? "").Trim().ToUpper().Split('.');
            string addr = parti[0];
            if (parti.Length > 1)
            {
                vType = parti[1];
            }
            if (addr.Length > 0)
            {
                switch (addr[0])
                {
                    case 'G':
                        mType = FANUC.MemType.MT_G;
                        break;
                    case 'Y':
                        mType = FANUC.MemType.MT_MACHINE_OUTPUT;
                        break;
                    case 'X':
                        mType = FANUC.MemType.MT_MACHINE_INPUT;
                        break;
                    case 'R':
                        mType = FANUC.MemType.MT_SPINDLE_MEM;
                        break;
                    case 'D':
                        mType = FANUC.MemType.MT_DISPLAY_MEM;
                        break;
                }
                int.TryParse(addr.Substring(1), out mPos);
            }
        }
    }
}
