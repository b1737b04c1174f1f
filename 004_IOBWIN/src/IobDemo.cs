/*
 * IobGeneric subclass adding no members; its constructor just hands caller and IOBConf to the
 * base.
 */
using IOB_UT_NEW;

namespace IOB_WIN
{
    public class IobDemo : IobGeneric
    {
        public IobDemo(AdapterForm caller, IobConfiguration IOBConf) : base(caller, IOBConf)
        {
        }
    }
}
