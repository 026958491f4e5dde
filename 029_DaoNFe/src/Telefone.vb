' Looks up the phone records of one client by client code and turns the first matching row into a
' ModelNFe.Telefone. The query runs through the BancoDeDados instance built in the constructor,
' and DalToModel copies only the columns that hold non-blank text.
Imports Microsoft.VisualBasic
Imports System.Data

Public Class Telefone
    Dim BancoDeDados
    Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)
    End Sub
    Public Function ConsultarTelefonePorNúmero(CódigoDoCliente As Integer)
        Dim Sql As String
        ' Trim turns the Integer into its digits, so client 42 gives "where CodCli = 42 order by
        ' Codigo". The ordering makes the row with the lowest Codigo the one DalToModel keeps.
        Sql = "select * from Telefones where CodCli = " & Trim(CódigoDoCliente) & " order by Codigo"
        ConsultarTelefonePorNúmero = DalToModel(BancoDeDados.Consultar(Sql))
    End Function
    Private Function DalToModel(ByRef tabela As DataTable) As ModelNFe.Telefone
        Dim ModelTelefone As ModelNFe.Telefone = New ModelNFe.Telefone
        Dim Linha As DataRow
        ' A missing table or an empty result yields Nothing, so callers must test for Nothing
        ' before using the model.
        If tabela Is Nothing Then Return Nothing
        If tabela.Rows.Count = 0 Then Return Nothing
        Linha = tabela.Rows(0)
        If Not IsDBNull(Linha("CodCli")) Then
            If Trim(Linha("CodCli")) <> "" Then ModelTelefone.CodCli = Linha("CodCli")
        End If
        If Not IsDBNull(Linha("Codigo")) Then
            If Trim(Linha("Codigo")) <> "" Then ModelTelefone.Codigo = Linha("Codigo")
        End If
        If Not IsDBNull(Linha("Descricao")) Then
            If Trim(Linha("Descricao")) <> "" Then ModelTelefone.Descricao = Linha("Descricao")
        End If
        If Not IsDBNull(Linha("Telefone")) Then
            If Trim(Linha("Telefone")) <> "" Then ModelTelefone.Fone = Linha("Telefone")
        End If
        If Not IsDBNull(Linha("Contato")) Then
            If Trim(Linha("Contato")) <> "" Then ModelTelefone.Contato = Linha("Contato")
        End If
        If Not IsDBNull(Linha("Ramal")) Then
            If Trim(Linha("Ramal")) <> "" Then ModelTelefone.Ramal = Linha("Ramal")
        End If
        Return ModelTelefone
    End Function
End Class
