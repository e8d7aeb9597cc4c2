/*
 * Wraps one XmlNode, copying its name, value, inner text and attributes at construction and then
 * wrapping its children through ClsXmlNodeList, which wraps theirs in turn, so building one node
 * builds its whole subtree. Name, Value and InnerText are settable copies: changing them does not
 * touch the underlying XmlNode, while OuterXml and NodeType still read that node live. Child
 * lookups go through ModXml over the wrapped direct children only, matching names ordinally. The
 * constructor runs the shared license check and throws if authorization fails.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using GSLicense;

namespace GSXml
{
    public class ClsXmlNode
    {
        private ClsXmlNodeList m_ChildNodes;
        private XmlNode m_Node;
        private Dictionary<string, string> m_Attributes;

        /// <summary>
        /// Assigning Name changes what ModXml lookups on a list holding this node match, but
        /// OuterXml still shows the name in the underlying XmlNode.
        /// </summary>
        public string Name { get; set; }
        public string Value { get; set; }
        public string InnerText { get; set; }
        public string OuterXml
        {
            get
            {
                return m_Node.OuterXml;
            }
        }
        public Dictionary<string, string> Attributes
        {
            get { return m_Attributes; }
        }

        public XmlNodeType NodeType
        {
            get
            {
                // The cast is valid because the nested enum uses the same numbers as
                // System.Xml.XmlNodeType, for example Element is 1 and Comment is 8 in both.
                return (XmlNodeType)m_Node.NodeType;
            }
        }

        public ClsXmlNode(XmlNode node)
        {
            if (ModXml.G_License is null) ModXml.G_License = new ClsLicense("");
            if (!ModXml.G_License.get_IsAuthorization("nvK8+q/aYKB003NuygSAEg==")) throw new Exception("Unauthorized!");
            m_Node = node;
            Name = m_Node.Name;
            // For element nodes the XmlNode Value is null; text, comment and similar nodes carry
            // their content here.
            Value = m_Node.Value;
            InnerText = m_Node.InnerText;
            m_Attributes = new Dictionary<string, string>();
            // Non-element nodes such as text have null Attributes, so their dictionary stays
            // empty.
            if(node.Attributes != null)
            {
                foreach (XmlAttribute att in node.Attributes)
                    m_Attributes.Add(att.Name, att.Value);
            }            
            // Recursion happens here: each child wrapper wraps its own children, so the work and
            // the license checks grow with the size of the subtree.
            m_ChildNodes = new ClsXmlNodeList(m_Node.ChildNodes);
        }
       
        /// <summary>
        /// This returns the inner list itself, so adding or removing through it changes what this
        /// node's select methods search.
        /// </summary>
        public List<ClsXmlNode> ChildNodes
        {
            get { return m_ChildNodes.Nodes; }
        }

        public ClsXmlNodeList SelectNodes(string nodeName)
        {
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

        /// <summary>
        /// The members mirror System.Xml.XmlNodeType value for value so the NodeType cast maps one
        /// to one; renumbering a member would break that mapping.
        /// </summary>
        public enum XmlNodeType
        {
            //
            // 摘要:
            //     一个表示尚未创建的节点的清空节点。
            None = 0,
            //
            // 摘要:
            //     元素节点，例如：<item>。
            Element = 1,
            //
            // 摘要:
            //     特性节点，例如：id='123'。
            Attribute = 2,
            //
            // 摘要:
            //     此节点的内容（包含在一个元素或特性中的文本字符串）。
            Text = 3,
            //
            // 摘要:
            //     CDATA 部分节点，例如：<!CDATA[my escaped text]]>。
            CDATA = 4,
            //
            // 摘要:
            //     实体参考节点，例如：&num;。
            EntityReference = 5,
            //
            // 摘要:
            //     实体声明节点，例如：<!ENTITY...>。
            Entity = 6,
            //
            // 摘要:
            //     处理指令节点，例如：<?pi test?>。
            ProcessingInstruction = 7,
            //
            // 摘要:
            //     一个注释节点；例如：<!-- my comment -->。
            Comment = 8,
            //
            // 摘要:
            //     文档对象节点，表示文档树的根。
            Document = 9,
            //
            // 摘要:
            //     文档类型声明，例如：<!DOCTYPE...>。
            DocumentType = 10,
            //
            // 摘要:
            //     文档片段节点。
            DocumentFragment = 11,
            //
            // 摘要:
            //     符号定义，例如：<!NOTATION...>。
            Notation = 12,
            //
            // 摘要:
            //     本节点是不包括 xml:space="preserve" 的文本节点中的空白。
            Whitespace = 13,
            //
            // 摘要:
            //     本节点是包含 xml:space="preserve" 的文本节点中的空白。
            SignificantWhitespace = 14,
            //
            // 摘要:
            //     元素节点末尾，例如：</item>。
            EndElement = 15,
            //
            // 摘要:
            //     返回实体替换的末尾。
            EndEntity = 16,
            //
            // 摘要:
            //     声明节点，例如：<?xml version='1.0'?>。
            XmlDeclaration = 17,
        }

        /// <summary>
        /// Only the attributes copied at construction are checked; keys are qualified names such as
        /// "xml:lang".
        /// </summary>
        public bool ContainsAttribute (string attributeName)
        {
            if (m_Attributes.ContainsKey(attributeName)) return true;
            return false;
        }

        public string GetAttribute(string attributeName)
        {
            // A missing attribute gives "" rather than null.
            if(m_Attributes.ContainsKey(attributeName)) return m_Attributes[attributeName];
            return "";
        }
    }
}
