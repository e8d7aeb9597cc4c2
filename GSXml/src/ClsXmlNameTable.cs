/*
 * Wraps an XmlNameTable so it can pass between GSXml types, for example from
 * ClsXmlDocument.NameTable into ClsXmlNamespaceManager. The constructor runs the shared license
 * check and throws if authorization fails; every other member forwards straight to the wrapped
 * table.
 */
using System;
using System.Xml;
using GSLicense;

namespace GSXml
{
    public class ClsXmlNameTable
    {
        private System.Xml.XmlNameTable m_XmlNameTable;

        public System.Xml.XmlNameTable XmlNameTable
        {
            get { return m_XmlNameTable; }           
        }

        public ClsXmlNameTable(System.Xml.XmlNameTable xmlNameTable)
        {
            if (ModXml.G_License is null) ModXml.G_License = new ClsLicense("");
            if (!ModXml.G_License.get_IsAuthorization("nvK8+q/aYKB003NuygSAEg==")) throw new Exception("Unauthorized!");
            m_XmlNameTable = xmlNameTable;
        }

        /// <summary>
        /// Get returns null when the string is not yet in the table, while Add inserts it if needed
        /// and returns the stored instance.
        /// </summary>
        public string Get(char[] array, int offset, int length)
        {
            return m_XmlNameTable.Get(array, offset, length);
        }
        public string Get(string array)
        {
            return m_XmlNameTable.Get(array);
        }
        public string Add(char[] array, int offset, int length)
        {
            return m_XmlNameTable.Add(array, offset, length);
        }
        public string Add(string array)
        {
            return m_XmlNameTable.Add(array);
        }
    }
}
