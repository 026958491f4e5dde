Imports ModelNFe

''' <summary>
''' Items of an invoice, passed through to DaoNFe.ItensNota.
''' </summary>
Public Class ItensNota

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.ItensNota(pPastaSistema)
    End Sub

    Public Function ConsultarItensNota(NúmeroDaNota As String)
        ConsultarItensNota = Me.DalObjeto.ConsultarItensNota(NúmeroDaNota)
    End Function

End Class
