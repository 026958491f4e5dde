' Delegates state lookups by sigla or by description to a DAO.Estados held by each Estados object,
' adding no checks or conversion of the arguments.
Imports FreteCalcular
Imports Orçamento.DAO

Namespace BLL
Public Class Estados

    Private DAOEstados As New DAO.Estados

    Public Function ConsultarEstadoPorsigla(SigladoEstado As String)
        Return DAOEstados.ConsultarEstadoPorSigla(SigladoEstado)

    End Function
    Public Function ConsultarEstadoPorDescrição(NomedoEstado As String)
        Return DAOEstados.ConsultarEstadoPorDescrição(NomedoEstado)

    End Function
End Class
End Namespace
