' Forwards brand lookups by code or by name, unchanged, to the DAO.Marcas object each instance
' creates.
Namespace BLL
Public Class Marca
    Dim DAOMarcas As New Global.Produtos.DAO.Marcas
    Public Function ConsultarMarcaPorCódigo(código As String)
        Return DAOMarcas.ConsultarmarcaPorCódigo(código)
    End Function
    Public Function ConsultarMarcaPorNome(Nome As String)
        Return DAOMarcas.ConsultarMarcaPorNome(Nome)
    End Function
End Class
End Namespace
