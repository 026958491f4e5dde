' Passes company lookups by code or by name straight through to the data-access Empresas class,
' held in one instance field, and returns whatever that class returns, including Nothing when no
' company is found.
Imports NotaFiscal.DAO
Imports NotaFiscal.Model

Namespace BLL
Public Class empresas

    Dim DAOEmpresas As New Global.NotaFiscal.DAO.Empresas

    Public Function ConsultarEmpresaPorCódigo(CódigoDaEmpresa As String)
        Return DAOEmpresas.consultarEmpresaPorCódigo(CódigoDaEmpresa)
    End Function
    Public Function ConsultarEmpresaPorNome(NomeDaempresa As String)
        Return DAOEmpresas.consultarEmpresaPorNome(NomeDaempresa)
    End Function


End Class
End Namespace
