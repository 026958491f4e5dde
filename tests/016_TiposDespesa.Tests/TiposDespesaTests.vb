' Tests the document-type list form Documento and its edit dialog CadastrodeDocumento against
' emp01.mdb seeded with the single type NF. Each test opens the list and installs a hook, through
' NoCadastro or Caixas.AoAbrir, that fills in and clicks the dialog when it opens. It then presses
' a list button and checks the gathered texts, the table and the grid. Dispose disposes the dialog
' instance and every open form along with its owned forms.
Imports TestSupport
Imports Xunit
Imports TiposDespesa

<Collection("Serial")>
Public Class TiposDespesaTests
    Implements IDisposable

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        ' With only NF present, the list starts with one row, and edit and delete act on it.
        Dados.Consultar("emp01.mdb", "insert into [Tipo de Documento] (Código, Descrição) values ('NF', 'NOTA FISCAL')")
        Caixas.Responder()
    End Sub

    ' Each test ends with its forms and their dialogs gone (Mono also leaves a list disabled after a dialog that disposed itself).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes the dialog's default instance even when it is not among the open forms.
        Partes.Formulário(Of CadastrodeDocumento)().Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            For Each d As Form In f.OwnedForms
                d.Dispose()
            Next
            f.Dispose()
        Next
    End Sub

    ' The list as the program starts it (My.Forms.Documento, the instance CadastrodeDocumento refreshes).
    Private Shared Function Abrir() As Documento
        Dim lista = Partes.Formulário(Of Documento)()
        lista.Show()
        Return lista
    End Function

    Private Shared Function Linhas(lista As Documento) As Integer
        ' Counts data rows only, leaving out the grid's new-row placeholder.
        Return lista.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Sub NoCadastro(ação As Action(Of CadastrodeDocumento))
        Caixas.AoAbrir = Sub(f)
                             ' Any other form that opens is ignored by this hook.
                             If TypeOf f Is CadastrodeDocumento Then ação(DirectCast(f, CadastrodeDocumento))
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaEListaOsTipos()
        Dim lista = Abrir()
        Assert.Equal(1, Linhas(lista))
        Assert.Equal("NOTA FISCAL", lista.DataGridView1.Rows(0).Cells(1).Value)
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        ' Company 9 does not exist, so the form must fall back to company 1 and still list its one
        ' type.
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "9")
        Try
            Dim lista = Abrir()
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Equal(1, Linhas(lista))
        Finally
            ' Restored in Finally so later tests open company 1.
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub CadastraTipoComCódigoDeDoisCaracteres()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       f.txtcodigo.Text = "DP"
                       f.txtdescricao.Text = "DUPLICATA"
                       f.btSalvar.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        Assert.Equal("DUPLICATA", Dados.Consultar("emp01.mdb", "select Descrição from [Tipo de Documento] where Código='DP'"))
        Assert.Equal(2, Linhas(lista))
    End Sub

    <Fact>
    Public Sub CódigoVazioNãoGrava()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       f.txtdescricao.Text = "SEM CÓDIGO"
                       f.btSalvar.PerformClick()
                       ' btSair closes the dialog after the refused save so that btIncluir
                       ' returns.
                       f.btSair.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        ' The refusal is the only text, and the table still holds just NF.
        Assert.Equal({"Informe código da despesa (Máximo 2 caracteres.)"}, Caixas.Textos)
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from [Tipo de Documento]")))
    End Sub

    <Fact>
    Public Sub AlteraADescrição()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       Assert.Equal("NF", f.txtcodigo.Text)
                       f.txtdescricao.Text = ""
                       ' The empty description is refused before the valid one is saved, giving
                       ' the two texts in that order.
                       f.btAtualizar.PerformClick()
                       f.txtdescricao.Text = "NOTA FISCAL ELETR"
                       f.btAtualizar.PerformClick()
                   End Sub)
        lista.btAlterar.PerformClick()
        Assert.Equal({"Campo Obrigatório Não Preenchido.", "Registro Atualizado Com Sucesso."}, Caixas.Textos)
        Assert.Equal("NOTA FISCAL ELETR", Dados.Consultar("emp01.mdb", "select Descrição from [Tipo de Documento] where Código='NF'"))
        Assert.Equal("NOTA FISCAL ELETR", lista.DataGridView1.Rows(0).Cells(1).Value)
    End Sub

    <Fact>
    Public Sub ExcluiTipo()
        Dim lista = Abrir()
        ' Deletes the selected row, the first and only one.
        lista.btExcluir.PerformClick()
        Assert.Contains("Registro excluido com sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from [Tipo de Documento]")))
        Assert.Equal(0, Linhas(lista))
    End Sub

    ' Mono's preview draws only for an installed printer: the test prints the previewed document's first page itself.
    <Fact>
    Public Sub ImprimeComONomeDaEmpresa()
        Dim lista = Abrir()
        Dim página As Printing.PrintPageEventArgs = Nothing
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 Dim documento = DirectCast(f, PrintPreviewDialog).Document
                                 ' An 850 by 1100 page with margins 650 wide and 900 high starting
                                 ' at 100,100.
                                 página = New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
                                 ' Begin, page and end are called in that order, as in a real
                                 ' print run.
                                 Partes.Chamar(documento, "OnBeginPrint", New Printing.PrintEventArgs())
                                 Partes.Chamar(documento, "OnPrintPage", página)
                                 Partes.Chamar(documento, "OnEndPrint", New Printing.PrintEventArgs())
                                 f.Close()
                             ElseIf f IsNot lista Then
                                 ' Every other dialog is accepted with OK.
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        lista.Button1.PerformClick()
        Assert.False(página.HasMorePages)
        ' paginaAtual reads 2 after the single page is printed.
        Assert.Equal(2, Partes.Membro(lista, "paginaAtual"))
        Assert.Equal("NF", Module1.codigo)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Partes.Membro(lista, "NomeEmpresa"))
    End Sub
End Class
