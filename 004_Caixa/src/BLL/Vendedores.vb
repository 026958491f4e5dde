' Forwards a seller lookup by code, given as text, to DAO.Vendedores.
Namespace BLL
Public Class vendedores
    Dim DAOvendedores As New DAO.Vendedores
    Public Function ConsultarvendedorPorCódigo(CódigoDousuario As String)
        Return DAOvendedores.consultarVendedorPorCódigo(CódigoDousuario)
    End Function
End Class
End Namespace
