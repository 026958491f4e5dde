' Drives the payment-method form Pagamentos against freshly created data, with every test starting
' from the single DINHEIRO row seeded by Abrir. Tests click the form's buttons and then check
' three things together: the messages collected in Caixas.Textos, the FormaPagto table read back
' through Valor, and the grid read through Descrições. The add and edit screen formadepagamento is
' modal, so NoCadastro installs the Caixas.AoAbrir hook before the click, and the test's actions
' run inside that hook.
Imports Xunit

''' <summary>
''' All four test classes use files in Dados.Pasta, so they share one xUnit collection and never run
''' in parallel with each other.
''' </summary>
<Collection("Serial")>
Public Class FormaPagtoTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private Function Abrir() As Pagamentos
        Dados.Criar()
        ' The seed row has cupom '01', ReceberPago True and Tipo 'DIN'. AlteraUmaForma and
        ' ImprimeALista assert values taken from exactly these columns.
        Valor("insert into FormaPagto (DescriçãoPagto, Tipo, cupom, InsereRecebimento, ReceberPago, Documento) values ('DINHEIRO', 'DIN', '01', True, True, 0)")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of Pagamentos)()
        f.Show()
        Return f
    End Function

    ''' <summary>Opens formadepagamento through the button and runs the action on it (it is modal).</summary>
    Private Sub NoCadastro(botão As Button, ação As Action(Of formadepagamento))
        ' The click does not return while the modal screen is open, so the action runs from this
        ' hook and must end with a button that closes the screen.
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is formadepagamento Then ação(DirectCast(f, formadepagamento))
                         End Sub
        botão.PerformClick()
        ' Cleared so that a form opened by a later step is not handed to this test's action.
        Caixas.AoAbrir = Nothing
    End Sub

    Private Function Valor(sql As String) As Object
        Return Dados.Consultar("emp01.mdb", sql)
    End Function

    Private Function Descrições(f As Pagamentos) As String()
        ' Skips the grid's blank new-row placeholder and reads column 1, which the assertions show
        ' holds DescriçãoPagto.
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
    End Function

    <Fact>
    Public Sub AbreNaEmpresa1ComAsFormas()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Equal({"DINHEIRO"}, Descrições(f))
        Assert.Equal("DEMONSTRAÇÃO", f.cbxSelecionaEmpresa.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub TrocaDeEmpresa()
        Dim f = Abrir()
        ' Clones company 1's database and changes only the description, so a PIX row in the grid
        ' can only have come from emp02.mdb.
        IO.File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "emp02.mdb", True)
        Dados.Consultar("emp02.mdb", "update FormaPagto set DescriçãoPagto = 'PIX'")
        ' The path is bound to the ? parameter in backslash form, as stored in BancoDeDados.
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, fantasia, BancoDeDados) values ('2', 'FILIAL', 'FILIAL', ?)", (Dados.Pasta & "emp02.mdb").Replace("/", "\"))
        ' Reopened because company 2 was added after the first instance had loaded its company
        ' list.
        f.Close()
        f = Partes.Formulário(Of Pagamentos)()
        f.Show()
        f.cbxSelecionaEmpresa.SelectedValue = "2"
        Assert.Equal({"PIX"}, Descrições(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub IncluiUmaForma()
        Dim f = Abrir()
        NoCadastro(f.btIncluir, Sub(c)
                                    c.txtdescricao.Text = "CHEQUE PRÉ"
                                    c.cbxFormasPagto.Text = "CHE"
                                    ' The query below expects cupom '02', the code at the start of
                                    ' this item.
                                    c.cboxForPagtoSAT.Text = "02 - Cheque"
                                    ' Only this box is ticked, so InsereRecebimento becomes True
                                    ' while ReceberPago stays False.
                                    c.checkbxGravarReceb.Checked = True
                                    c.btSalvar.PerformClick()
                                End Sub)
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        Assert.Equal(1L, CLng(Valor("select count(*) from FormaPagto where DescriçãoPagto='CHEQUE PRÉ' and Tipo='CHE' and cupom='02' and InsereRecebimento=True and ReceberPago=False")))
        Assert.Equal({"DINHEIRO", "CHEQUE PRÉ"}, Descrições(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraUmaForma()
        Dim f = Abrir()
        Dim lido As String = Nothing
        NoCadastro(f.btAlterar, Sub(c)
                                    ' Captured before any change, to prove the screen loaded the
                                    ' seeded row: cupom '01' shown as '01 - Dinheiro', ReceberPago
                                    ' True and Tipo DIN.
                                    lido = c.cboxForPagtoSAT.Text & "|" & c.checkbxGravarRecebPago.Checked & "|" & c.cbxFormasPagto.Text
                                    c.txtdescricao.Text = "ESPÉCIE"
                                    c.checkbxGravarRecebPago.Checked = False
                                    c.btAtualizar.PerformClick()
                                End Sub)
        Assert.Equal("01 - Dinheiro|True|DIN", lido)
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal(1L, CLng(Valor("select count(*) from FormaPagto where DescriçãoPagto='ESPÉCIE' and ReceberPago=False and cupom='01'")))
        Assert.Equal({"ESPÉCIE"}, Descrições(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub ExcluiUmaForma()
        Dim f = Abrir()
        f.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Valor("select count(*) from FormaPagto")))
        Assert.Empty(Descrições(f))
        f.Close()
    End Sub

    ' A related record refuses the delete: the error is shown and the form stays.
    <Fact>
    Public Sub ExclusãoRecusadaAvisaEMantémAForma()
        Dim f = Abrir()
        ' The trigger aborts every delete on FormaPagto, so the form's delete fails.
        Valor("create trigger relacionada before delete on FormaPagto begin select raise(abort, 'registro relacionado'); end")
        f.btExcluir.PerformClick()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Erro ao Excluir Registro"))
        Assert.DoesNotContain("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal({"DINHEIRO"}, Descrições(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeALista()
        Dim f = Abrir()
        Dim caixaDeImpressão As Boolean = False
        ' Any form other than f is taken to be the print dialog; cancelling it avoids printing but
        ' still records that the button opened it.
        Caixas.AoAbrir = Sub(c)
                             If c IsNot f Then caixaDeImpressão = True : c.DialogResult = DialogResult.Cancel
                         End Sub
        f.Button1.PerformClick()
        Assert.True(caixaDeImpressão)
        ' Mono previews only with a printer installed: the page is drawn here on a bitmap by the same handlers.
        Using g = Graphics.FromImage(New Bitmap(850, 1100))
            ' Margins of 100 on an 850 by 1100 page leave a 650 by 900 area, in the hundredths of
            ' an inch that PrintPageEventArgs uses.
            Dim página As New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
            ' The handlers are called by name in the order a print job raises them: begin, one
            ' page, end.
            Partes.Chamar(f, "Begin_Print", Nothing, New Printing.PrintEventArgs())
            Partes.Chamar(f, "pdRelatorios_PrintPage", Nothing, página)
            Partes.Chamar(f, "End_Print", Nothing, New Printing.PrintEventArgs())
        End Using
        Assert.Equal(2, CInt(Partes.Membro(f, "paginaAtual")))
        ' 'Sim' is the text the listing gives the DINHEIRO row, whose ReceberPago is True.
        Assert.Equal("Sim", FormaPagtoModulo.Gravar_Pago)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Partes.Membro(f, "NomeEmpresa"))
        f.Close()
    End Sub

    ' --- rules the jobs rest on

    <Fact>
    Public Sub SemDescriçãoNãoGrava()
        Dim f = Abrir()
        NoCadastro(f.btIncluir, Sub(c)
                                    c.btSalvar.PerformClick()
                                    ' A refused save leaves the screen open, so Sair is needed for
                                    ' the click to return.
                                    c.btSair.PerformClick()
                                End Sub)
        Assert.Contains("Campo Obrigatório Não Preenchido.", Caixas.Textos)
        Assert.Equal(1L, CLng(Valor("select count(*) from FormaPagto")))
        f.Close()
    End Sub
End Class
