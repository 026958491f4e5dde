' Passes both arguments of the lookup to a DaoNFe.Recebimento object built from the system folder
' and returns its late-bound result as Object.
Imports ModelNFe

Public Class Recebimento

    Dim DalObjeto

    Public Sub New(ByRef PastaSistema As String)
        Me.DalObjeto = New DaoNFe.Recebimento(PastaSistema)
    End Sub

    Public Function ConsultarTítuloPorNúmero(CódigoDoCliente As Integer, NúmeroDoTítulo As String)
        ConsultarTítuloPorNúmero = Me.DalObjeto.ConsultarTituloPorNúmero(CódigoDoCliente, NúmeroDoTítulo)
    End Function

End Class
