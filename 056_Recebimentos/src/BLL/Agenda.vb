' Forwards schedule queries to a DAO.Agenda instance and returns its results unchanged, with no
' extra rules here.
Imports DAO = Recebimentos.DAO

Namespace BLL
Public Class Agenda

    Dim DAOAgendamentos As New DAO.Agenda

    Function ConsultarPorDocumento(documento As String)

        Return DAOAgendamentos.ConsultarPorDocumento(documento)

    End Function

    Function ConsultarAgendamentos()

        Return DAOAgendamentos.ConsultarAgendamentos

    End Function

End Class
End Namespace
