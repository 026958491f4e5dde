/*
 * Signs an event XML string in memory and returns the signed text. The reference id is built from
 * the event code, the note key and the sequence. The signature, which carries the certificate in
 * KeyInfo, is appended to the first element named TagAssinatura; otherwise the steps are the same
 * as in the inutilização signer.
 */
using System;
using System.IO;
using System.Xml;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Security.Cryptography.X509Certificates;

namespace ValvoDor.BuscaNota.Assinatura
{
    public class AssinaturaRecepcaoEvento
    {
        public string AssinarXml(String xmlString, X509Certificate2 x509Cert, String TagAssinatura, String chaveNota, String evento, String seqEvento, String URI = "")
        {
            StreamReader SR = null;

            try
            {

                XmlDocument doc = new XmlDocument();
                doc.PreserveWhitespace = false;
                doc.LoadXml(xmlString);

                //now sign with RSA key.
                System.Xml.XmlDocument xmldoc;
                System.Security.Cryptography.Xml.Reference reference = new System.Security.Cryptography.Xml.Reference();
                // The id is ID followed directly by evento, chaveNota and seqEvento with no
                // separators, e.g. E, K and 1 give #IDEK1. Each value is used exactly as passed,
                // so any padding must already be applied by the caller.
                reference.Uri = "#ID" + evento + chaveNota + seqEvento;
                System.Security.Cryptography.Xml.SignedXml signedXml = new System.Security.Cryptography.Xml.SignedXml(doc);
                signedXml.SigningKey = x509Cert.PrivateKey;

                // Enveloped comes first, then C14N: the Signature placed inside the document is
                // excluded from the digest before canonicalization.
                System.Security.Cryptography.Xml.XmlDsigEnvelopedSignatureTransform XmlDsigEnvelopedSignatureTransform = new System.Security.Cryptography.Xml.XmlDsigEnvelopedSignatureTransform();
                reference.AddTransform(XmlDsigEnvelopedSignatureTransform);
                System.Security.Cryptography.Xml.XmlDsigC14NTransform XmlDsigC14NTransform = new System.Security.Cryptography.Xml.XmlDsigC14NTransform();
                reference.AddTransform(XmlDsigC14NTransform);

                signedXml.AddReference(reference);
                System.Security.Cryptography.Xml.KeyInfo keyInfo = new System.Security.Cryptography.Xml.KeyInfo();
                keyInfo.AddClause(new System.Security.Cryptography.Xml.KeyInfoX509Data(x509Cert));
                signedXml.KeyInfo = keyInfo;
                signedXml.ComputeSignature();
                System.Xml.XmlElement xmldigitalSignature = signedXml.GetXml();
                System.Xml.XmlNodeList eleList = doc.GetElementsByTagName(TagAssinatura);
                // Only the first matching element receives the Signature. With no match, the
                // returned XML has no Signature.
                foreach (System.Xml.XmlNode node in eleList)
                {
                    node.AppendChild(doc.ImportNode(xmldigitalSignature, true));
                    break;
                }

                xmldoc = new System.Xml.XmlDocument();
                xmldoc.PreserveWhitespace = false;
                xmldoc = doc;
                string strReturn = xmldoc.OuterXml;
                return strReturn;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                if ((SR != null))
                    SR.Close();
            }
        }
    }
}
