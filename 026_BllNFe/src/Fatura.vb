Imports ModelNFe

''' <summary>
''' Invoice header lookup, passed through to DaoNFe.Fatura.
''' </summary>
Public Class Fatura

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Fatura(pPastaSistema)
    End Sub

    Public Function Consultar(NúmeroDaNota As String)
        Consultar = Me.DalObjeto.Consultar(NúmeroDaNota)
    End Function

End Class
