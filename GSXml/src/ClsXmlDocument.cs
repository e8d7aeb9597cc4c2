/*
 * Wraps a System.Xml XmlDocument and, after LoadXml, keeps snapshot wrappers of its top-level
 * child nodes, its attributes and its root element. The constructor first runs the license check
 * held in ModXml.G_License, creating that object on first use, and throws if authorization fails.
 * LoadXml must be called before ChildNodes, Attributes, DocumentElement, the select methods or
 * GetAttribute, because the fields they read stay null until then. Name lookups go through ModXml
 * and search only the top-level wrapped nodes, comparing names ordinally.
 */
using GSLicense;
using System;
using System.Collections.Generic;
using System.Xml;

namespace GSXml
{
    public class ClsXmlDocument
    {
        private XmlDocument m_Doc;
        private ClsXmlNodeList m_ChildNodes;
        private Dictionary<string, string> m_Attributes;
        private ClsXmlElement m_XmlElement;

        public ClsXmlDocument()
        {
            // G_License is static and shared by every wrapper class, so the first constructor to
            // run creates it and later ones reuse it.
            if (ModXml.G_License is null) ModXml.G_License = new ClsLicense("");
            if (!ModXml.G_License.get_IsAuthorization("nvK8+q/aYKB003NuygSAEg==")) throw new Exception("Unauthorized!");
            m_Doc = new XmlDocument();
        }

        public void LoadXml(string xml)
        {
            // The wrapper fields below are rebuilt only after this parse returns.
            m_Doc.LoadXml(xml);
            m_ChildNodes = new ClsXmlNodeList();
            foreach (XmlNode item in m_Doc.ChildNodes)
            {
                m_ChildNodes.AddNode(new ClsXmlNode(item));
            }
            m_Attributes = new Dictionary<string, string>();
            // An XmlDocument is not an element, so its Attributes is null and the dictionary stays
            // empty; the check keeps the loop from running over null.
            if(m_Doc.Attributes != null)
            {
                foreach (XmlAttribute att in m_Doc.Attributes)
                    m_Attributes.Add(att.Name, att.Value);
            }            
            // The document element wrapper is built over the root element of the document.
            m_XmlElement = new ClsXmlElement(m_Doc.DocumentElement);
        }

        //
        // 摘要:
        //     获取此节点及其所有子节点的 XML 表示形式。
        //
        // 返回结果:
        //     包含 XML 片段的字符串。
        public string OuterXml
        {
            get
            {
                return m_Doc.OuterXml;
            }
        }

        public ClsXmlNodeList ChildNodes
        {
            get { return m_ChildNodes; }
        }
        
        public Dictionary<string,string> Attributes
        {
            get { return m_Attributes;}
        }

        public ClsXmlElement DocumentElement
        {
            get { return m_XmlElement; }
        }

        public ClsXmlNameTable NameTable
        {
            get
            {
                // A new wrapper is created on each read, over the same underlying name table.
                return new ClsXmlNameTable(m_Doc.NameTable);
            }
        }

        public String Prefix
        {
            get { return m_Doc.Prefix; }
            set { m_Doc.Prefix = value; }
        }

        public String LocalName
        {
            get { return m_Doc.LocalName; }
        }

        public String NamespaceURI
        {
            get { return m_Doc.NamespaceURI; }
        }

        public ClsXmlNodeList SelectNodes(string nodeName)
        {
            // Only the top-level children wrapped by LoadXml are searched, not deeper descendants:
            // for "<a><b/></a>", SelectNodes("a") finds one node and SelectNodes("b") finds none.
            return ModXml.SelectNodes(m_ChildNodes, nodeName);
        }

        public ClsXmlNode SelectSingleNode(string nodeName)
        {
            return ModXml.SelectSingleNode(m_ChildNodes, nodeName);
        }

        public bool ContainsNode(string nodeName)
        {
            return ModXml.ContainsNode(m_ChildNodes, nodeName);
        }

        public string GetAttribute(string attributeName)
        {
            // A missing attribute gives "", the same result as an attribute whose value is empty.
            if (m_Attributes.ContainsKey(attributeName)) return m_Attributes[attributeName];
            return "";
        }
    }
}
