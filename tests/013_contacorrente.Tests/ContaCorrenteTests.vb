' Tests the current-account list Contas and its AlterarConta editor against a fresh emp01.mdb per
' test, asserting on the grid, the stored contacorrente and agencia rows, and the messages in
' Caixas.Textos. Abrir seeds one account only when given a remittance value. NaConta scripts the
' modal editor through a Caixas.AoAbrir callback that runs inside the button click. Printing is
' checked by driving the previewed document's page events on a bitmap.
Imports TestSupport
Imports Xunit
Imports contacorrente

''' <summary>
''' The tests share the database file and module-level print state, so they run one after another.
''' </summary>
<Collection("Serial")>
Public Class ContaCorrenteTests
    Implements IDisposable

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Each test gets a new database with bank 341 registered; the seeded account and the editor's
    ''' saves refer to it.
    ''' </summary>
    Public Sub New()
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into banco (numero, nome) values ('341', 'ITAU')")
        Caixas.Responder()
    End Sub

    ' Each test ends with its forms and their dialogs gone.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposed on its own because Application.OpenForms lists only forms still open.
        Partes.Formulário(Of AlterarConta)().Dispose()
        ' ToList snapshots the open forms, since disposing them changes OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            For Each d As Form In f.OwnedForms
                d.Dispose()
            Next
            f.Dispose()
        Next
    End Sub

    ' The list as the program starts it (My.Forms.Contas, the instance AlterarConta refreshes).
    Private Shared Function Abrir(Optional remessa As String = Nothing) As Contas
        ' Nothing seeds no account; any string, even an empty one, seeds account 12345 with bank
        ' id 1, agency id 1 and balance 500, taking the string as its last remittance. The
        ' deletion tests show the account seeded with "" can be deleted and the one seeded with
        ' "3" cannot.
        If remessa IsNot Nothing Then
            Dados.Consultar("emp01.mdb", "insert into contacorrente (idbanco, idagencia, conta, digitoconta, codagencia, dcagencia, nomeagencia, banco, nomebanco, apelido, lote, codigodaempresa, ultimaremessa, saldo) " &
                            "values (1, 1, '12345', '6', '0123', '4', 'CENTRO', '341', 'ITAU', 'COBRANÇA', '1', '99', ?, 500)", remessa)
        End If
        Dim lista = Partes.Formulário(Of Contas)()
        lista.Show()
        Return lista
    End Function

    Private Shared Function Linhas(lista As Contas) As Integer
        Return lista.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Sub NaConta(ação As Action(Of AlterarConta))
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is AlterarConta Then ação(DirectCast(f, AlterarConta))
                         End Sub
    End Sub

    ''' <summary>
    ''' Every filled account uses agency 0123-4 and check digit 6; only nickname, bank and account
    ''' number vary.
    ''' </summary>
    Private Shared Sub Preencher(f As AlterarConta, apelido As String, banco As String, conta As String)
        f.txtapelido.Text = apelido
        f.txtbanco.Text = banco
        f.txtnomebanco.Text = "ITAU"
        f.txtcodagencia.Text = "0123"
        f.txtdcagencia.Text = "4"
        f.txtconta.Text = conta
        f.txtdcconta.Text = "6"
    End Sub

    <Fact>
    Public Sub ListaAsContas()
        Dim lista = Abrir("")
        Assert.Equal(1, Linhas(lista))
        ' The Nome column shows the account's nickname.
        Assert.Equal("COBRANÇA", lista.DataGridView1.Rows(0).Cells("Nome").Value)
    End Sub

    <Fact>
    Public Sub IncluiContaEAgencia()
        Dim lista = Abrir()
        NaConta(Sub(f)
                    Preencher(f, "PAGAMENTOS", "341", "777")
                    f.btSalvar.PerformClick()
                End Sub)
        lista.btIncluir.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        ' Saving creates an agencia row for code 0123 under bank id 1, and the account is linked
        ' to that agency's id.
        Dim agência = Dados.Consultar("emp01.mdb", "select idagencia from agencia where codigoagencia='0123' and idbanco=1")
        Assert.NotNull(agência)
        Assert.Equal("PAGAMENTOS", Dados.Consultar("emp01.mdb", "select apelido from contacorrente where conta='777' and idbanco=1 and idagencia=?", agência))
        Assert.Equal(1, Linhas(lista))
        ' the list's button again: a new account opens empty
        Dim conta As String = Nothing
        NaConta(Sub(f)
                    conta = f.txtconta.Text
                    Preencher(f, "RESERVA", "341", "778")
                    f.btSalvar.PerformClick()
                End Sub)
        lista.btIncluir.PerformClick()
        ' The second opening started with an empty account field, and both accounts are listed.
        Assert.Equal("", conta)
        Assert.Equal(2, Linhas(lista))
    End Sub

    <Fact>
    Public Sub ContaNovaRecusada()
        Dim lista = Abrir("")
        NaConta(Sub(f)
                    ' Three failed saves, one per rule: an empty nickname, bank 999 that is not
                    ' registered, and account 12345, which the seeded account already uses; btSair
                    ' then closes the editor.
                    Preencher(f, "", "341", "888")
                    f.btSalvar.PerformClick()
                    Preencher(f, "OUTRA", "999", "888")
                    f.btSalvar.PerformClick()
                    Preencher(f, "OUTRA", "341", "12345")
                    f.btSalvar.PerformClick()
                    f.btSair.PerformClick()
                End Sub)
        lista.btIncluir.PerformClick()
        Assert.Equal({"Campo Obrigatório Não Preenchido (Apelido).", "Banco não cadastrado.", "Conta Já Cadastrada."}, Caixas.Textos)
        ' Only the seeded account remains, and agencia keeps a single row, so no rejected save
        ' created an agency.
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from contacorrente")))
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from agencia")))
    End Sub

    <Fact>
    Public Sub AlteraConta()
        ' The editor opens with the seeded nickname, and the save stores both the new nickname and
        ' remittance 4.
        Dim lista = Abrir("3")
        NaConta(Sub(f)
                    Assert.Equal("COBRANÇA", f.txtapelido.Text)
                    f.txtapelido.Text = "COBRANÇA 2"
                    f.txtremessa.Text = "4"
                    f.btSalvar.PerformClick()
                End Sub)
        lista.btAlterar.PerformClick()
        Assert.Equal("COBRANÇA 2", Dados.Consultar("emp01.mdb", "select apelido from contacorrente where conta='12345' and ultimaremessa='4'"))
        ' The grid is refreshed with the new nickname.
        Assert.Equal("COBRANÇA 2", lista.DataGridView1.Rows(0).Cells("Nome").Value)
    End Sub

    <Fact>
    Public Sub AlteraAgênciaEMantémOSaldo()
        Dim lista = Abrir("")
        NaConta(Sub(f)
                    ' Only the agency code changes; agency 0999 must then exist under bank id 1,
                    ' and the account must point to it with its balance of 500 untouched.
                    f.txtcodagencia.Text = "0999"
                    f.btSalvar.PerformClick()
                End Sub)
        lista.btAlterar.PerformClick()
        Dim agência = Dados.Consultar("emp01.mdb", "select idagencia from agencia where codigoagencia='0999' and idbanco=1")
        Assert.NotNull(agência)
        Assert.Equal(500D, CDec(Dados.Consultar("emp01.mdb", "select saldo from contacorrente where conta='12345'")))
        Assert.Equal(CStr(agência), CStr(Dados.Consultar("emp01.mdb", "select idagencia from contacorrente where conta='12345'")))
    End Sub

    <Fact>
    Public Sub ExcluiConta()
        Dim lista = Abrir("")
        lista.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from contacorrente")))
        Assert.Equal(0, Linhas(lista))
    End Sub

    <Fact>
    Public Sub ExcluiSóAContaEscolhida()
        ' Two accounts share the number 12345 under different bank and agency ids; deleting from
        ' the list must leave only the second one, so a match on the number alone would remove too
        ' much.
        Dados.Consultar("emp01.mdb", "insert into contacorrente (idbanco, idagencia, conta, codagencia, banco, apelido) values (1, 1, '12345', '0123', '341', 'ITAU 1'), (2, 2, '12345', '0456', '237', 'BRADESCO 1')")
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal("BRADESCO 1", Dados.Consultar("emp01.mdb", "select apelido from contacorrente"))
        Assert.Equal(1, Linhas(lista))
    End Sub

    <Fact>
    Public Sub ContaComRemessaNãoSeExclui()
        ' With remittance 3 recorded, the delete is refused with a message and the row stays.
        Dim lista = Abrir("3")
        lista.btExcluir.PerformClick()
        Assert.Contains("Conta possui remessa enviada, verificar.", Caixas.Textos)
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from contacorrente")))
    End Sub

    ' Mono's preview draws only for an installed printer: the test prints the previewed document's first page itself.
    <Fact>
    Public Sub ImprimeComONomeDaEmpresa()
        Dim lista = Abrir("")
        Dim página As Printing.PrintPageEventArgs = Nothing
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 Dim documento = DirectCast(f, PrintPreviewDialog).Document
                                 ' The printable area is 650 by 900, inside 100-unit margins on an
                                 ' 850 by 1100 bitmap.
                                 página = New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
                                 Partes.Chamar(documento, "OnBeginPrint", New Printing.PrintEventArgs())
                                 Partes.Chamar(documento, "OnPrintPage", página)
                                 Partes.Chamar(documento, "OnEndPrint", New Printing.PrintEventArgs())
                                 f.Close()
                             ElseIf f IsNot lista Then
                                 ' Any other form that opens, apart from the list, is answered
                                 ' with OK.
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        lista.btImrimir.PerformClick()
        Assert.False(página.HasMorePages)
        ' The counter stands at 2 after the one page, and the module holds the seeded company's
        ' name.
        Assert.Equal(2, ContasModulo.paginaAtual)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", ContasModulo.EmpresaRPT)
    End Sub
End Class
