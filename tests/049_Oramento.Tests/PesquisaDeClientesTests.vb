' Checks the quote screen's customer search from start to finish. It seeds status PROMOÇÃO and
' customer 11 with situação 2, an address and a phone, then searches for BETA and picks the first
' result, expecting that customer's email and status description to fill the quote.
Imports Xunit

Partial Public Class OrcamentoTests

    <Fact>
    Public Sub OSegundoClienteEscolhidoNaPesquisaDáSeuEmailESuaTabela()
        Dim f = Abrir()
        For Each linha As String In {"insert into situação (sit_descrição) values ('PROMOÇÃO')",
                                     "insert into clientes (CodigoCliente, RazaoSocial, Email, pessoa, situação) values (11, 'BETA SA', 'beta@exemplo.com.br', 'J', 2)",
                                     "insert into Enderecos (codcli, codigo, rua, estado) values (11, 1, 'RUA B', 'SP')",
                                     "insert into Telefones (CodCli, Codigo, Telefone) values (11, 1, '1155556666')"}
            Dados.Consultar("emp01.mdb", linha)
        Next
        Novo(f)
        ' Runs when the search form opens. Enter (character 13) in the search box runs the search,
        ' and the double-click with the first row current returns that customer to the quote.
        Caixas.AoAbrir = Sub(x As Form)
                             Dim palavra = Partes.Controle(Of TextBox)(x, "Palavra")
                             palavra.Text = "BETA"
                             Partes.Chamar(x, "Palavra_KeyPress", palavra, New KeyPressEventArgs(ChrW(13)))
                             Dim grade = Partes.Controle(Of DataGridView)(x, "DataExplorarClientes")
                             grade.CurrentCell = grade.Rows(0).Cells(0)
                             Partes.Chamar(x, "DataGridViewProcuraProduto_DoubleClick")
                         End Sub
        f.btProcuraClientes.PerformClick()
        Assert.Equal("beta@exemplo.com.br", f.TxtEmail.Text)
        Assert.Equal("PROMOÇÃO", f.TxtTabela.Text)
        f.Close()
    End Sub

End Class
