/*
 * Holds S7 PLC connection parameters: address, rack, slot and CPU type (S7-300 by default), plus a
 * ping timeout. connParamS7Torri adds read and write memory areas with their sizes.
 */
using System;


using System.Windows.Forms;
using System.Net.NetworkInformation;


using NLog;

using IOB_UT;

using S7.Net;

namespace IOB_WIN
{
    public class connParamS7
    {
        public Int16 slot = 0;
        public Int16 rack = 0;
        public string ipAdrr = "";
        public S7.Net.CpuType tipoCpu = S7.Net.CpuType.S7300;
        public int pingMsTimeout = 250; // default = 250 msec
    }

    public class connParamS7Torri : connParamS7
    {
        public int memSizeRead = 0;
        public int memSizeWrite = 0;
        public string memAddrRead = "";
        public string memAddrWrite = "";
    }
}
