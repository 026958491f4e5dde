/*
 * Builds and saves the authorized form of a note. atualizaXMLAutorizado wraps the note's NFe
 * element and a protNFe block, built from the reception reply, inside an nfeProc string.
 * salvarNotaAutorizada parses and writes nota.ConteudoXml. The nfeProc string is therefore saved
 * only if it was first placed in ConteudoXml.
 */
using System;
using System.Xml;
using System.Xml.Schema;
using ValvoDor.Retorno;


namespace ValvoDor.BuscaNota.AutorizacaoNFe
{
    public class AtualizaXMLAutorizado
    {
        public string atualizaXMLAutorizado(Nota nota, string versaoNFe, RetRecepcao RetRetorno)
        {
            string strXMLAutorizado;

            strXMLAutorizado = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>";
            strXMLAutorizado = strXMLAutorizado + "<nfeProc xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" + versaoNFe + "\">";

            string strXmlNota = nota.ConteudoXml;

            // Copies the note from its first "<NFe" to the end, which drops any XML declaration so
            // the result has only one. If "<NFe" is absent, IndexOf gives -1 and Substring throws
            // ArgumentOutOfRangeException.
            int nStart = strXmlNota.IndexOf("<NFe");
            int nCount = strXmlNota.Length - nStart;
            strXMLAutorizado = strXMLAutorizado + strXmlNota.Substring(nStart, nCount);

            strXMLAutorizado = strXMLAutorizado + "<protNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao =\"" + versaoNFe + "\">";
            strXMLAutorizado = strXMLAutorizado + "  <infProt>";
            // Reply values are concatenated as they are, in this fixed order. The dhRecbto element
            // takes its value from the dhRecto property.
            strXMLAutorizado = strXMLAutorizado + "      <tpAmb>" + RetRetorno.tpAmb + "</tpAmb>";
            strXMLAutorizado = strXMLAutorizado + "\t    <verAplic>" + RetRetorno.verAplic + "</verAplic>";
            strXMLAutorizado = strXMLAutorizado + "\t    <chNFe>" + RetRetorno.chNFe + "</chNFe>";
            strXMLAutorizado = strXMLAutorizado + "\t    <dhRecbto>" + RetRetorno.dhRecto + "</dhRecbto>";
            strXMLAutorizado = strXMLAutorizado + "\t    <nProt>" + RetRetorno.nProt + "</nProt>";
            strXMLAutorizado = strXMLAutorizado + "\t    <digVal>" + RetRetorno.digVal + "</digVal>";
            strXMLAutorizado = strXMLAutorizado + "\t    <cStat>" + RetRetorno.Status + "</cStat>";
            strXMLAutorizado = strXMLAutorizado + "\t    <xMotivo>" + RetRetorno.Motivo + "</xMotivo>";
            strXMLAutorizado = strXMLAutorizado + "\t</infProt>";
            strXMLAutorizado = strXMLAutorizado + "</protNFe>";
            strXMLAutorizado = strXMLAutorizado + "</nfeProc>";

            return strXMLAutorizado;
        }

        public void salvarNotaAutorizada(Nota nota)
        {
            try
            {
                XmlDocument docNFe = new XmlDocument();

                // Parsing comes first, so malformed content throws before the file is written. Any
                // failure is rethrown keeping only its message, with the prefix "Erro ao salvar a
                // nota: ".
                docNFe.LoadXml(nota.ConteudoXml.ToString());

                docNFe.Save(nota.CaminhoFisico);

            }
            catch (Exception err)
            {
                throw new Exception("Erro ao salvar a nota: " + err.Message);
            }
        }
    }
}
