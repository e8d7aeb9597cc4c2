using GSLicense;
using System;
using System.Collections.Generic;
using System.Xml;

namespace GSXml
{

    /// <summary>
    /// Wraps an XML element and snapshots its child nodes and attributes when constructed;
    /// later edits to the document are not reflected in ChildNodes or Attributes.
    /// </summary>
    public class ClsXmlElement
    {
        private XmlNode m_Node;
        private ClsXmlNodeList m_ChildNodes;
        private Dictionary<string, string> m_Attributes;

        public ClsXmlNodeList ChildNodes
        {
            get { return m_ChildNodes; }
        }

        public Dictionary<string, string> Attributes
        {
            get { return m_Attributes; }
        }

        public ClsXmlElement(XmlNode node)
        {
            if (ModXml.G_License is null) ModXml.G_License = new ClsLicense("");
            if (!ModXml.G_License.get_IsAuthorization("nvK8+q/aYKB003NuygSAEg==")) throw new Exception("Unauthorized!");
            m_Node = node;
            // Copies every child node into ClsXmlNode wrappers, which in turn wrap their
            // own children, so the whole tree is built here.
            m_ChildNodes = new ClsXmlNodeList(m_Node.ChildNodes);
            m_Attributes = new Dictionary<string, string>();
            if (m_Node.Attributes != null)
            {
                foreach (XmlAttribute att in m_Node.Attributes)
                    m_Attributes.Add(att.Name, att.Value);
            }
        }       

        public ClsXmlNodeList SelectNodes(string nodeName)
        {
            // Builds a fresh wrapper tree on each call rather than using m_ChildNodes, so results
            // reflect the document's current state.
            return ModXml.SelectNodes(new ClsXmlNodeList(m_Node.ChildNodes), nodeName);
        }

        public ClsXmlNode SelectSingleNode(string nodeName)
        {
            return ModXml.SelectSingleNode(new ClsXmlNodeList(m_Node.ChildNodes), nodeName);
        }

        public string GetAttribute(string name)
        {
            return ModXml.GetAttribute(m_Attributes, name);
        }              

    }
}
