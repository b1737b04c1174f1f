/*
 * IobGeneric subclass adding no members; its empty constructor just hands caller and IOBConf to
 * the base.
 */
using IOB_UT_NEW;

namespace IOB_WIN
{
    public class IobSiemens : IobGeneric
    {
        public IobSiemens(AdapterForm caller, IobConfiguration IOBConf) : base(caller, IOBConf)
        {

        }
    }
}
