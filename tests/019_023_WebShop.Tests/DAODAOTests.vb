Imports System.IO
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class DAODAOTests

    Public Sub New()
        Caixas.Responder()
        Dados.Criar()
    End Sub

    <Fact>
    Public Sub ClientePorCGCCPF_LeOBancoDoPedidosIni()
        ' Where the code reads it: App_Path() & "pedidos.ini".
        Dim ini As String = AppDomain.CurrentDomain.BaseDirectory & "pedidos.ini"
        File.WriteAllText(ini, "[BancoDeDados]" & vbCrLf & "local=" & Dados.Pasta.TrimEnd("/"c) & vbCrLf)
        Try
            Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial, cgccpf, rg_inscr, email, anotações, cadastro, limitecredito, pessoa, sexo) values (?,?,?,?,?,?,?,?,?,?)",
                            "7", "LOJA D'OESTE & CIA", "12.345.678/0001-90", "ISENTO", "a@b.com", "cliente do site", #3/15/2024#, 500, "J", "M")

            Dim dao As New DAO.DAO.Clientes
            Dim cliente As Model.Clientes = dao.ConsultarClientePorCGCCPF(" 12.345.678/0001-90 ")
            Assert.Equal(7, cliente.CodigoCliente)
            Assert.Equal("LOJA DOESTE  CIA", cliente.RazaoSocial)
            Assert.Equal("12345678000190", cliente.CgcCpf)
            Assert.Equal("cliente do site", cliente.anotações.ToString())
            Assert.Equal(0, cliente.seguimento)
            Assert.Null(dao.ConsultarClientePorCGCCPF("99.999.999/0001-99"))
            Assert.Empty(Caixas.Textos)
        Finally
            File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub MovimentoPorNumDoc_SoSaidas()
        ' The code opens e:\emp01.mdb, which the stand-in finds at /emp01.mdb.
        Dim arquivo As String = "/emp01.mdb"
        File.Copy(Path.Combine(Dados.Pasta, "emp01.mdb"), arquivo, True)
        Try
            For Each tipo As String In New String() {"E", "S"}
                Dados.Consultar(arquivo, "insert into movimento (codpro, data, tipo, clifor, numdoc, qte, custo, valunitário, desconto, acrescimo, vendedor) values (?,?,?,?,?,?,?,?,?,?,?)",
                                "00123", #3/15/2024#, tipo, 7, "555", If(tipo = "S", 2, 9), 10, 25.5, 0, 0, 1)
            Next
            Dim movimento As Model.Movimento = New DAO.DAO.Movimento().ConsultarMovimentoPorNumDoc("555")
            Assert.Equal("S", movimento.tipo)
            Assert.Equal(2D, movimento.qte)
            Assert.Equal(25.5D, movimento.ValUnitário)
            Assert.Equal("N", movimento.atualizado)
            Assert.Null(New DAO.DAO.Movimento().ConsultarMovimentoPorNumDoc("556"))
            Assert.Empty(Caixas.Textos)
        Finally
            For Each sufixo As String In New String() {"", "-wal", "-shm"}
                File.Delete(arquivo & sufixo)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub PedidoNumero_TodasAsLinhas()
        For Each item As Integer In New Integer() {1, 2}
            Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, referência, cliente, vendedor, qte, valor, desconto, acrescimo, custo, data, hora, dataalteração, dataentrega, pagto, operação, condição, transporte, status, obs, seupedido, requisição, flag, cupom, lote, percicms, valicms, peripi, valipi, etiquetacorreio, númeroentrega, estadoentrega, cepentrega, endentrega) " &
                            "values (1001,?,?,' ',7,1,?,?,0,0,0,#3/15/2024#,#10:20:00#,#3/15/2024#,#3/20/2024#,740,1,1,4,'A',' ',' ',0,'0',False,' ',0,0,0,0,' ','10','SP','01001000','Rua A, 10')",
                            item, "0000" & item, item * 2, item * 10)
        Next

        Dim dao As New DAO.DAO.PedidoSite
        dao.connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dados.Pasta, "emp01.mdb")
        Dim linhas As List(Of Model.Pedido) = dao.ConsultarPedidoNúmero("1001")
        Assert.Equal(2, linhas.Count)
        Assert.Equal("00002", linhas(1).produto)
        Assert.Equal(20D, linhas(1).valor)
        Assert.Equal("Rua A, 10 ", linhas(0).EndEntrega.ToString())
        linhas = dao.ConsultarPedidoNúmero("1002")
        Assert.Empty(Caixas.Textos)
        Assert.Empty(linhas)
    End Sub

End Class
