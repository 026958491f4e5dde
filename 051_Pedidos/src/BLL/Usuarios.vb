Namespace BLL
Public Class Usuarios

    ' nesta camada teremos a regra de negócio.

    Private DAOUsuarios As DAO.Usuarios

    Sub New()

        DAOUsuarios = New DAO.Usuarios

    End Sub

    ''' <summary>
    ''' The code stays a String, so leading zeros reach the DAO untouched.
    ''' </summary>
    Public Function ConsultarUsuarioPorCódigo(ByVal CódigoDousuario As String)

        ' regra de negócio, validação de dados chamar a DAO

        Return DAOUsuarios.consultarUsuarioPorCódigo(CódigoDousuario)

    End Function


End Class
End Namespace
