' Passes company lookups, one by code or the full list, straight through to a DAO.Empresa instance
' that each object creates for itself.
Namespace BLL
Public Class Empresa

    Private DAOEmpresa As New DAO.Empresa

    Public Function ConsultarEmpresaPorCódigo(ByVal CódigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
    End Function

    ''' <summary>Every company of empresa.mdb (List(Of Model.Empresa)).</summary>
    Public Function ConsultarListadeEmpresas()
        Return DAOEmpresa.ConsultarListaDeEmpresas()
    End Function

End Class
End Namespace
