Namespace BLL
Public Class Estados

    ' nesta camada teremos a regra de negócio.

    Private DAOEstados As DAO.Estados

    ''' <summary>
    ''' Each instance creates and keeps its own DAO.Estados.
    ''' </summary>
    Sub New()

        DAOEstados = New DAO.Estados

    End Sub

    ''' <summary>
    ''' No return type, so callers get Object and must cast.
    ''' </summary>
    Public Function ConsultarEstadoPorsigla(ByVal SigladoEstado As String)

        ' regra de negócio, validação de dados chamar a DAO
        Return DAOEstados.ConsultarEstadoPorSigla(SigladoEstado)


    End Function
    Public Function ConsultarEstadoPorDescrição(ByVal NomedoEstado As String)

        ' regra de negócio, validação de dados chamar a DAO
        Return DAOEstados.ConsultarEstadoPorDescrição(NomedoEstado)


    End Function




End Class
End Namespace
