' Forwards payment-form queries to DAO.FormaPagto by integer code or by description.
' ConsultarFormaPagtoLista returns a typed List(Of Model.FormaPagto).
Namespace BLL
Public Class FormaPagto
    Dim DAOFormaPagto As New DAO.FormaPagto
    Public Function ConsultarFormaPagtoPorCódigo(código As Integer)
        Return DAOFormaPagto.ConsultarFormaPorCódigo(código)
    End Function

    ''' <summary>
    ''' Despite its name, this searches payment forms by description.
    ''' </summary>
    Public Function ConsultarTransportePorNome(Nome As String)
        Return DAOFormaPagto.ConsultarFormaPagtoPorDescrição(Nome)
    End Function
    Public Function ConsultarFormaPagtoLista(descrição As String) As List(Of Model.FormaPagto)
        Return DAOFormaPagto.ConsultarFormaPagtoLista(descrição)
    End Function
End Class
End Namespace
