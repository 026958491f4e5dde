' Passes company lookups by code or trade name straight to a DAO built from the given connection
' string.
Imports GerarBoletoApi.DTO.Empresa
Imports System.Data.SqlClient
Namespace BLL
Public Class Empresa
    Private DAOempresa As Object
    Dim connectionStringempresa As String
    Public Sub New(connempresa As String)

        ' Assigned to an Object field, so the DAO calls below bind late, at run time.
        DAOempresa = New GerarBoletoApi.DAO.Empresa(connempresa)
    End Sub
    Public Function ConsultarEmpresaPorCódigo(CodigoDaEmpresa As String)
        Return DAOempresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        Return DAOempresa.ConsultarEmpresaPorFantasia(fantasia)

    End Function
End Class
End Namespace
