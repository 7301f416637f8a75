// Part of the stand-in for the remote SOAP services (see Program.cs): the RdSAP 2009 transfer
// service. RdSAP2009_PostToCompanyAccount stores the posted survey and property record under
// Posted/<user>/ in the data folder.
using Evrarel.RdSAP2009WS;
using Lifespan.RdSAP2009WS;

namespace LifespanServices
{
    class RdSAP2009
    {
        readonly string folder;

        public RdSAP2009(string folder)
        {
            this.folder = folder;
        }

        public bool RdSAP2009_PostToCompanyAccount(RdSAP2009Data re, SurveysProperties sp, string username, string password)
        {
            RdSAP2005.Store(folder, username, sp?.PropertyCode ?? re?.PropertyCode ?? 0, re, sp);
            return true;
        }
    }
}
