// Stand-in for the FANUC data structures (CncLib.Focas1) of the FANUC CNC wrapper library: only the fields IOB-WIN reads.
namespace CncLib
{
    public class Focas1
    {
        /// <summary>System information of the CNC</summary>
        public class ODBSYS
        {
            public short max_axis;
            public char[] cnc_type = new char[2];
            public char[] mt_type = new char[2];
            public char[] series = new char[4];
            public char[] version = new char[4];
            public char[] axes = new char[2];
        }

        /// <summary>Axis positions of ODBDY2_1</summary>
        public class POS
        {
            public int[] absolute = new int[0];
        }

        /// <summary>Dynamic data: actual feed, actual spindle speed, absolute positions</summary>
        public class ODBDY2_1
        {
            public int actf;
            public int acts;
            public POS pos = new POS();
        }
    }
}
