' Forwards status reads and updates to one DAO.Status created in the constructor.
Imports NotaFiscalEntrada.DAO


Namespace BLL
Public Class Status

    Dim DAOStatus As DAO.Status

    Public Sub New()

        DAOStatus = New DAO.Status()

    End Sub


    Public Function Consultarstatus()

        Return DAOStatus.consultarStatus()

    End Function

    Public Function Atualizarstatus(NumPedido As Double)
        Return DAOStatus.AtualizarStatus(NumPedido)

    End Function

    Public Function AtualizarStatusNSU(ultnsu As String, MaxNSU As String)
        ' Stores the statement in the shared MySql variable with each single quote doubled, so
        ' 12'3 becomes 12''3. The statement has no WHERE clause, so it covers every status row.
        ModuloNotaFiscalEntrada.MySql = "update status set ultNSU='" & Replace(ultnsu, "'", "''") & "',MaxNSU='" & Replace(MaxNSU, "'", "''") & "'"
        Return DAOStatus.AtualizarStatusNSU(ultnsu, MaxNSU)
    End Function


End Class
End Namespace
