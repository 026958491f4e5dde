/*
 * Forwards company lookups by code or by trade name to one data-access object created in the
 * constructor. It hands the result back typed only as object.
 */
using CodOrigFor.DAO;
using CodOrigFor.Funções;
using CodOrigFor.Model;

namespace CodOrigFor.BLL
{
		public class Empresa
		{
			/// <summary>
			/// Shared by both lookups. Neither method checks its argument, so null or empty input
			/// reaches the data layer unchanged.
			/// </summary>
			private CodOrigFor.DAO.Empresa DAOEmpresa;
			public Empresa()
			{

			DAOEmpresa = new CodOrigFor.DAO.Empresa();

		}

	//========================================================================================================================================
	//Método: ConsultarEmpresaPorCódigo
	//Busca na base uma empresa pelo código correspondente
	//========================================================================================================================================
		public object ConsultarEmpresaPorCódigo(string CodigoDaEmpresa)
		{
			return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa);
		}

	//========================================================================================================================================
	//Método: ConsultarEmpresaPorFantasia
	//Busca na base uma empresa pela fantasia correspondente
	//========================================================================================================================================
		public object ConsultarEmpresaPorFantasia(string fantasia)
		{
			// Callers must cast the returned object themselves, because nothing here fixes its
			// type.
			return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia);
		}
}
}
