Namespace BLL
Public Class StatusPedido

    'cAMADA DO BUSINESS QUE É RESPONSAVEL POR CRIAR UM INTERMEDIARIO

    Private DAOStatusDoPedido As DAO.StatusPedido

    Sub New()
        DAOStatusDoPedido = New DAO.StatusPedido()

    End Sub

    ''' <summary>
    ''' The code is a String, forwarded unchanged; the result comes back as Object.
    ''' </summary>
    Public Function ConsultarStatusPorCodigo(codigo As String)

        'REGRA DE NEGOCIO, VALISACAO DE DADOS CHAMAR A MINHA DAO 
        Return DAOStatusDoPedido.consultarStatusPorCodigo(codigo)

    End Function

    ''' <summary>
    ''' The description is forwarded as given to consultarStatusPorDescrição.
    ''' </summary>
    Public Function ConsultarStatusPorDescricao(descrição As String)

        'REGRA DE NEGOCIO, VALISACAO DE DADOS CHAMAR A MINHA DAO 
        Return DAOStatusDoPedido.consultarStatusPorDescrição(descrição)


    End Function


End Class
End Namespace
