' ConsultarMvaPorCódigo passes the numeric code to DAO.Fornecedores.ConsultarPorCódigo and returns
' that result unchanged.
Namespace BLL
Public Class Fornecedores
    Private DAOFornecedores As DAO.Fornecedores

    Public Sub New()
        DAOFornecedores = New DAO.Fornecedores
    End Sub

    Public Function ConsultarMvaPorCódigo(ByVal código As Double)
        Return DAOFornecedores.ConsultarPorCódigo(código)
    End Function
End Class
End Namespace
