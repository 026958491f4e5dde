Namespace BLL
Public Class vendedores

    Private DAOvendedores As DAO.Vendedores

    Sub New()

        DAOvendedores = New DAO.Vendedores

    End Sub

    ''' <summary>
    ''' Forwards the code to consultarVendedorPorCódigo; the result comes back as Object.
    ''' </summary>
    Public Function ConsultarvendedorPorCódigo(ByVal CódigoDousuario As String)

        ' regra de negócio, validação de dados chamar a DAO

        Return DAOvendedores.consultarVendedorPorCódigo(CódigoDousuario)

    End Function


End Class
End Namespace
