// Stand-in for the CncLib CNC base class and its factory (CncLib.CNC.CNC, CncLib.CNC.Runtime) of the FANUC CNC
// wrapper library, which is not to be had. Only the members IOB-WIN calls. Runtime creates the in-memory FANUC of FANUC.cs.
using System;

namespace CncLib.CNC
{
    /// <summary>
    /// Base of every controller the library creates.
    /// </summary>
    public class CNC
    {
        public enum NcType { FANUC }

        public enum ControllerType { FANUC }

        /// <summary>Address the controller was created for</summary>
        public string IpAddress { get; protected set; }

        /// <summary>Port the controller was created for</summary>
        public string Port { get; protected set; }
    }

    /// <summary>
    /// Creates the controller object; NC is the last one created.
    /// </summary>
    public static class Runtime
    {
        public static CNC NC { get; private set; }

        public static void CreateNC(CNC.NcType type, string ip, string port)
        {
            switch (type)
            {
                case CNC.NcType.FANUC:
                    NC = new FANUC(ip, port);
                    break;
                default:
                    throw new NotSupportedException($"NcType {type}");
            }
        }
    }
}
