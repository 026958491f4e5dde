' Finds an Intermediador by CNPJ or by name, passing the string unchanged to a DAO object that
' each instance creates and reuses.
Namespace BLL
Public Class Intermediador
    Private DAOIntermediador As Global.NotaFiscal.DAO.Intermediador = New Global.NotaFiscal.DAO.Intermediador
    Function ConsultaPorCNPJ(ByVal cnpj As String)
        Return DAOIntermediador.ConsultarPorCNPJ(cnpj)
    End Function
    Function ConsultaPorNome(ByVal nome As String)
        Return DAOIntermediador.ConsultarPorNome(nome)
    End Function
End Class
End Namespace
