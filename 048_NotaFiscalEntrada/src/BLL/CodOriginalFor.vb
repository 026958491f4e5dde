' Business-layer pass-through over a DAO.CodOriginalFor built in the constructor. It looks up and
' inserts a supplier's original code for a product, returning whatever the DAO returns.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class CodOriginalFor

    Dim DAOCodOriginalFor As DAO.CodOriginalFor

    Public Sub New()

        DAOCodOriginalFor = New DAO.CodOriginalFor()

    End Sub

    Public Function ConsultarCodOriginalFornecedor(Codfor As String, codpro As String)
        Return DAOCodOriginalFor.ConsultarCodOriginalCódigoFornecedor(Codfor, codpro)
    End Function

    Public Function inserirCodOriginalFornecedor(Codfor As String, codpro As String, CodOrigFor As String, pacote As String)
        Return DAOCodOriginalFor.InserirCodOriginalCódigoFornecedor(Codfor, codpro, CodOrigFor, pacote)
    End Function

End Class
End Namespace
