Imports ModelNFe

''' <summary>
''' State lookup by abbreviation, passed through to DaoNFe.Estados.
''' </summary>
Public Class Estados

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Estados(pPastaSistema)
    End Sub

    Public Function ConsultarEstadoPorSigla(SiglaDoEstado As String)
        ConsultarEstadoPorSigla = Me.DalObjeto.ConsultarEstadoPorSigla(SiglaDoEstado)
    End Function

End Class
