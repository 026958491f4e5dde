' Relays log reads by user and log inserts to a DAO.Log instance; InserirLog passes raw SQL text
' through to InserirRegistro as given.
Namespace BLL
Public Class Log

    Private DAOLog As DAO.Log

    Sub New()

        DAOLog = New DAO.Log
    End Sub

    Public Function ConsultarLogPorUsuario(ByVal usuario As String)

        Return DAOLog.ConsultarLogPorUsuario(usuario)
    End Function

    Public Function InserirLog(ByVal SQL As String)

        Return DAOLog.InserirRegistro(SQL)
    End Function
End Class
End Namespace
