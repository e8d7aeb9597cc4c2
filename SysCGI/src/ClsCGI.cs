/*
 * Builds a client for a device's CGI interface. The constructor stores the address and credentials
 * and derives the Basic credential string from "username:password". It then creates one HTTP
 * helper that the parameter object, and the OSD object below it, use for every request, so
 * constructing it reads the OSD settings at once.
 */
using Microsoft.VisualBasic;

namespace SysCGI
{
    public class ClsCGI
    {
        NorsaLia.ClsHttp m_Http;
        string m_Auth = "";
        SysCGI.ClsParam m_Param;

        /// <summary>
        /// The address, user name and password are captured at construction, so setting these
        /// properties later does not change Authentication or the requests that Param sends.
        /// </summary>
        public string DeviceUrl { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Authentication
        {
            get
            {
                return m_Auth;
            }
        }
        public SysCGI.ClsParam Param
        {
            get
            {
                return m_Param;
            }
        }

        public ClsCGI(string ip, string username, string password)
        {
            this.DeviceUrl = ip;
            this.Username = username;
            this.Password = password;

            this.m_Auth = NorneTia.ClsUtility.StrToBase64(username + ":" + password);

            this.m_Http = new NorsaLia.ClsHttp();
            this.m_Param = new ClsParam(this.m_Http, ip, this.m_Auth);
        }
    }
}
