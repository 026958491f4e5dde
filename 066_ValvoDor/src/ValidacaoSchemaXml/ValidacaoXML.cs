/*
 * Reads an XML file through a reader that validates it against one XSD and reports whether any
 * schema error was raised; malformed XML or an unreadable schema throws instead.
 */
using System.IO;
using System.Xml;
using System.Xml.Schema;

namespace ValidacaoSchemaXml
{
    public class ValidacaoXML
    {
        //Retorna true quando o XML tem erros de schema (os chamadores tratam true como "XML não validado")
        public bool validarXML(string caminhoXml, string caminhoSchema, string ns)
        {
            bool erro = false;
            XmlReaderSettings config = new XmlReaderSettings();
            config.ValidationType = ValidationType.Schema;
            config.CloseInput = true;
            using (StreamReader schema = new StreamReader(caminhoSchema))
                config.Schemas.Add(ns, XmlReader.Create(schema));
            // With the default validation flags, warnings are not reported, so only errors set
            // erro.
            config.ValidationEventHandler += delegate (object sender, ValidationEventArgs e) { erro = true; };

            using (XmlReader leitor = XmlReader.Create(new StreamReader(caminhoXml), config))
            {
                // Validation happens only as nodes are read, so the reader is drained to the end
                // of the file.
                while (leitor.Read()) { }
            }
            return erro;
        }
    }
}
