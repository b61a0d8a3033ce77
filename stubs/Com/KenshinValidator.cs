/*
 * Stand-in for the maker's schema checker of the 特定健診 / 特定保健指導 XML files, COM
 * "kenshin.CKenshinValidator", as 003 calls it (kenshin_xmlcheck.vb DoXmlCheck):
 * set NameSpaceURI, OutputPath (the log), xmlpath and XSDPath, then DoValidation checks the XML file against
 * the schema (with the schemas it includes or imports, found beside it) through System.Xml's XmlSchemaSet.
 * Each error and warning, and a schema or XML file that can't be read, is appended to the log as a line
 * (code page 932, the ANSI code page of Japanese Windows); DoValidation is True when there was none.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Xml;
using System.Xml.Schema;

namespace kenshin
{
    [ProgId("kenshin.CKenshinValidator")]
    public class CKenshinValidator
    {
        public string NameSpaceURI { get; set; } = "";
        public string OutputPath { get; set; } = "";
        public string xmlpath { get; set; } = "";
        public string XSDPath { get; set; } = "";

        public bool DoValidation()
        {
            bool valid = true;
            using (StreamWriter log = new StreamWriter(Scripting.FileSystemObject.Local(OutputPath), true, Scripting.FileSystemObject.Ansi))
            {
                try
                {
                    XmlSchemaSet schemas = new XmlSchemaSet { XmlResolver = new XmlUrlResolver() };
                    schemas.Add(NameSpaceURI, Path.GetFullPath(Scripting.FileSystemObject.Local(XSDPath)));
                    XmlReaderSettings settings = new XmlReaderSettings { ValidationType = ValidationType.Schema, Schemas = schemas };
                    settings.ValidationFlags |= XmlSchemaValidationFlags.ReportValidationWarnings;
                    settings.ValidationEventHandler += (sender, e) =>
                    {
                        valid = false;
                        log.WriteLine("{0}: {1}({2},{3}): {4}", e.Severity == XmlSeverityType.Error ? "Error" : "Warning",
                            xmlpath, e.Exception.LineNumber, e.Exception.LinePosition, e.Message);
                    };
                    using (XmlReader reader = XmlReader.Create(Scripting.FileSystemObject.Local(xmlpath), settings))
                        while (reader.Read()) { }
                }
                catch (Exception e) when (e is IOException || e is XmlException || e is XmlSchemaException || e is UnauthorizedAccessException)
                {
                    valid = false;
                    log.WriteLine("Error: {0} ({1}): {2}", xmlpath, XSDPath, e.Message);
                }
            }
            return valid;
        }
    }
}
