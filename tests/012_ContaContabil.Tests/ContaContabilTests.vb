' Drives the chart-of-accounts list and its AlterarConta editor against a freshly built emp01.mdb,
' checking the grid, the stored rows and the messages gathered in Caixas.Textos. Each test seeds
' data through Dados.Consultar and opens the list through Abrir. It then sets a Caixas.AoAbrir
' callback before clicking a button, so the editor or print preview is scripted while the click is
' still running. Printing is checked by feeding a bitmap-backed page to the previewed document and
' reading the module's page counter and company name.
Imports TestSupport
Imports Xunit
Imports ContaContabil

''' <summary>
''' The tests share the database file, the saved company setting and module-level print state, so
''' they must not run at the same time.
''' </summary>
<Collection("Serial")>
Public Class ContaContabilTests
    Implements IDisposable

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test starts from a new database holding
    ''' bank 001, which the editor tests look up.
    ''' </summary>
    Public Sub New()
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into banco (numero, nome) values ('001', 'BANCO DO BRASIL')")
        Caixas.Responder()
    End Sub

    ' Each test ends with its forms and their dialogs gone.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposed on its own because Application.OpenForms lists only forms that are open, and
        ' the editor may already be closed.
        Partes.Formulário(Of AlterarConta)().Dispose()
        ' ToList takes a snapshot, since disposing a form removes it from OpenForms while the loop
        ' walks it; owned dialogs go before their owner.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            For Each d As Form In f.OwnedForms
                d.Dispose()
            Next
            f.Dispose()
        Next
    End Sub

    ' The list as the program starts it (My.Forms.ContaContabil, the instance AlterarConta refreshes).
    Private Shared Function Abrir(Optional descrição As String = Nothing) As ContaContabil.ContaContabil
        ' With a description, one active account is seeded with code 7, bank 001 and balance 100;
        ' without one, the table stays empty.
        If descrição IsNot Nothing Then
            Dados.Consultar("emp01.mdb", "insert into contacontabil (código, descrição, data, banco, agencia, conta, saldo, ativo) values (7, ?, #05/31/2024#, '001', '1234', '5678-9', 100, 1)", descrição)
        End If
        Dim lista = Partes.Formulário(Of ContaContabil.ContaContabil)()
        lista.Show()
        Return lista
    End Function

    Private Shared Function Linhas(lista As Form) As Integer
        ' Counts data rows only, leaving out the grid's empty row for new entries.
        Return Partes.Controle(Of DataGridView)(lista, "DataGridView1").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Sub NaConta(ação As Action(Of AlterarConta))
        ' The callback fires as the editor opens, so the action runs inside the PerformClick that
        ' opens it and its results are visible once the click returns.
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is AlterarConta Then ação(DirectCast(f, AlterarConta))
                         End Sub
    End Sub

    <Fact>
    Public Sub ListaAsContasDaEmpresa()
        Dim lista = Abrir("CONTA MOVIMENTO")
        Assert.Equal(1, Linhas(lista))
        Assert.Equal("CONTA MOVIMENTO", Partes.Controle(Of DataGridView)(lista, "DataGridView1").Rows(0).Cells(3).Value)
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        Try
            ' Company code 9 does not exist; Finally puts 1 back so later tests open the usual
            ' company.
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "9")
            Dim lista = Abrir("CONTA MOVIMENTO")
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            ' Only the message naming company 9 may appear, not the generic one, and the list
            ' still loads the seeded account.
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Equal("CONTA MOVIMENTO", Partes.Controle(Of DataGridView)(lista, "DataGridView1").Rows(0).Cells(3).Value)
        Finally
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub IncluiConta()
        Dim lista = Abrir("CONTA MOVIMENTO")
        Dim contas As New List(Of String)
        NaConta(Sub(f)
                    ' Records the account field as the editor opens, to prove each new account
                    ' starts empty.
                    contas.Add(f.txtconta.Text)
                    f.txtbanco.Text = "001"
                    f.txtnomebanco.Text = "APLICAÇÃO"
                    f.txtcodagencia.Text = "0001"
                    f.txtconta.Text = "99"
                    f.txtsaldo.Text = "1234,56"
                    f.btSalvar.PerformClick()
                End Sub)
        lista.btIncluir.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        ' The new account takes code 8, one past the seeded 7, and the text 1234,56 is read with a
        ' comma decimal separator as 1234.56.
        Assert.Equal(1234.56, CDbl(Dados.Consultar("emp01.mdb", "select saldo from contacontabil where código=8 and descrição='APLICAÇÃO' and ativo<>0")))
        Assert.Equal(2, Linhas(lista))
        ' the list's button again: a new account opens empty, with the next code
        lista.btIncluir.PerformClick()
        ' Both openings started with an empty account field, and the second save took code 9, one
        ' past the code saved just before it.
        Assert.Equal({"", ""}, contas)
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from contacontabil where código=9")))
    End Sub

    <Fact>
    Public Sub ContaNovaPedeBancoCadastrado()
        Dim lista = Abrir()
        NaConta(Sub(f)
                    ' Two failed saves in a row: code 12 is rejected as invalid, then 999 is not
                    ' found among the banks; btSair closes the editor since neither save
                    ' succeeded.
                    f.txtbanco.Text = "12"
                    f.btSalvar.PerformClick()
                    f.txtbanco.Text = "999"
                    f.txtnomebanco.Text = "OUTRA"
                    f.btSalvar.PerformClick()
                    f.btSair.PerformClick()
                End Sub)
        lista.btIncluir.PerformClick()
        Assert.Equal({"Código do banco inválido.", "Banco não encontrado."}, Caixas.Textos)
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from contacontabil")))
    End Sub

    <Fact>
    Public Sub AlteraConta()
        Dim lista = Abrir("CONTA MOVIMENTO")
        NaConta(Sub(f)
                    ' Alterar opens the editor loaded with the selected row, code 7.
                    Assert.Equal("7", f.txtcódigo.Text)
                    f.txtnomebanco.Text = "CONTA PAGAMENTOS"
                    f.txtsaldo.Text = "50,25"
                    f.CheckAtivo.Checked = False
                    f.btSalvar.PerformClick()
                End Sub)
        lista.btAlterar.PerformClick()
        ' The cleared CheckAtivo is stored as ativo=0, and the count of 1 shows the save updated
        ' the row rather than adding one.
        Assert.Equal(50.25, CDbl(Dados.Consultar("emp01.mdb", "select saldo from contacontabil where código=7 and descrição='CONTA PAGAMENTOS' and ativo=0")))
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from contacontabil")))
    End Sub

    <Fact>
    Public Sub ContaAlteradaContinuaAtiva()
        Dim lista = Abrir("CONTA MOVIMENTO")
        NaConta(Sub(f)
                    f.txtsaldo.Text = "75"
                    f.btSalvar.PerformClick()
                End Sub)
        lista.btAlterar.PerformClick()
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from contacontabil where código=7 and saldo=75 and ativo<>0")))
    End Sub

    <Fact>
    Public Sub BuscaONomeDoBanco()
        Dim f As New AlterarConta
        f.Show()
        f.txtbanco.Text = "001"
        ' Pressing Enter is simulated by invoking the private KeyDown handler directly with an
        ' Enter key event.
        Partes.Chamar(f, "txtbanco_KeyDown", f.txtbanco, New KeyEventArgs(Keys.Enter))
        Assert.Equal("BANCO DO BRASIL", f.txtnomebanco.Text)
        f.txtbanco.Text = "002"
        Partes.Chamar(f, "txtbanco_KeyDown", f.txtbanco, New KeyEventArgs(Keys.Enter))
        ' An unknown bank code clears the name field as well as showing the message.
        Assert.Equal("", f.txtnomebanco.Text)
        Assert.Contains("Banco não encontrado.", Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExcluiConta()
        Dim lista = Abrir("CONTA MOVIMENTO")
        ' The designer leaves btExcluir disabled: its handler as the button would run it.
        Partes.Chamar(lista, "btExcluir_Click")
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from contacontabil")))
        Assert.Equal(0, Linhas(lista))
    End Sub

    ' Mono's preview draws only for an installed printer: the test prints the previewed document's first page itself.
    <Fact>
    Public Sub ImprimeComONomeDaEmpresa()
        Dim lista = Abrir("CONTA MOVIMENTO")
        Dim página As Printing.PrintPageEventArgs = Nothing
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 Dim documento = DirectCast(f, PrintPreviewDialog).Document
                                 ' An 850 by 1100 bitmap with margins of 100 on each side leaves a
                                 ' printable area of 850-200=650 by 1100-200=900.
                                 página = New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
                                 ' The document's events are raised in a print job's order, so
                                 ' state set at the beginning is there for the page and the end.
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
        ' One account fits on one page, so no second page is requested.
        Assert.False(página.HasMorePages)
        ' The module's counter stands at 2 after the single page, and the module holds the seeded
        ' company's name.
        Assert.Equal(2, ContaContabilModulo.paginaAtual)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", ContaContabilModulo.EmpresaRPT)
    End Sub

    <Fact>
    Public Sub ImprimePaginaCheiaSemPaginaEmBranco()
        Dim página As New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
        ' As many accounts as the page holds, measured as pdRelatorios_PrintPage measures it
        Dim linhas = CInt(900 / New Font("Arial", 9).GetHeight(página.Graphics) - 9)
        Dados.Consultar("emp01.mdb", "insert into contacontabil (código, descrição, data, banco, agencia, conta, saldo, ativo) values " & String.Join(", ", Enumerable.Range(1, linhas).Select(Function(i) "(" & i & ", 'CONTA " & i & "', #05/31/2024#, '001', '1234', '5678-9', 100, 1)")))
        Dim lista = Abrir()
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 Dim documento = DirectCast(f, PrintPreviewDialog).Document
                                 Partes.Chamar(documento, "OnBeginPrint", New Printing.PrintEventArgs())
                                 Partes.Chamar(documento, "OnPrintPage", página)
                                 Partes.Chamar(documento, "OnEndPrint", New Printing.PrintEventArgs())
                                 f.Close()
                             ElseIf f IsNot lista Then
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        lista.btImrimir.PerformClick()
        ' Filling the page exactly must not request a further, blank page.
        Assert.False(página.HasMorePages)
    End Sub
End Class
