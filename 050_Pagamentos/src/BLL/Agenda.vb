' Business-layer pass-through for schedules: each method forwards to the one DAO Agenda created
' with the instance and returns its result unchanged.
Namespace BLL
Public Class Agenda
    Private DAOAgendamentos As New Global.Pagamentos.DAO.Agenda

    Public Function ConsultarPorDocumento(ByVal documento As String)
        Return DAOAgendamentos.ConsultarPorDocumento(documento)
    End Function
    Public Function ConsultarAgendamentos()
        Return DAOAgendamentos.ConsultarAgendamentos()
    End Function
End Class
End Namespace
