/*
 * Parses an XML string into an XmlDocument; malformed text makes LoadXml throw an XmlException.
 */
using System.Xml;

namespace ValvoDor.Bll
{
    public class Xml
    {
        public static XmlDocument StringToXml(string xml)
        {
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(xml);
            return doc;
        }
    }
}
