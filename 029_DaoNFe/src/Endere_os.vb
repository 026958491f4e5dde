' Reads a customer's address from the Enderecos table in the default database and maps the first
' matching row into a ModelNFe.Endereços object. One lookup takes the customer's lowest positive
' address code, and the other selects by address description. Both share DalToModel.
Imports ModelNFe
Public Class Endereços
    Private BancoDeDados
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)
    End Sub
    Public Function consultarEndereçoPorCódigo(ByVal códigodoCliente As String)
        Dim sql As String
        ' Rows whose codigo is below 1 are excluded. Only the first remaining row, the lowest
        ' codigo, is used.
        sql = "select * from Enderecos where codcli= " & Val(códigodoCliente) & " and codigo>=1 order by codigo"
        Dim Endereços As ModelNFe.Endereços = DalToModel(BancoDeDados.Consultar(sql))
        Return Endereços
    End Function

    Public Function ConsultarTipoEndereçoPorCódigo(CódigodoCliente As String, TipoEndereco As String) 'rua, entrega, cobrança
        Dim sql As String
        ' Both inputs are trimmed. The customer code goes through Val, so non-numeric text becomes
        ' 0. Quotes in the description are doubled, and the description must equal Descricao
        ' exactly.
        sql = "select * from Enderecos where codcli= " & Val(Trim(CódigodoCliente)) & " and Descricao = '" & Replace(Trim(TipoEndereco), "'", "''") & "'"
        Dim Endereços As ModelNFe.Endereços = DalToModel(BancoDeDados.Consultar(sql))
        Return Endereços

    End Function


    ''' <summary>
    ''' Returns Nothing for a null or empty table. Only codmunicípio is guarded against DBNull;
    ''' every other column is assigned directly.
    ''' </summary>
    Private Function DalToModel(ByRef tabela As DataTable) As ModelNFe.Endereços
        Dim EN As New ModelNFe.Endereços
        If tabela Is Nothing Then
            Return Nothing

        End If
        If tabela.Rows.Count > 0 Then
            With tabela.Rows(0)
                EN.Bairro = .Item("bairro")
                EN.CEP = .Item("cep")
                EN.Cidade = .Item("cidade")
                EN.CodCli = .Item("codcli")
                EN.Codigo = .Item("codigo")
                If IsDBNull(.Item("codmunicípio")) Then
                    EN.CodMunicípio = ""
                Else
                    EN.CodMunicípio = .Item("codmunicípio")
                End If
                EN.Complemento = .Item("complemento")
                EN.Descricao = .Item("descricao")
                EN.Estado = .Item("estado")
                EN.Numero = .Item("numero")
                EN.Rua = .Item("rua")
            End With
        Else
            Return Nothing

        End If

        Return EN
    End Function
End Class
