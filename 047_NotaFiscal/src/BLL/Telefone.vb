' Phone lookups for a customer: by customer code alone, by code plus description, or the full list
' for the code. All three reuse one DAO object created with the instance and return its result
' untyped.
Namespace BLL
Public Class Telefone
    Private DAOTelefone As Global.NotaFiscal.DAO.Telefone = New Global.NotaFiscal.DAO.Telefone
    Function ConsultarTelefonePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOTelefone.consultarTelefonePorCódigo(CódigoDoCliente)
    End Function
    Function ConsultarTelefonePordescrição(ByVal CódigoDoCliente As String, ByVal descrição As String)
        Return DAOTelefone.consultarTelefonePorDescrição(CódigoDoCliente, descrição)
    End Function
    Function ConsultarListaTelefones(ByVal CódigoDoCliente As String)
        Return DAOTelefone.consultarTelefones(CódigoDoCliente)
    End Function
End Class
End Namespace
