' A DAO.Empresa made in the constructor answers both the single-company lookup by code and the
' full company list; results pass through unchanged.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Empresa

    Dim DAOEmpresa As DAO.Empresa

    Public Sub New()

        DAOEmpresa = New DAO.Empresa()

    End Sub

    Public Function ConsultarEmpresaPorCódigo(CódigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
    End Function

    Public Function ConsultarListaDeEmpresas()
        Return DAOEmpresa.ConsultarListaDeEmpresas()
    End Function

End Class
End Namespace
