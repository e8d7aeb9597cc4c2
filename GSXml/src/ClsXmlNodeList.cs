/*
 * Holds an ordered list of ClsXmlNode wrappers and supports enumeration, indexing and lookup by
 * attribute value. Building from an XmlNodeList wraps each node, and each wrapper wraps its own
 * children. A cache keyed by attribute name and value is filled by ContainsAttribute and read by
 * SelectSingleNodeByAttribute, so after a ContainsAttribute hit the later select returns the
 * cached node without scanning. The constructor runs the shared license check and throws if
 * authorization fails.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Xml;
using GSLicense;

namespace GSXml
{
    public class ClsXmlNodeList: IEnumerable<ClsXmlNode>
    {
        private List<ClsXmlNode> m_Nodes;
        private Dictionary<string, ClsXmlNode> m_AttributeNodes;

        public ClsXmlNodeList()
        {
            if (ModXml.G_License is null) ModXml.G_License = new ClsLicense("");
            if (!ModXml.G_License.get_IsAuthorization("nvK8+q/aYKB003NuygSAEg==")) throw new Exception("Unauthorized!");
            m_Nodes = new List<ClsXmlNode>();
            m_AttributeNodes = new Dictionary<string, ClsXmlNode>();
        }

        /// <summary>
        /// Chaining to the parameterless constructor runs the license check and creates both
        /// collections before any node is added.
        /// </summary>
        public ClsXmlNodeList(XmlNodeList nodeLst) : this()
        {
            foreach (XmlNode item in nodeLst)
            {
                AddNode(new ClsXmlNode(item));
            }
        }

        public int Count
        {
            get { return m_Nodes.Count; }
        }

        public List<ClsXmlNode> Nodes
        {
            get { return m_Nodes; }
        }

        public ClsXmlNode this[int index]
        {
            get
            {
                // An index outside 0 to Count minus 1 throws ArgumentOutOfRangeException from the
                // list.
                return m_Nodes[index];
            }
        }

        public void AddNode(ClsXmlNode node)
        {
            // The attribute cache is left as it is.
            m_Nodes.Add(node);
        }

        public ClsXmlNode SelectSingleNodeByAttribute(string attriName, string attriValue)
        {
            // The key joins name and value with an underscore, so name "id" with value "7" gives
            // "id_7".
            string key = attriName + "_" + attriValue;
            if (m_AttributeNodes.ContainsKey(key)) return m_AttributeNodes[key];
            foreach (ClsXmlNode node in m_Nodes)
            {
                // The first match in list order wins, and this path does not store it in the
                // cache.
                if (node.Attributes.ContainsKey(attriName) && node.Attributes[attriName] == attriValue) return node;
            }
            return null;
        }

        public bool ContainsAttribute(string attriName, string attriValue)
        {
            string key = attriName + "_" + attriValue;
            if (m_AttributeNodes.ContainsKey(key)) return true;
            foreach (ClsXmlNode node in m_Nodes)
            {
                if (node.Attributes.ContainsKey(attriName) && node.Attributes[attriName] == attriValue)
                {
                    // The first match is cached so a later SelectSingleNodeByAttribute with the
                    // same pair returns it directly.
                    m_AttributeNodes.Add(key, node);
                    return true;
                }
            }
            return false;
        }

        public IEnumerator<ClsXmlNode> GetEnumerator()
        {
            return m_Nodes.GetEnumerator();
        }
        IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

             
    }

}
