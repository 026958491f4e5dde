' Receivable title lookups tied to a client code, plus pass-through execution of caller-built SQL.
' A single DAO Recebimento per instance serves every call.
Namespace BLL
Public Class Recebimento
    Private DAORecebimento As New Global.Pagamentos.DAO.Recebimento

    ''' <summary>
    ''' Client code and title number are forwarded in the same order the DAO takes them, with no
    ''' checks here.
    ''' </summary>
    Public Function ConsultarTítuloPorNúmero(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String)
        Return DAORecebimento.ConsultarTituloPorNúmero(CódigoDoCliente, NúmeroDoTítulo)
    End Function

    Public Function ConsultarTítuloPorNúmeroOrigem(ByVal CódigoDoCliente As Integer, ByVal NúmeroOrigem As String)
        Return DAORecebimento.ConsultarTituloPorNúmeroOrigem(CódigoDoCliente, NúmeroOrigem)
    End Function

    Public Function ExecutarConsultaleitura(ByVal sql As String)
        Return DAORecebimento.ExecutarconsultaLeitura(sql)
    End Function
    ''' <summary>
    ''' Returns whatever the DAO's existence check yields for the given SQL, typed as Object here.
    ''' </summary>
    Public Function ExecutarConsultaExiste(ByVal sql As String)
        Return DAORecebimento.ExecutarconsultaExiste(sql)
    End Function
End Class
End Namespace
