' Hands the integer code to a DaoNFe.Tranportadora object built from the system folder, whose
' lookup by code supplies the untyped, late-bound result.
Imports ModelNFe

Public Class Transportadora

    Dim DalObjeto

    Public Sub New(pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Tranportadora(pPastaSistema)
    End Sub

    Public Function ConsultarTransportadoraPorNúmero(CódigoDaTransportadora As Integer)
        ConsultarTransportadoraPorNúmero = Me.DalObjeto.ConsultarTransportadoraPorCódigo(CódigoDaTransportadora)
    End Function

End Class
