' Reads one company by code from empresa.mdb, filling the RazaoSocial field from the Empresa
' column.
Namespace BLL
Public Class Empresa
    Function ConsultarEmpresaPorCódigo(ByVal CódigoDaEmpresa As String) As Model.Empresa
        Return LerUm(Of Model.Empresa)(ConnectionStringEmpresa, "select * from empresa where código = ?", "Empresa=RazaoSocial", CódigoDaEmpresa)
    End Function
End Class
End Namespace
