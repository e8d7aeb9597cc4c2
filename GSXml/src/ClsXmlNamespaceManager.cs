/*
 * Builds an XmlNamespaceManager over the table held by a ClsXmlNameTable, after passing the shared
 * license check. Prefix mappings are added through AddNamespace, and the inner manager is exposed
 * for System.Xml calls.
 */
using System;
using System.Xml;
using GSLicense;

namespace GSXml
{
    public class ClsXmlNamespaceManager
    {
        private System.Xml.XmlNamespaceManager m_XmlNamespaceManager;

        public System.Xml.XmlNamespaceManager XmlNamespaceManager
        {
            get { return m_XmlNamespaceManager; }
        }

        public ClsXmlNamespaceManager(ClsXmlNameTable nameTable)
        {
            if (ModXml.G_License is null) ModXml.G_License = new ClsLicense("");
            if (!ModXml.G_License.get_IsAuthorization("nvK8+q/aYKB003NuygSAEg==")) throw new Exception("Unauthorized!");
            // The nameTable argument is dereferenced here, so it must not be null.
            m_XmlNamespaceManager = new System.Xml.XmlNamespaceManager(nameTable.XmlNameTable);
        }

        public void AddNamespace(string prefix, string uri)
        {
            m_XmlNamespaceManager.AddNamespace(prefix, uri);
        }
    }
}
