' The constructor turns a file path into a Jet connection string. ConsultarClientePorCódigo fills
' a DataTable with a parameterised query, and DalToModel copies five fields of its first row into
' a ModelNFe.Clientes, or returns Nothing when no row came back.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb

Public Class Clientes
    Private ConnectionString As String
    Sub New(ByRef PastaSistema As String)
        ' PastaSistema becomes the Data Source as it is, so it must be the full path to the
        ' database file; it is not changed despite ByRef.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema
    End Sub
    ''' <summary>
    ''' Returns the customer with this code, or Nothing when no row matches.
    ''' </summary>
    Public Function ConsultarClientePorCódigo(CódigoDoCliente As Integer)
        Dim Tabela As New DataTable
        ' Using closes the connection even if Fill throws; nothing here catches, so errors reach
        ' the caller.
        Using conn As New OleDbConnection(ConnectionString)
            Dim Cmd As New OleDbCommand("select * from clientes where CodigoCliente = ?", conn)
            Cmd.Parameters.AddWithValue("?", CódigoDoCliente)
            Call New OleDbDataAdapter(Cmd).Fill(Tabela)
        End Using
        ' No matching row gives Nothing.
        ConsultarClientePorCódigo = DalToModel(Tabela)
    End Function
    Private Function DalToModel(ByRef tabela As DataTable) As ModelNFe.Clientes
        Dim ModelCliente As ModelNFe.Clientes = New ModelNFe.Clientes
        Dim Linha As DataRow
        If tabela Is Nothing Then Return Nothing
        If tabela.Rows.Count = 0 Then Return Nothing
        ' Only the first row is mapped.
        Linha = tabela.Rows(0)
        If Not IsDBNull(Linha("CodigoCliente")) Then
            ' Each field is copied only when it is neither null nor blank after Trim, so otherwise
            ' the model keeps its default (0 or Nothing).
            If Trim(Linha("CodigoCliente")) <> "" Then ModelCliente.CodigoCliente = Linha("CodigoCliente")
        End If
        If Not IsDBNull(Linha("RazaoSocial")) Then
            If Trim(Linha("RazaoSocial")) <> "" Then ModelCliente.RazaoSocial = Linha("RazaoSocial")
        End If
        If Not IsDBNull(Linha("CgcCpf")) Then
            If Trim(Linha("CgcCpf")) <> "" Then ModelCliente.CgcCpf = Linha("CgcCpf")
        End If
        If Not IsDBNull(Linha("Rg_inscr")) Then
            If Trim(Linha("Rg_inscr")) <> "" Then ModelCliente.Rg_inscr = Linha("Rg_inscr")
        End If
        If Not IsDBNull(Linha("Email")) Then
            If Trim(Linha("Email")) <> "" Then ModelCliente.Email = Linha("Email")
        End If
        Return ModelCliente
    End Function
End Class
