' Reads a customer from clientes, its first address from enderecos and its phone 1 from telefones.
' Each public method calls Consultar, which leaves MyDR on the first row and reports whether one
' exists. The method copies columns through Campo, then passes its result, or Nothing, through
' Fechar. Fechar closes MyDR, and with it the connection, because the reader uses CloseConnection.
' For that reason every path out of a public method goes through Fechar.
Imports System.Data.OleDb

Namespace DAO
''' <summary>The customer, its first address and its phone 1, as the statements print them.</summary>
Public Class Clientes

    Public Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)
        If Consultar("select * from clientes where codigocliente = ?", CódigoDoCliente) Then
            Dim cliente As New Model.Clientes
            cliente.CodigoCliente = MyDR("codigocliente")
            cliente.RazaoSocial = Campo("razaosocial")
            cliente.Sobrenome = Campo("sobrenome")
            cliente.CgcCpf = Campo("cgccpf")
            cliente.Rg_inscr = Campo("rg_inscr")
            cliente.Email = Campo("email")
            cliente.Situação = Campo("situação")
            cliente.anotações = Campo("anotações")
            Return Fechar(cliente)
        End If
        Return Fechar(Nothing)
    End Function

    Public Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As String)
        ' Ordered by codigo, so the row read is the address with the lowest codigo.
        If Consultar("select * from enderecos where codcli = ? order by codigo", CódigoDoCliente) Then
            Dim endereço As New Model.Endereços
            endereço.CodCli = MyDR("codcli")
            endereço.Rua = Campo("rua")
            endereço.Numero = Campo("numero")
            endereço.Complemento = Campo("complemento")
            endereço.Bairro = Campo("bairro")
            endereço.Cidade = Campo("cidade")
            endereço.CEP = Campo("cep")
            endereço.Estado = Campo("estado")
            Return Fechar(endereço)
        End If
        Return Fechar(Nothing)
    End Function

    Public Function ConsultarTelefonePorCódigo(ByVal CódigoDoCliente As String)
        If Consultar("select * from telefones where codcli = ? and codigo = 1", CódigoDoCliente) Then
            Dim telefone As New Model.Telefone
            telefone.CodCli = MyDR("codcli")
            ' The query fixes codigo at 1, so the code is set directly instead of being read.
            telefone.Codigo = 1
            telefone.Telefone = Campo("telefone")
            telefone.Contato = Campo("contato")
            Return Fechar(telefone)
        End If
        Return Fechar(Nothing)
    End Function

    ''' <summary>Runs the query for the customer code and reads its first row into MyDR.</summary>
    Private Function Consultar(ByVal mysql As String, ByVal código As String) As Boolean
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' Val turns the text into a number before binding: "0042" gives 42 and "12abc" gives 12.
        cmd.Parameters.AddWithValue("?", Val(código))
        Conexao.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Return MyDR.Read
    End Function

    Private Function Fechar(ByVal modelo As Object) As Object
        MyDR.Close()
        Return modelo
    End Function

    Private Function Campo(ByVal nome As String) As String
        ' A null column comes back as an empty string.
        If IsDBNull(MyDR(nome)) Then Return ""
        Return MyDR(nome)
    End Function

End Class
End Namespace
