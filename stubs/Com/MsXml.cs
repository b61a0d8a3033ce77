/*
 * Stand-in for the MSXML DOM document that 003 creates as COM "Microsoft.XMLDOM" (msxml3.dll),
 * over System.Xml, with the members that 003 calls late-bound (kenshin_xml.vb and the kenshin
 * files that use its nodes, kenshin.section7.vb CalcTotalAmount): load, save, selectNodes,
 * selectSingleNode, createNode, createTextNode, createAttribute; on nodes text, value, baseName, tagName,
 * namespaceURI, parentNode, nextSibling, firstChild, childNodes, attributes.setNamedItem, appendChild,
 * insertBefore, removeChild, removeAttribute, selectSingleNode; node lists item(i) (Nothing past the end)
 * and For Each.
 * MSXML behaviour kept: this document's query language (XSL Patterns) matches a name by the name written in
 * the document, so "/ClinicalDocument/code/@code" finds the element of a default namespace (System.Xml's
 * XPath would find nothing); an attribute named "xsi:type" is made in the namespace of its prefix; text is
 * the value of an attribute or text node, or the trimmed text of an element, and setting it on an element
 * replaces the element's content; load gives False on a missing or broken file; whitespace-only text is
 * dropped on load, and save writes the nodes as they are (no indenting, CR LF kept) in the encoding that
 * the document's XML declaration names (UTF-8 when it names none).
 */
using System;
using System.Collections;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Xml;

namespace MSXML
{
    /// <summary>A node of the document (IXMLDOMNode and the element and attribute members).</summary>
    public class IXMLDOMNode
    {
        internal readonly XmlNode Node;

        internal IXMLDOMNode(XmlNode node) { Node = node; }

        internal static IXMLDOMNode Wrap(XmlNode node) =>
            node == null ? null : node is XmlDocument d ? new DOMDocument(d) : new IXMLDOMNode(node);

        internal static XmlNode Unwrap(object node) => (node as IXMLDOMNode)?.Node;

        public string text
        {
            get => Node is XmlElement || Node is XmlDocument ? Node.InnerText.Trim() : Node.Value;
            set
            {
                if (Node is XmlElement) Node.InnerText = value;
                else Node.Value = value;
            }
        }

        public object value
        {
            get => Node.Value;
            set => Node.Value = Convert.ToString(value);
        }

        public string baseName => Node.LocalName;
        public string tagName => Node.Name;
        public string namespaceURI => Node.NamespaceURI;
        public IXMLDOMNode parentNode => Wrap(Node is XmlAttribute a ? null : Node.ParentNode);
        public IXMLDOMNode nextSibling => Wrap(Node.NextSibling);
        public IXMLDOMNode firstChild => Wrap(Node.FirstChild);
        public IXMLDOMNodeList childNodes => new IXMLDOMNodeList(Node.ChildNodes);
        public IXMLDOMNamedNodeMap attributes => Node.Attributes == null ? null : new IXMLDOMNamedNodeMap(Node.Attributes);

        public IXMLDOMNode appendChild(object newChild) => Wrap(Node.AppendChild(Unwrap(newChild)));

        /// <summary>Inserts before refChild, or at the end when refChild is Nothing.</summary>
        public IXMLDOMNode insertBefore(object newChild, object refChild) =>
            Wrap(Node.InsertBefore(Unwrap(newChild), Unwrap(refChild)));

        public IXMLDOMNode removeChild(object childNode) => Wrap(Node.RemoveChild(Unwrap(childNode)));

        public void removeAttribute(string name) => ((XmlElement)Node).RemoveAttribute(name);

        public IXMLDOMNodeList selectNodes(string queryString) =>
            new IXMLDOMNodeList(Node.SelectNodes(XslPattern.ToXPath(queryString)));

        public IXMLDOMNode selectSingleNode(string queryString) =>
            Wrap(Node.SelectSingleNode(XslPattern.ToXPath(queryString)));
    }

    [ProgId("Microsoft.XMLDOM")]
    public class DOMDocument : IXMLDOMNode
    {
        const string XsiNamespace = "http://www.w3.org/2001/XMLSchema-instance";

        XmlDocument Doc => (XmlDocument)Node;

        public DOMDocument() : base(new XmlDocument()) { }

        internal DOMDocument(XmlDocument doc) : base(doc) { }

        /// <summary>Reads the file; False when it is missing or not well-formed.</summary>
        public bool load(object xmlSource)
        {
            try
            {
                Doc.Load(Scripting.FileSystemObject.Local(Convert.ToString(xmlSource)));
                return true;
            }
            catch (Exception e) when (e is IOException || e is XmlException || e is UnauthorizedAccessException)
            {
                Doc.RemoveAll();
                return false;
            }
        }

        public void save(object destination)
        {
            Encoding encoding = new UTF8Encoding(false);
            if (Doc.FirstChild is XmlDeclaration decl && decl.Encoding != "")
                encoding = Encoding.GetEncoding(decl.Encoding);
            if (encoding is UTF8Encoding) encoding = new UTF8Encoding(false);
            XmlWriterSettings settings = new XmlWriterSettings
            {
                Encoding = encoding,
                Indent = false,
                NewLineHandling = NewLineHandling.None,
                OmitXmlDeclaration = !(Doc.FirstChild is XmlDeclaration),
            };
            using (XmlWriter writer = XmlWriter.Create(Scripting.FileSystemObject.Local(Convert.ToString(destination)), settings))
                Doc.Save(writer);
        }

        /// <summary>type 1 is an element; the name is made in namespaceURI.</summary>
        public IXMLDOMNode createNode(object type, string name, string namespaceURI) =>
            Wrap(Doc.CreateNode((XmlNodeType)Convert.ToInt32(type), name, namespaceURI));

        public IXMLDOMNode createTextNode(string data) => Wrap(Doc.CreateTextNode(data));

        /// <summary>A prefixed name ("xsi:type") is made in the namespace that its prefix stands for.</summary>
        public IXMLDOMNode createAttribute(string name)
        {
            int colon = name.IndexOf(':');
            if (colon < 0) return Wrap(Doc.CreateAttribute(name));
            string prefix = name.Substring(0, colon);
            string ns = Doc.DocumentElement?.GetNamespaceOfPrefix(prefix) ?? "";
            if (ns == "" && prefix == "xsi") ns = XsiNamespace;
            return Wrap(Doc.CreateAttribute(prefix, name.Substring(colon + 1), ns));
        }
    }

    /// <summary>A list of nodes (IXMLDOMNodeList): item(i), Nothing past the end.</summary>
    public class IXMLDOMNodeList : IEnumerable
    {
        readonly XmlNodeList list;

        internal IXMLDOMNodeList(XmlNodeList list) { this.list = list; }

        [System.Runtime.CompilerServices.IndexerName("item")]
        public IXMLDOMNode this[int index] => index >= 0 && index < list.Count ? Wrap(list[index]) : null;

        static IXMLDOMNode Wrap(XmlNode node) => IXMLDOMNode.Wrap(node);

        public IEnumerator GetEnumerator()
        {
            foreach (XmlNode node in list)
                yield return Wrap(node);
        }
    }

    /// <summary>The attributes of an element (IXMLDOMNamedNodeMap).</summary>
    public class IXMLDOMNamedNodeMap
    {
        readonly XmlAttributeCollection map;

        internal IXMLDOMNamedNodeMap(XmlAttributeCollection map) { this.map = map; }

        /// <summary>Adds the attribute, in place of one of the same name.</summary>
        public IXMLDOMNode setNamedItem(object newItem) => IXMLDOMNode.Wrap(map.SetNamedItem(IXMLDOMNode.Unwrap(newItem)));
    }

    /// <summary>
    /// The document's query language (XSL Patterns) names elements as they are written, so each unprefixed
    /// element name in a path step becomes a test of name(), which XPath then matches in any namespace.
    /// </summary>
    static class XslPattern
    {
        internal static string ToXPath(string pattern)
        {
            StringBuilder xpath = new StringBuilder();
            int i = 0;
            while (i < pattern.Length)
            {
                if (pattern[i] == '/')
                {
                    xpath.Append('/');
                    i++;
                    continue;
                }
                int end = StepEnd(pattern, i);
                xpath.Append(Step(pattern.Substring(i, end - i)));
                i = end;
            }
            return xpath.ToString();
        }

        /// <summary>The end of the step at start: the next '/' outside brackets and quotes.</summary>
        static int StepEnd(string pattern, int start)
        {
            int depth = 0;
            char quote = '\0';
            for (int i = start; i < pattern.Length; i++)
            {
                char c = pattern[i];
                if (quote != '\0') { if (c == quote) quote = '\0'; }
                else if (c == '\'' || c == '"') quote = c;
                else if (c == '[' || c == '(') depth++;
                else if (c == ']' || c == ')') depth--;
                else if (c == '/' && depth == 0) return i;
            }
            return pattern.Length;
        }

        static string Step(string step)
        {
            int nameEnd = 0;
            while (nameEnd < step.Length && (char.IsLetterOrDigit(step[nameEnd]) || "_-.".IndexOf(step[nameEnd]) >= 0))
                nameEnd++;
            string name = step.Substring(0, nameEnd);
            string rest = step.Substring(nameEnd);
            if (name == "" || name == "." || name == ".." || !(char.IsLetter(name[0]) || name[0] == '_')
                || rest.StartsWith("(") || rest.StartsWith(":"))
                return step;
            return "*[name()='" + name + "']" + rest;
        }
    }
}
