/*
 * Holds one company's data as public string fields: identity, tax registration, address and
 * contact details first, then database connection fields. Nothing is validated or converted, so
 * numbers and codes stay text.
 */
namespace CodOrigFor.Model
{
    public class Empresa
    {
        public string Código;
        public string Nome;
        public string cgc;
        public string IEstadual;
        public string Endereço;
        public string Numero;
        public string Bairro;
        public string Cidade;
        public string Estado;
        public string Cep;
        public string Contato;
        public string Fone;
        public string Fax;
        public string EndCobrança;
        public string EndEntrega;
        public string Atualiza_Pedido;
        public string Ibge;
        public string Fantasia;
        public string CodMunicipio;
        public string Regime;
				/// <summary>
				/// From here on, the fields name a database server, port and login rather than
				/// company details.
				/// </summary>
				public string BancoDeDados;
				public string NomeDoUsuario;
				public string Servidor;
				public string NomeDoBanco;
				public string Usuario;
				public string Senha;
				public string TipoDataSQL;
				public string TipoBcoDados;
				public string Porta;
    }
}
