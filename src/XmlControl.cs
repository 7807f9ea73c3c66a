/*
 * Wraps XmlDocument loading and XPath selection, reporting failures through ExceptionControl and
 * returning false or null, and turns version nodes into dictionaries, string lists or filtered
 * node lists.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using RCP.Properties;

namespace RCP
{
    public class XmlControl
    {
        public bool loadFile(string filename, out XmlDocument doc)
        {
            try
            {
                doc = new XmlDocument();
                // With no resolver, external references such as DTDs are not fetched while
                // loading.
                doc.XmlResolver = null;
                doc.Load(filename);
                return true;
            }
            catch (System.Exception e)
            {
                new ExceptionControl(e, Resources.texterrorxmlload, false);
                doc = null;
                return false;
            }
        }

        public XmlNodeList getNodes(XmlDocument doc, string xnode)
        {
            try
            {
                // An invalid XPath is reported and gives null, so callers must check before
                // iterating.
                return doc.SelectNodes(xnode);
            }
            catch (System.Exception e)
            {
                new ExceptionControl(e, Resources.texterrorparsingxml, false);
                return null;
            }
        }

        public Dictionary<string, string> getPairsOfValuesFromNodes(XmlNodeList nodeslist, string value1, string value2)
        {
            var outdictionary = new Dictionary<string, string>();

            foreach (XmlNode item in nodeslist)
                outdictionary.Add(item[value1].InnerText, item[value2].InnerText);

            return outdictionary;
        }

        public Dictionary<int, string> convertDictionaryToVersionDictionary(Dictionary<string, string> indictionary)
        {
            var outdictionary = new Dictionary<int, string>();

            foreach(KeyValuePair<string, string> item in indictionary)
                outdictionary.Add(int.Parse(item.Key.Replace(".", "")), item.Value);

            return outdictionary;
        }

        public List<string> getStringsFromNodes(XmlNodeList nodeslist, string stringname)
        {
            var outlist = new List<string>();

            foreach (XmlNode node in nodeslist)
                outlist.Add(node[stringname].InnerText);

            // Empty texts are dropped after collection.
            outlist = outlist.Where(x => x != "").ToList();

            return outlist;
        }

        /// <summary>
        /// Removes from the document every node whose version number, parsed as above, is at or
        /// below the given version, then reselects the remaining "version" children of the parent.
        /// Example with version 120: "1.1.0" (110) is removed and "1.3.0" (130) kept. With nothing
        /// removed, the input list is returned unchanged.
        /// </summary>
        public XmlNodeList getOnlyNewNodes(XmlNodeList allnodes, string nodestring, int version)
        {
            var newnodes = new List<XmlNode>();

            foreach (XmlNode item in allnodes)
                if (int.Parse(item[nodestring].InnerText.Replace(".", "")) <= version)
                    newnodes.Add(item);

            XmlNode parent = null;
            // Removal waits until the walk is done, so the list being walked does not change under
            // it.
            foreach (XmlNode item in newnodes)
            {
                parent = item.ParentNode;
                parent.RemoveChild(item);
            }

            if (parent == null)
                return allnodes;

            allnodes = parent.SelectNodes("version");

            return allnodes;
        }
    }
}
