' Passes the integer code to a DaoNFe.Telefone object built from the system folder and returns its
' late-bound, untyped result.
Imports ModelNFe

Public Class Telefone

    Dim DalObjeto

    Public Sub New(pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Telefone(pPastaSistema)
    End Sub

    Public Function ConsultarTelefonePorCódigo(CódigoDoCliente As Integer)
        ConsultarTelefonePorCódigo = Me.DalObjeto.ConsultarTelefonePorNúmero(CódigoDoCliente)
    End Function

End Class
