/*
 * Produces an enveloped XML digital signature for the document stored at nota.CaminhoFisico.
 * AssinarXml reads and parses the file and builds one Reference that points at an element id. It
 * signs that reference with the certificate's private key and embeds the Signature element in the
 * first element named by TagAssinatura. The resulting XML is stored both in nota.ConteudoXml and
 * back over the same file, so a caller that rereads the file afterwards sees the signed version.
 */
using System;
using System.Xml;
using System.IO;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;

namespace ValvoDor.Bll
{
    public class Assinatura
    {
        /// <summary>
        /// Assinatura Digital da Nota Fiscal
        /// </summary>
        /// <param name="nota">objeto contendo os dados da nota </param>
        /// <param name="TagAssinatura">Tag a ser assinada do XML. Ex: infNFe,infCanc,infInut</param>
        public Nota AssinarXml(Nota nota, X509Certificate2 x509Cert, string TagAssinatura, String URI = "")
        {
            StreamReader SR = null;

            try
            {
                // The file is read whole and the reader is closed at once. SR is then set to null
                // so that the finally block closes it only when reading failed partway.
                SR = File.OpenText(nota.CaminhoFisico);

                String XML = SR.ReadToEnd();
                SR.Close();
                SR = null;

                XmlDocument doc = new System.Xml.XmlDocument();
                // With PreserveWhitespace off, indentation between elements is dropped on load, so
                // both the digest and the text written back use the compact form.
                doc.PreserveWhitespace = false;
                doc.LoadXml(XML);

                System.Xml.XmlDocument xmldoc;
                System.Security.Cryptography.Xml.Reference reference = new System.Security.Cryptography.Xml.Reference();

                // The reference id is TagAssinatura followed by NotaId, e.g. tag NFe and NotaId
                // 123 give #NFe123. URI is used only when NotaId is empty, and if both are empty
                // the reference keeps its default Uri.
                if (!string.IsNullOrEmpty(nota.NotaId))
                    reference.Uri = "#" + TagAssinatura + nota.NotaId;
                else if (!string.IsNullOrEmpty(URI))
                    reference.Uri = URI;


                System.Security.Cryptography.Xml.SignedXml signedXml = new System.Security.Cryptography.Xml.SignedXml(doc);

                //now sign with RSA key.
                signedXml.SigningKey = x509Cert.PrivateKey;

                // The enveloped transform removes the Signature element from the digested content,
                // so the Signature can be appended inside the document afterwards without changing
                // the digest. C14N then canonicalizes the content before hashing.
                System.Security.Cryptography.Xml.XmlDsigEnvelopedSignatureTransform XmlDsigEnvelopedSignatureTransform = new System.Security.Cryptography.Xml.XmlDsigEnvelopedSignatureTransform();
                reference.AddTransform(XmlDsigEnvelopedSignatureTransform);
                System.Security.Cryptography.Xml.XmlDsigC14NTransform XmlDsigC14NTransform = new System.Security.Cryptography.Xml.XmlDsigC14NTransform();
                reference.AddTransform(XmlDsigC14NTransform);

                signedXml.AddReference(reference);

                System.Security.Cryptography.Xml.KeyInfo keyInfo = new System.Security.Cryptography.Xml.KeyInfo();
                keyInfo.AddClause(new System.Security.Cryptography.Xml.KeyInfoX509Data(x509Cert));
                signedXml.KeyInfo = keyInfo;
                // The signature is computed only after the reference and key are set. The KeyInfo
                // clause embeds the certificate so that its public key travels with the XML.
                signedXml.ComputeSignature();

                System.Xml.XmlElement xmldigitalSignature = signedXml.GetXml();
                System.Xml.XmlNodeList eleList = doc.GetElementsByTagName(TagAssinatura);

                // Only the first element with the TagAssinatura name receives the signature,
                // because of the break. If there is no such element, the signature is computed but
                // never attached.
                foreach (XmlNode node in eleList)
                {
                    node.AppendChild(doc.ImportNode(xmldigitalSignature, true));
                    break;
                }

                xmldoc = new System.Xml.XmlDocument();
                xmldoc.PreserveWhitespace = false;
                xmldoc = doc;

                string strReturn = xmldoc.OuterXml;
                nota.ConteudoXml = strReturn;

                //sobreescreve arquivo com XML assinado
                string strCaminhoDestino = nota.CaminhoFisico;

                // The signed text replaces the original file contents at the same path.
                System.IO.StreamWriter SW_2 = System.IO.File.CreateText(strCaminhoDestino);
                SW_2.Write(strReturn);
                SW_2.Close();

                return nota;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                if (SR != null)
                    SR.Close();
            }


        }
    }
}
