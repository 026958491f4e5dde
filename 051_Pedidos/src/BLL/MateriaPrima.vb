' Delegates raw-material lookups by product code to a DAO.MateriaPrima created in the constructor,
' returning its result without checks.
Namespace BLL
Public Class MateriaPrima

    Private DAOMatériaPrima As DAO.MateriaPrima

    Sub New()

        DAOMatériaPrima = New DAO.MateriaPrima

    End Sub


    Public Function ConsultarMatériaPrimaPorCódigo(ByVal CódigoProduto As String)

        Return DAOMatériaPrima.ConsultarMatériaPrimaPorCódigo(CódigoProduto)


    End Function

End Class
End Namespace
