/*
 * Reads and writes a device's on-screen display settings over its HTTP CGI interface. The
 * constructor calls GetOSDs, which fetches two text listings: the OSD group from param.cgi and the
 * TEMPOSD group from devInfo.cgi. AnalysisOSDs parses each listing into an options struct plus a
 * dictionary of text items keyed by token, and GetOSDs stores them in the m_ fields. SetOSDs and
 * SetOSD build a query string from the cached OSD options and the given items and post it to
 * param.cgi. They do not refresh the cache, so call GetOSDs again to see what the device now
 * holds.
 */
using System;
using System.Collections.Generic;
using System.Net;

using Microsoft.VisualBasic;

namespace SysCGI.Param
{
    public class ClsOSD
    {
        /// <summary>
        /// AnalysisOSDs fills only IntervColor, OSDColor, EnTime, EnFrame and TimePos; every other
        /// field keeps its default of 0.
        /// </summary>
        public struct OSDOptionsStructure
        {
            public int IntervColor;
            public string OSDColor;
            public int EnTime;
            public int EnFrame;
            public OSDPosStructure TimePos;
            public int EnWeek;
            public int TimeType;
            public int HourType;
            public int EnTemperature;
            public int FontSize;
            public int Mode;
            public int DateFormat;
            public int EnZoom;
            public int EnAngle;
            public int EnStream;
            public int TimeBGA;
            public int EnTextAlign;
        }

        /// <summary>
        /// Parsed from "x,y" text, for example "100,200" gives X=100 and Y=200; any value that is
        /// not exactly two comma parts gives 0,0.
        /// </summary>
        public struct OSDPosStructure
        {
            public int X;
            public int Y;
        }

        /// <summary>
        /// One text item, keyed by Token. The parser fills Enable, Cont, Pos, BMPEnable, Base64 and
        /// BGA, but the set methods send only enable, Cont and Pos.
        /// </summary>
        public struct OSDStructure
        {
            public string Token;
            public int Enable;
            public string Cont;
            public OSDPosStructure Pos;
            public int BMPEnable;
            public int Base64;
            public int BGA;
        }

        NorsaLia.ClsHttp m_Http;
        string m_SeriveAddress = "";
        string m_Authenticate = "";

        /// <summary>
        /// The OSD-group values and TEMPOSD-group values. Both dictionaries stay null until the
        /// first successful parse, and the options stay all defaults, with a null OSDColor.
        /// </summary>
        OSDOptionsStructure m_OSDOptions;
        OSDOptionsStructure m_TempOSDOptions;
        Dictionary<string, OSDStructure> m_OSDs;
        Dictionary<string, OSDStructure> m_TempOSDs;

        /// <summary>
        /// Returns a copy of the struct, so changing the result does not change what SetOSD and
        /// SetOSDs send.
        /// </summary>
        public OSDOptionsStructure OSDOptions
        {
            get
            {
                return this.m_OSDOptions;
            }
        }

        public OSDOptionsStructure TempOSDOptions
        {
            get
            {
                return this.m_TempOSDOptions;
            }
        }

        /// <summary>
        /// Returns the stored dictionary itself, which may be null. A later GetOSDs replaces it
        /// with a new dictionary rather than changing this one.
        /// </summary>
        public Dictionary<string,OSDStructure> OSDs
        {
            get
            {
                return this.m_OSDs;
            }
        }

        public Dictionary<string, OSDStructure> TempOSDs
        {
            get
            {
                return this.m_TempOSDs;
            }
        }

        /// <summary>
        /// Returns a copy of the cached item. An unknown token, or no data yet, gives a default
        /// struct with a null Token and zero fields, so callers should check Token before sending
        /// it back.
        /// </summary>
        public OSDStructure GetOSD(string osdToken)
        {
           OSDStructure osd;

           if(m_OSDs != null && m_OSDs.ContainsKey(osdToken))
                osd = m_OSDs[osdToken];
           else
               osd = new OSDStructure();

            return osd;
        }

        /// <summary>
        /// The constructor does network I/O, but GetOSDs swallows its failures, so construction
        /// still succeeds and leaves the caches empty when the device cannot be reached.
        /// </summary>
        public ClsOSD(NorsaLia.ClsHttp http, string seriveAddress, string authenticate)
        {
            this.m_Http = http;
            this.m_SeriveAddress = seriveAddress;
            this.m_Authenticate = authenticate;

            this.GetOSDs();
        }

        /// <summary>
        /// Any failure is swallowed. If the first request or its parse fails, both sets stay as
        /// they were; if only the second fails, the TEMPOSD set keeps its old values.
        /// </summary>
        public void GetOSDs()
        {
            // One header collection is reused for both requests; Basic auth relies on the
            // credential string built by the owner.
            WebHeaderCollection headers = new WebHeaderCollection();
            headers.Add("Authorization", "Basic " + this.m_Authenticate);
            OSDOptionsStructure options;
            Dictionary<string, OSDStructure> osds;

            try 
            {
                // The arguments after the URL are passed through to the HTTP helper unchanged; the
                // reply is the raw listing text.
                string data = this.m_Http.HttpGet("http://" + this.m_SeriveAddress + "/cgi-bin/param.cgi?action=list&group=OSD&channel=0", "IPC_CGI", this.m_SeriveAddress, "text/html", headers);
                // Each parse fills a new option struct and dictionary, stored only once the whole
                // reply is read, so references taken earlier keep the old data.
                this.AnalysisOSDs(data, out options, out osds);
                this.m_OSDOptions = options;
                this.m_OSDs = osds;

                // This request runs only if the first one and its parse succeeded, and the TEMPOSD
                // listing goes through the same parser.
                data = this.m_Http.HttpGet("http://" + this.m_SeriveAddress + "/cgi-bin/devInfo.cgi?action=list&group=TEMPOSD", "IPC_CGI", this.m_SeriveAddress, "text/html", headers);
                this.AnalysisOSDs(data, out options, out osds);
                this.m_TempOSDOptions = options;
                this.m_TempOSDs = osds;
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Parses lines of "root.GROUP.key=value" separated by CRLF. Key matching ignores case, and
        /// only the OSD and TEMPOSD prefixes are recognised. Lines with no "=", or option lines with
        /// more than one, give default values, and a non-numeric value throws out of the whole parse.
        /// </summary>
        private void AnalysisOSDs(string data, out OSDOptionsStructure OSDOptions, out Dictionary<string, OSDStructure> OSDs)
        {
            OSDOptions = new OSDOptionsStructure();
            OSDs = new Dictionary<string, OSDStructure>();
            OSDStructure osd;

            // Only CRLF separates lines. A reply using bare LF becomes one long line: only the
            // first key is seen, its split on "=" gives more than two parts, and it gets defaults.
            string[] lines = data.Split(new string[] { "\r\n" }, StringSplitOptions.None);
            string[] keyValue;
            string[] parts, xy;

            foreach (string line in lines)
            {

                // Matching is by prefix and branches are tried in order, so a longer key starting
                // with one of these names, such as "root.OSD.enTimeX", is handled as that name.
                if (line.ToUpper().StartsWith("root.OSD.IntervColor".ToUpper()) || line.ToUpper().StartsWith("root.TEMPOSD.IntervColor".ToUpper()))
                {
                    keyValue = line.Split(new string[] { "=" }, StringSplitOptions.None);
                    if (keyValue.Length == 2)
                        OSDOptions.IntervColor = Convert.ToInt32(keyValue[1]);
                    else
                        OSDOptions.IntervColor = 0;
                }
                else if (line.ToUpper().StartsWith("root.OSD.osdColor".ToUpper()) || line.ToUpper().StartsWith("root.TEMPOSD.osdColor".ToUpper()))
                {
                    keyValue = line.Split(new string[] { "=" }, StringSplitOptions.None);
                    if (keyValue.Length == 2)
                        OSDOptions.OSDColor = keyValue[1];
                    else
                        OSDOptions.OSDColor = Convert.ToString(0);
                }
                else if (line.ToUpper().StartsWith("root.OSD.enTime".ToUpper()) || line.ToUpper().StartsWith("root.TEMPOSD.enTime".ToUpper()))
                {
                    keyValue = line.Split(new string[] { "=" }, StringSplitOptions.None);
                    if (keyValue.Length == 2)
                        OSDOptions.EnTime = Convert.ToInt32(keyValue[1]);
                    else
                        OSDOptions.EnTime = 0;
                }
                else if (line.ToUpper().StartsWith("root.OSD.enFrame".ToUpper()) || line.ToUpper().StartsWith("root.TEMPOSD.enFrame".ToUpper()))
                {
                    keyValue = line.Split(new string[] { "=" }, StringSplitOptions.None);
                    if (keyValue.Length == 2)
                        OSDOptions.EnFrame = Convert.ToInt32(keyValue[1]);
                    else
                        OSDOptions.EnFrame = 0;
                }
                else if (line.ToUpper().StartsWith("root.OSD.timePos".ToUpper()) || line.ToUpper().StartsWith("root.TEMPOSD.timePos".ToUpper()))
                {
                    keyValue = line.Split(new string[] { "=" }, StringSplitOptions.None);
                    if (keyValue.Length == 2)
                    {
                        // A timePos value without exactly one comma resets both coordinates to 0
                        // instead of keeping earlier values.
                        parts = keyValue[1].Split(new string[] { "," }, StringSplitOptions.None);
                        if (parts.Length == 2)
                        {
                            OSDOptions.TimePos.X = Convert.ToInt32(parts[0]);
                            OSDOptions.TimePos.Y = Convert.ToInt32(parts[1]);
                        }
                        else
                        {
                            OSDOptions.TimePos.X = 0;
                            OSDOptions.TimePos.Y = 0;
                        }
                    }
                    else
                    {
                        OSDOptions.TimePos.X = 0;
                        OSDOptions.TimePos.Y = 0;
                    }

                }
                else if (line.ToUpper().StartsWith("root.OSD.TEXT".ToUpper()) || line.ToUpper().StartsWith("root.TEMPOSD.TEXT".ToUpper()))
                {
                    // The split is limited to two parts, so a value may itself contain "=":
                    // "root.OSD.TEXT0.Cont=a=b" gives the key "root.OSD.TEXT0.Cont" and the value
                    // "a=b".
                    keyValue = line.Split(new string[] { "=" }, 2, StringSplitOptions.None);
                    if (keyValue.Length == 2)
                    {
                        // The key must have exactly four dot parts, root.GROUP.TOKEN.FIELD. For
                        // example "root.OSD.Text1.Pos" gives the token "Text1" and the field
                        // "Pos"; any other shape is skipped.
                        parts = keyValue[0].Split(new string[] { "." }, StringSplitOptions.None);
                        if (parts.Length == 4)
                        {
                            // The entry is created when a token is first seen, so each later field
                            // line for that token updates the same item. An unknown field name
                            // still creates the entry.
                            if (OSDs.ContainsKey(parts[2]))
                                osd = OSDs[parts[2]];
                            else
                            {
                                osd = new OSDStructure();
                                osd.Token = parts[2];
                                OSDs.Add(parts[2], osd);
                            }

                            // The field name is compared without regard to case; a non-numeric
                            // value for any numeric field throws and ends the whole parse.
                            if (Strings.UCase(parts[3]) == Strings.UCase("enable"))
                                osd.Enable = Convert.ToInt32(keyValue[1]);
                            else if (Strings.UCase(parts[3]) == Strings.UCase("Cont"))
                                osd.Cont = keyValue[1];
                            else if (Strings.UCase(parts[3]) == Strings.UCase("Pos"))
                            {
                                xy = keyValue[1].Split(new string[] { "," }, StringSplitOptions.None);
                                if (xy.Length == 2)
                                {
                                    osd.Pos.X = Convert.ToInt32(xy[0]);
                                    osd.Pos.Y = Convert.ToInt32(xy[1]);
                                }
                                else
                                {
                                    osd.Pos.X = 0;
                                    osd.Pos.Y = 0;
                                }
                            }
                            else if (Strings.UCase(parts[3]) == Strings.UCase("bmpenable"))
                                osd.BMPEnable = Convert.ToInt32(keyValue[1]);
                            else if (Strings.UCase(parts[3]) == Strings.UCase("base64"))
                                osd.Base64 = Convert.ToInt32(keyValue[1]);
                            else if (Strings.UCase(parts[3]) == Strings.UCase("Bga"))
                                osd.BGA = Convert.ToInt32(keyValue[1]);

                            // The struct is a copy, so it must be written back here or the field
                            // just set would be lost.
                            OSDs[parts[2]] = osd;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sends the cached OSD options and the given items in one update. It returns true as soon
        /// as HttpPost returns without throwing; the reply is not examined. Any exception,
        /// including a null array, gives false.
        /// </summary>
        public bool SetOSDs(OSDStructure[] osds)
        {
            bool isSuccesss = false;

            try
            {
                WebHeaderCollection headers = new WebHeaderCollection();
                string sendData = "";
                headers.Add("Authorization", "Basic " + this.m_Authenticate);

                // OSD IntervColor
                sendData += "&OSD.IntervColor=" + Convert.ToString(this.m_OSDOptions.IntervColor);
                sendData += "&OSD.osdColor=" + this.m_OSDOptions.OSDColor;
                // fontSize is always sent as 3; the FontSize field is not used.
                sendData += "&OSD.fontSize=" + Convert.ToString(3);
                sendData += "&OSD.enTime=" + Convert.ToString(this.m_OSDOptions.EnTime);
                sendData += "&OSD.enFrame=" + Convert.ToString(this.m_OSDOptions.EnFrame);
                sendData += "&OSD.timePos=" + Convert.ToString(this.m_OSDOptions.TimePos.X) + "," + Convert.ToString(this.m_OSDOptions.TimePos.Y);

                // Each item adds its enable, Cont and Pos keys under its own token. An empty array
                // sends only the option keys.
                foreach (OSDStructure osd in osds)
                {
                    sendData += "&OSD." + osd.Token + ".enable=" + Convert.ToString(osd.Enable);
                    sendData += "&OSD." + osd.Token + ".Cont=" + osd.Cont;
                    sendData += "&OSD." + osd.Token + ".Pos=" + Convert.ToString(osd.Pos.X) + "," + Convert.ToString(osd.Pos.Y);
                }


                // The same "&key=value" text is appended to the URL and also passed to HttpPost as
                // its last argument.
                this.m_Http.HttpPost("http://" + this.m_SeriveAddress + "/cgi-bin/param.cgi?action=update&group=OSD&&channel=0" + sendData, "IPC_CGI", this.m_SeriveAddress, "text/html", headers, sendData);
                isSuccesss = true;
            }
            catch (Exception ex)
            {
                isSuccesss = false;
            }

            return isSuccesss;
        }

        /// <summary>
        /// Works like SetOSDs for a single item, except that it sends no fontSize key.
        /// </summary>
        public bool SetOSD(OSDStructure osd)
        {
            bool isSuccesss = false;

            try
            {
                WebHeaderCollection headers = new WebHeaderCollection();
                string sendData = "";
                headers.Add("Authorization", "Basic " + this.m_Authenticate);

                // OSD IntervColor
                sendData += "&OSD.IntervColor=" + Convert.ToString(this.m_OSDOptions.IntervColor);
                sendData += "&OSD.osdColor=" + this.m_OSDOptions.OSDColor;
                sendData += "&OSD.enTime=" + Convert.ToString(this.m_OSDOptions.EnTime);
                sendData += "&OSD.enFrame=" + Convert.ToString(this.m_OSDOptions.EnFrame);
                sendData += "&OSD.timePos=" + Convert.ToString(this.m_OSDOptions.TimePos.X) + "," + Convert.ToString(this.m_OSDOptions.TimePos.Y);

                sendData += "&OSD." + osd.Token + ".enable=" + Convert.ToString(osd.Enable);
                sendData += "&OSD." + osd.Token + ".Cont=" + osd.Cont;
                sendData += "&OSD." + osd.Token + ".Pos=" + Convert.ToString(osd.Pos.X) + "," + Convert.ToString(osd.Pos.Y);


                this.m_Http.HttpPost("http://" + this.m_SeriveAddress + "/cgi-bin/param.cgi?action=update&group=OSD&&channel=0" + sendData, "IPC_CGI", this.m_SeriveAddress, "text/html", headers, sendData);
                isSuccesss = true;
            }
            catch (Exception ex)
            {
                isSuccesss = false;
            }

            return isSuccesss;
        }
    }
}
