Imports TestSupport
Imports Xunit
Imports Natureza

<Collection("Serial")>
Public Class NaturezaTests
    Implements IDisposable

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        ' BaseCálculoIcms 100 and the message are checked later to prove an edit leaves untouched
        ' columns alone.
        Dados.Consultar("emp01.mdb", "insert into Natureza (Código, Descrição, EntrSaída, IcmsSobreIpi, CalcularIpi, CalcularIcms, BaseCálculoIcms, BaseCálculoIpi, Mensagem) " &
                        "values ('5102', 'VENDA', 'S', 'N', 'N', 'S', 100, 0, 'DOCUMENTO EMITIDO POR ME')")
        Caixas.Responder()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Partes.Formulário(Of CadastrodeNatureza)().Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            For Each d As Form In f.OwnedForms
                d.Dispose()
            Next
            f.Dispose()
        Next
    End Sub

    ' The list as the program starts it (My.Forms.Natureza).
    Private Shared Function Abrir() As Global.Natureza.Natureza
        Dim lista = Partes.Formulário(Of Global.Natureza.Natureza)()
        lista.Show()
        Return lista
    End Function

    Private Shared Function Linhas(lista As Global.Natureza.Natureza) As Integer
        Return lista.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Sub NoCadastro(ação As Action(Of CadastrodeNatureza))
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is CadastrodeNatureza Then ação(DirectCast(f, CadastrodeNatureza))
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaEListaAsNaturezas()
        Dim lista = Abrir()
        Assert.Equal(1, Linhas(lista))
        Assert.Equal("VENDA", lista.DataGridView1.Rows(0).Cells(1).Value)
        ' Column 8 of the grid shows the message.
        Assert.Equal("DOCUMENTO EMITIDO POR ME", lista.DataGridView1.Rows(0).Cells(8).Value)
    End Sub

    <Fact>
    Public Sub CadastraNatureza()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       ' A save without a code is refused first; the second save, with code 1102,
                       ' succeeds.
                       f.txtdescricao.Text = "SEM CÓDIGO"
                       f.btSalvar.PerformClick()
                       f.txtcodigo.Text = "1102"
                       f.txtdescricao.Text = "COMPRA"
                       f.txtentrsaida.Text = "E"
                       f.txtcalcularicms.Text = "S"
                       ' Typed with a decimal comma and expected back as 61.11.
                       f.txtbasecalculoicms.Text = "61,11"
                       f.btSalvar.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        Assert.Equal({"Informe o código da natureza.", "Registro Salvo Com Sucesso."}, Caixas.Textos)
        Assert.Equal(61.11, CDbl(Dados.Consultar("emp01.mdb", "select BaseCálculoIcms from Natureza where Código='1102' and EntrSaída='E' and CalcularIcms='S'")))
        Assert.Equal(2, Linhas(lista))
    End Sub

    <Fact>
    Public Sub AlteraNaturezaComOsDadosDaGrade()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       ' The dialog opens filled from the selected grid row.
                       Assert.Equal("5102", f.txtcodigo.Text)
                       Assert.Equal("S", f.txtcalcularicms.Text)
                       f.txtdescricao.Text = ""
                       f.btAtualizar.PerformClick()
                       f.txtdescricao.Text = "VENDA DE MERCADORIA"
                       f.txtbasecalculoipi.Text = "10,5"
                       f.btAtualizar.PerformClick()
                   End Sub)
        lista.btAlterar.PerformClick()
        Assert.Equal({"Campo Obrigatório Não Preenchido.", "Registro Atualizado Com Sucesso."}, Caixas.Textos)
        ' The where clause proves the update kept BaseCálculoIcms 100 and the message while
        ' writing 10.5.
        Assert.Equal(10.5, CDbl(Dados.Consultar("emp01.mdb", "select BaseCálculoIpi from Natureza where Código='5102' and Descrição='VENDA DE MERCADORIA' and BaseCálculoIcms=100 and Mensagem='DOCUMENTO EMITIDO POR ME'")))
        Assert.Equal("VENDA DE MERCADORIA", lista.DataGridView1.Rows(0).Cells(1).Value)
        ' Add after an edit opens the dialog with none of the edited row's values.
        Dim campos As String() = Nothing
        NoCadastro(Sub(f)
                       ' Captures the fields the dialog opens with, then closes it without saving.
                       campos = {f.txtcalcularipi.Text, f.txtcalcularicms.Text, f.txtbasecalculoicms.Text, f.txtbasecalculoipi.Text, f.txtmensagem.Text}
                       f.Close()
                   End Sub)
        lista.btIncluir.PerformClick()
        Assert.Equal({"", "", "", "", ""}, campos)
    End Sub

    <Fact>
    Public Sub ExcluiNatureza()
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from Natureza")))
        Assert.Equal(0, Linhas(lista))
    End Sub

    ' A related record refuses the delete: the error is shown and the nature stays.
    <Fact>
    Public Sub ExclusãoRecusadaAvisaEMantémANatureza()
        ' This trigger aborts every delete on Natureza, so the form meets a failing delete.
        Dados.Consultar("emp01.mdb", "create trigger relacionada before delete on Natureza begin select raise(abort, 'registro relacionado'); end")
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Erro ao Excluir Registro"))
        Assert.DoesNotContain("Registro Excluido Com Sucesso.", Caixas.Textos)
        ' The grid still shows the nature.
        Assert.Equal(1, Linhas(lista))
    End Sub

    ' Mono's preview draws only for an installed printer: the test prints the previewed document's first page itself.
    <Fact>
    Public Sub ImprimeComONomeDaEmpresa()
        Dim lista = Abrir()
        Dim página As Printing.PrintPageEventArgs = Nothing
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 Dim documento = DirectCast(f, PrintPreviewDialog).Document
                                 página = New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
                                 Partes.Chamar(documento, "OnBeginPrint", New Printing.PrintEventArgs())
                                 Partes.Chamar(documento, "OnPrintPage", página)
                                 Partes.Chamar(documento, "OnEndPrint", New Printing.PrintEventArgs())
                                 f.Close()
                             ElseIf f IsNot lista Then
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        lista.Button1.PerformClick()
        Assert.False(página.HasMorePages)
        ' Module values filled in during printing.
        Assert.Equal("5102", NaturezaModulo.Código)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", NaturezaModulo.Empresa)
    End Sub

    <Fact>
    Public Sub ImprimePaginaCheiaSemPaginaEmBranco()
        ' Margins 650 wide and 900 high; the 900 feeds the capacity formula below.
        Dim página As New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
        ' As many natures as the page holds, measured as pdRelatorios_PrintPage measures it: six line slots each
        Dim registros = CInt(Math.Ceiling(CInt(900 / New Font("Arial", 9).GetHeight(página.Graphics) - 9) / 6))
        ' Adds codes 2 through registros, so together with 5102 the table holds exactly registros
        ' natures; for 9 that is codes 2 to 9 plus 5102.
        Dados.Consultar("emp01.mdb", "insert into Natureza (Código, Descrição) values " & String.Join(", ", Enumerable.Range(2, registros - 1).Select(Function(i) "('" & i & "', 'NATUREZA " & i & "')")))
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
        lista.Button1.PerformClick()
        ' A page filled exactly must end the job rather than request a blank second page.
        Assert.False(página.HasMorePages)
    End Sub
End Class
