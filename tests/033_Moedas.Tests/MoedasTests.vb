Imports TestSupport
Imports Xunit
Imports Lista = Moedas.Cadastrodemoedas
Imports Cadastro = Moedas.moedas

<Collection("Serial")>
Public Class MoedasTests
    Implements IDisposable

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        ' The part opens empresa.mdb in the folder of the registry value Empresa\Path (with its closing separator).
        SaveSetting("Garmevio", "Empresa", "Path", Dados.Pasta)
        ' Value 5.25 is stored as a number. The dialog is expected to show it as "5,25", with a
        ' comma as the decimal separator.
        Dados.Consultar("emp01.mdb", "insert into Moedas (código, descrição, valor) values (1, 'DÓLAR', 5.25)")
        Caixas.Responder()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Partes.Formulário(Of Cadastro)().Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ' The list as the program starts it (My.Forms.Cadastrodemoedas, the instance the dialog refreshes).
    Private Shared Function Abrir() As Lista
        Dim f = Partes.Formulário(Of Lista)()
        f.Show()
        Return f
    End Function

    Private Shared Function Linhas(lista As Lista) As Integer
        Return lista.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Sub NoCadastro(ação As Action(Of Cadastro))
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is Cadastro Then ação(DirectCast(f, Cadastro))
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaEListaAsMoedas()
        Dim lista = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Equal(1, Linhas(lista))
        Assert.Equal("DÓLAR", lista.DataGridView1.Rows(0).Cells("Descrição").Value)
    End Sub

    <Fact>
    Public Sub CadastraMoedaComOPróximoCódigo()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       ' With code 1 stored, the dialog is expected to offer "2" as the next code.
                       Assert.Equal("2", f.txtcodigo.Text)
                       f.btSalvar.PerformClick()
                       f.txtdescricao.Text = "EURO"
                       ' "6,1234" is typed with a decimal comma and expected back from the table
                       ' as 6.1234, so all four decimals are kept.
                       f.txtvalor.Text = "6,1234"
                       f.btSalvar.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        ' The first save, with no description or value, must be refused before EURO is saved. The
        ' message order is checked exactly.
        Assert.Equal({"Campo Obrigatório Não Preenchido.", "Registro Salvo Com Sucesso."}, Caixas.Textos)
        Assert.Equal(6.1234, CDbl(Dados.Consultar("emp01.mdb", "select valor from Moedas where código=2 and descrição='EURO'")))
        Assert.Equal(2, Linhas(lista))
    End Sub

    <Fact>
    Public Sub AlteraOValor()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       Assert.Equal("5,25", f.txtvalor.Text)
                       f.txtvalor.Text = "5,31"
                       f.btAtualizar.PerformClick()
                   End Sub)
        lista.btAlterar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal(5.31, CDbl(Dados.Consultar("emp01.mdb", "select valor from Moedas where código=1 and descrição='DÓLAR'")))
        ' The refreshed grid must show the new value as well as the table.
        Assert.Equal(5.31, CDbl(lista.DataGridView1.Rows(0).Cells("valor").Value))
    End Sub

    <Fact>
    Public Sub ExcluiMoeda()
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from Moedas")))
        Assert.Equal(0, Linhas(lista))
    End Sub

    <Fact>
    Public Sub MoedaDeProdutoNãoSeExclui()
        ' The product's moeda of 1 refers to DÓLAR, so the delete is refused.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, moeda) values ('P1', 'PARAFUSO', 1)")
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains("Esta Moeda Possui Dados Cadastrados em Produtos, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from Moedas")))
    End Sub

    ' Mono's preview draws only for an installed printer: the test prints the previewed document's first page itself.
    <Fact>
    Public Sub ImprimeComONomeDaEmpresa()
        Dim lista = Abrir()
        Dim página As Printing.PrintPageEventArgs = Nothing
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 Dim documento = DirectCast(f, PrintPreviewDialog).Document
                                 ' The page is letter size in hundredths of an inch, with one-inch
                                 ' margins on every side.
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
        ' One page is drawn, and the page counter is expected to end at 2.
        Assert.Equal(2, Partes.Membro(lista, "paginaAtual"))
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Partes.Membro(lista, "NomeEmpresa"))
    End Sub
End Class
