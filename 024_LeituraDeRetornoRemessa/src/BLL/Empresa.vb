Namespace BLL
Public Class Empresa

    Private DAOEmpresa As New DAO.Empresa

    Public Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)

        Dim dados = DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)

        Return dados

    End Function

End Class
End Namespace
