/*
 * Holds the device's parameter groups, here only the OSD object. The constructor creates it from
 * the shared HTTP helper, the address and the credential string it is given, so building this
 * object already sends the OSD read requests.
 */
using Microsoft.VisualBasic;
using SysCGI.Param;

namespace SysCGI
{
    public class ClsParam
    {
        NorsaLia.ClsHttp m_Http;
        string m_SeriveAddress = "";
        string m_Authenticate = "";
        ClsOSD m_OSD;

        public ClsOSD OSD
        {
            get
            {
                return this.m_OSD;
            }
        }

        public ClsParam(NorsaLia.ClsHttp http, string seriveAddress, string authenticate)
        {
            this.m_Http = http;
            this.m_SeriveAddress = seriveAddress;
            this.m_Authenticate = authenticate;
            this.m_OSD = new ClsOSD(this.m_Http, this.m_SeriveAddress, this.m_Authenticate);
        }

    }
}
