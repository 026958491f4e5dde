' Delegates kit lookups by product code to a DAO.kit instance and returns its result without
' validation.
Imports Pedidos.DAO


Namespace BLL
Public Class Kit


    Private DAOKit As DAO.kit

    Sub New()

        DAOKit = New DAO.kit


    End Sub


    Public Function ConsultarKitPorCódigo(ByVal CódigoProduto As String)

        Return DAOKit.ConsultarKitPorCóodigo(CódigoProduto)


    End Function

End Class
End Namespace
