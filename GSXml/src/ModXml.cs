/*
 * Holds the state and helpers shared by the GSXml wrappers: the license object every constructor
 * checks, and lookups that scan the direct members of a ClsXmlNodeList by name. Names are compared
 * ordinally, so matching is case-sensitive and culture-independent, and descendants are never
 * searched.
 */
using Microsoft.VisualBasic.CompilerServices;
using System.Collections.Generic;

namespace GSXml
{
    [StandardModule]
    public sealed class ModXml
    {
        /// <summary>
        /// Stays null until the first wrapper constructor creates it; it is shared by every
        /// instance.
        /// </summary>
        public static GSLicense.ClsLicense G_License = null;

        public static ClsXmlNodeList SelectNodes(ClsXmlNodeList nodeLst, string nodeName)
        {
            // A new list is returned even when nothing matches, and it holds the same wrapper
            // objects in their original order.
            ClsXmlNodeList xmlNodes = new ClsXmlNodeList();
            foreach (ClsXmlNode childNode in nodeLst)
            {
                if (string.CompareOrdinal(childNode.Name, nodeName) == 0)
                    xmlNodes.AddNode(childNode);
            }
            return xmlNodes;
        }

        public static ClsXmlNode SelectSingleNode(ClsXmlNodeList nodeLst, string nodeName)
        {
            foreach (ClsXmlNode childNode in nodeLst)
            {
                if (string.CompareOrdinal(childNode.Name, nodeName) == 0)
                    return childNode;
            }
            // No match returns null.
            return null;
        }

        public static bool ContainsNode(ClsXmlNodeList nodeLst, string nodeName)
        {
            foreach (ClsXmlNode childNode in nodeLst)
            {
                if (string.CompareOrdinal(childNode.Name, nodeName) == 0)
                    return true;
            }
            return false;
        }

        public static string GetAttribute(Dictionary<string, string> attributes, string attributeName)
        {
            if (attributes.ContainsKey(attributeName)) return attributes[attributeName];
            // A missing attribute gives "" rather than null.
            return "";
        }
    }
}
