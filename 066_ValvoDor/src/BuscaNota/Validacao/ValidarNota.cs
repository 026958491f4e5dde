/*
 * Validates XML files against a schema path under the fixed nfe namespace by delegating to
 * ValidacaoXML.validarXML. validarNota reads from CaminhoFisico, so the file must already be
 * written.
 */
namespace ValvoDor.BuscaNota.Validacao
{
    public class ValidarNota
    {
        public bool validarNota(Nota nota, string caminhoSchema)
        {
            ValidacaoSchemaXml.ValidacaoXML validacao = new ValidacaoSchemaXml.ValidacaoXML();

            return validacao.validarXML(nota.CaminhoFisico, caminhoSchema, "http://www.portalfiscal.inf.br/nfe");
        }

        public bool validarXmlEvento(string caminhoXml, string caminhoSchema)
        {
            ValidacaoSchemaXml.ValidacaoXML validacao = new ValidacaoSchemaXml.ValidacaoXML();

            return validacao.validarXML(caminhoXml, caminhoSchema, "http://www.portalfiscal.inf.br/nfe");
        }
    }
}
