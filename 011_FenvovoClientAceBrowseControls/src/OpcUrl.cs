using System;


namespace Fenvovo.ClientAce.BrowseControls
{
    public class OpcUrl
    {
        public string Url
        {
            get { return m_Url; }
        }

        public string ProgID
        {
            get { return m_ProgID; }
        }

        public string ClsID
        {
            get { return m_ClsID; }
        }

        public OpcType Type
        {
            get { return m_Type; }
        }

        /// <summary>
        /// The first five characters of the URL are overwritten with the scheme for the new type,
        /// which lines up with the five-letter schemes opcda, opcdx and opcae. UA and NOTDEFINED
        /// match no case, so leadName stays empty and those five characters are just removed.
        /// </summary>
        internal OpcType TypeSetter
        {
            set
            {
                // this may result in establishing an invalid URL
                if (m_Url.Length >= 5)
                {
                    string leadName = "";

                    switch (value)
                    {
                        case OpcType.DA: leadName = "opcda"; break;
                        case OpcType.DX: leadName = "opcdx"; break;
                        case OpcType.AE: leadName = "opcae"; break;
                        case OpcType.XMLDA: leadName = "http"; break;
                    }
                    m_Url = leadName + m_Url.Substring(5, m_Url.Length - 5);
                }
                m_Type = value;
            }
        }

        public string HostName
        {
            get { return m_HostName; }
        }

        internal string HostNameSetter
        {
            set
            {
                // this may result in establishing an invalid URL
                if (m_Url.Length > 25 && m_Url.IndexOf("127.0.0.1", 8, 17) != -1)
                {
                    m_Url = m_Url.Substring(0, 8) + "localhost" + m_Url.Substring(17, m_Url.Length - 17);
                }

                m_HostName = value;
            }
        }

        public bool IsValid
        {
            get { return m_IsValid; }
        }

        private string m_Url = null;
        private string m_ProgID = null;
        private string m_ClsID = null;
        private string m_HostName = null;
        private OpcType m_Type = OpcType.NOTDEFINED;
        private bool m_IsValid = false;

        public OpcUrl(string url)
        {
            m_Url = url;
            // This default remains when the URL has no scheme separator and the constructor
            // returns early.
            m_HostName = "localhost";

            string remainingUrl = url;
            int separator;
            separator = remainingUrl.IndexOf("://");
            if (separator >= 0)
            {
                // A scheme not listed here leaves Type as NOTDEFINED, but parsing continues, so
                // such a URL is still marked valid if it carries a ProgID.
                switch (remainingUrl.Substring(0, separator))
                {
                    case "opcda": m_Type = OpcType.DA; break;
                    case "opcdx": m_Type = OpcType.DX; break;
                    case "opcae": m_Type = OpcType.AE; break;
                    case "http": m_Type = OpcType.XMLDA; break;
                    case "opc.tcp": m_Type = OpcType.UA; break;
                }
                remainingUrl = remainingUrl.Substring(separator + 3);
            }
            else
            {
                m_IsValid = false;
                return;
            }
            separator = remainingUrl.IndexOf('/');
            if (separator < 0)
            {
                // just a hostname
                if (m_Type == OpcType.XMLDA || m_Type == OpcType.UA)
                {
                    m_HostName = remainingUrl;
                    m_IsValid = true;
                    return;
                }
                else
                {
                    // no DCOM endpoint specified
                    m_IsValid = false;
                    return;
                }
            }
            else
            {
                m_HostName = remainingUrl.Substring(0, separator);
                remainingUrl = remainingUrl.Substring(separator + 1);
                separator = remainingUrl.IndexOf('/');
                if (remainingUrl.Length == 0)
                {
                    // no progID or CLSID
                    if (m_Type != OpcType.XMLDA && m_Type != OpcType.UA)
                    {
                        m_IsValid = false;
                        return;
                    }
                    m_IsValid = true;
                }
                else
                {
                    if (separator < 0)
                    {
                        m_ProgID = remainingUrl;
                        m_IsValid = true;
                        return;
                    }
                    else
                    {
                        m_ProgID = remainingUrl.Substring(0, separator);
                        remainingUrl = remainingUrl.Substring(separator + 1);
                        m_ClsID = remainingUrl.Replace("{", "").Replace("}", "");
                        m_IsValid = true;
                    }
                }
            }
        }
    }
}
