Imports ModelNFe

''' <summary>
''' Keys of the notes an invoice refers to, passed through to DaoNFe.FaturaRef.
''' </summary>
Public Class FaturaRef

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.FaturaRef(pPastaSistema)
    End Sub

    Public Function Consultar(NúmeroDaNota As String)
        Consultar = Me.DalObjeto.Consultar(NúmeroDaNota)
    End Function

End Class
