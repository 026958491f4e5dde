/*
 * Signs an NFe file and then, when the first mod element holds 65, completes the QR code text
 * inside the signed XML. It inserts the converted DigestValue after each &digVal=, hashes the text
 * enclosed between ?( and ), puts that hash in place of the token parameter and removes the
 * enclosing parentheses. Both overloads share this flow and differ only in the cIdToken text they
 * search for. Each edits nota.ConteudoXml as a string, then reparses it and saves it over
 * nota.CaminhoFisico, the same file Bll.Assinatura has just overwritten.
 */
using System;
using System.Xml;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Security.Cryptography.X509Certificates;

using ValvoDor.Bll;

namespace ValvoDor.BuscaNota.Assinatura
{
    public class AssinarNota
    {
        //O certificado é carregado anteriormente, assim o processo é iniciado com a variavel como parametro
        public Nota assinaNota(Nota nota, X509Certificate2 x509Cert)
        {
            Bll.Assinatura Assinatura = new Bll.Assinatura();
            // AssinarXml rewrites the file at nota.CaminhoFisico, so the Load below reads the
            // signed version, which is where the DigestValue element comes from.
            nota = Assinatura.AssinarXml(nota, x509Cert, "NFe");

            //pegar digest value e colocar no QRCode e em seguida colocar esse mesmo QrCode no final do xml
            XmlDocument doc = new XmlDocument();
            doc.Load(nota.CaminhoFisico);

            //validar se for modelo 65 inserir primeiro o DigestValue de acordo com o indicado na NT2015.002
            XmlNodeList list = doc.GetElementsByTagName("mod");
            // This loop runs at most once. The break at its end means only the first mod element
            // is examined, and a document with no mod element skips all QR processing.
            for(int i = 0; i < list.Count; i++)
            {
                if (list[i].InnerXml.Equals("65"))
                {

                    XmlNodeList list3 = doc.GetElementsByTagName("DigestValue");
                    // Only the first DigestValue in the document is used, since this inner loop
                    // also breaks after one pass.
                    for (int j = 0; j < list3.Count; j++)
                    {
                        string DigestValue = list3[j].InnerText;
                        // Every &digVal= in the string is extended with the converted digest. This
                        // must happen before the hash text is cut out below, so that the hashed
                        // text already contains the digest.
                        nota.ConteudoXml = nota.ConteudoXml.Replace("&digVal=", "&digVal=" + nota.convertToHexa(DigestValue));

                        string startFlag = "?(";
                        string endFlag = ")";
                        string strX = nota.ConteudoXml;
                        string cHashQRCode = "";
                        // pos1 is the index just after the first ?( and pos2 is the first ) after
                        // it. For text ?(abc) the extracted cHashQRCode is abc; if no ) follows,
                        // cHashQRCode stays empty.
                        int pos1 = strX.IndexOf(startFlag) + 2;
                        if (pos1 >= 0)
                        {
                            int pos2 = strX.IndexOf(endFlag, pos1);
                            if (pos2 >= 0)
                            {
                                cHashQRCode = strX.Substring(pos1, pos2 - pos1);
                            }
                        }

                        string cHashQRCodeCrip = nota.convertToSHA1(cHashQRCode);
                        // The literal cIdToken text is replaced by cIdToken=000001 plus the
                        // cHashQRCode parameter. Then ?( becomes ? and )]]> becomes ]]>, which
                        // removes the marker parentheses from the URL. If the literal is absent,
                        // only the parentheses are removed.
                        nota.ConteudoXml = nota.ConteudoXml.Replace("&cIdToken=000001SEU-CSC-AQUI", "&cIdToken=000001&cHashQRCode=" + cHashQRCodeCrip).Replace("?(", "?").Replace(")]]>", "]]>");
                        break;
                    }
                }
                break;
            }

            // The edited string, not the loaded doc, is what gets saved. When mod is not 65, this
            // is the signed XML unchanged.
            doc = Xml.StringToXml(nota.ConteudoXml);
            doc.Save(nota.CaminhoFisico);

            return nota;
        }

        /// <summary>
        /// Follows the same flow as the overload above, except that the token searched for is
        /// cIdToken followed by idCsc and csc together. For example, idCsc 7 and csc ABC turn
        /// &amp;cIdToken=7ABC into &amp;cIdToken=7&amp;cHashQRCode= plus the hash, so csc no longer
        /// appears in the saved XML.
        /// </summary>
        public Nota assinaNota(Nota nota, X509Certificate2 x509Cert, string csc, string idCsc)
        {
            Bll.Assinatura Assinatura = new Bll.Assinatura();
            nota = Assinatura.AssinarXml(nota, x509Cert, "NFe");

            //pegar digest value e colocar no QRCode e em seguida colocar esse mesmo QrCode no final do xml
            XmlDocument doc = new XmlDocument();
            doc.Load(nota.CaminhoFisico);

            //validar se for modelo 65 inserir primeiro o DigestValue de acordo com o indicado na NT2015.002
            XmlNodeList list = doc.GetElementsByTagName("mod");
            for (int i = 0; i < list.Count; i++)
            {
                if (list[i].InnerXml.Equals("65"))
                {

                    XmlNodeList list3 = doc.GetElementsByTagName("DigestValue");
                    for (int j = 0; j < list3.Count; j++)
                    {
                        string DigestValue = list3[j].InnerText;
                        nota.ConteudoXml = nota.ConteudoXml.Replace("&digVal=", "&digVal=" + nota.convertToHexa(DigestValue));

                        string startFlag = "?(";
                        string endFlag = ")";
                        string strX = nota.ConteudoXml;
                        string cHashQRCode = "";
                        int pos1 = strX.IndexOf(startFlag) + 2;
                        if (pos1 >= 0)
                        {
                            int pos2 = strX.IndexOf(endFlag, pos1);
                            if (pos2 >= 0)
                            {
                                cHashQRCode = strX.Substring(pos1, pos2 - pos1);
                            }
                        }

                        string cHashQRCodeCrip = nota.convertToSHA1(cHashQRCode);
                        nota.ConteudoXml = nota.ConteudoXml.Replace("&cIdToken=" + idCsc + csc, "&cIdToken=" + idCsc + "&cHashQRCode=" + cHashQRCodeCrip).Replace("?(", "?").Replace(")]]>", "]]>");
                        break;
                    }
                }
                break;
            }

            doc = Xml.StringToXml(nota.ConteudoXml);
            doc.Save(nota.CaminhoFisico);

            return nota;
        }

    }
}
