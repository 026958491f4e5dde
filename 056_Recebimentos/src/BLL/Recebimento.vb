' Looks up a client's receivable title by one of three identifiers (title number, origin number or
' bank number), each through a DAO.Recebimento held per instance.
Imports DAO = Recebimentos.DAO

Namespace BLL
Public Class Recebimento
    Private DAORecebimento As New DAO.Recebimento

    ''' <summary>
    ''' The client code is an Integer here, unlike the String codes in the other lookup classes.
    ''' </summary>
    Public Function ConsultarTítuloPorNúmero(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String)

        Dim dados = DAORecebimento.ConsultarTituloPorNúmero(CódigoDoCliente, NúmeroDoTítulo)

        Return dados

    End Function
    Public Function ConsultarTítuloPorNúmeroOrigem(ByVal CódigoDoCliente As Integer, ByVal NúmeroOrigem As String)

        Dim dados = DAORecebimento.ConsultarTituloPorNúmeroOrigem(CódigoDoCliente, NúmeroOrigem)

        Return dados

    End Function
    Public Function ConsultarTítuloPorNúmerobanco(ByVal CódigoDoCliente As Integer, ByVal NúmeroBanco As String)

        Dim dados = DAORecebimento.ConsultarTituloPorNúmeroBanco(CódigoDoCliente, NúmeroBanco)

        Return dados

    End Function
End Class
End Namespace
