' Takes the seller code as an Integer, so callers convert it first, then forwards it to
' DAO.Vendedor.
Namespace BLL
Public Class Vendedor
    Dim DAOVendedor As New DAO.Vendedor
    Public Function ConsultarvendedorPorCódigo(CódigoDoVendedor As Integer)
        Return DAOVendedor.ConsultarVendedorPorCódigo(CódigoDoVendedor)
    End Function
End Class
End Namespace
