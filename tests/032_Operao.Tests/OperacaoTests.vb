' Tests the Operação list and its CadOperação dialog against a fresh emp01.mdb seeded with
' operation 1, VENDA, with Estoque S. It follows the same per-test cycle as the other suites: the
' constructor rebuilds the data, Dispose closes every form, and NoCadastro installs the dialog
' handler before a list button is clicked. Assertions check the stored Estoque flag, the exact
' sequence of messages, and the grid. Printing is checked by running the preview document's
' handlers on a bitmap page.
Imports TestSupport
Imports Xunit
Imports Operação

<Collection("Serial")>
Public Class OperacaoTests
    Implements IDisposable

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        ' Estoque holds a one-letter flag. The seed uses S, and the tests later store E.
        Dados.Consultar("emp01.mdb", "insert into Operação (CódigoOperação, DescrOperação, Estoque) values (1, 'VENDA', 'S')")
        Caixas.Responder()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Partes.Formulário(Of CadOperação)().Dispose()
        ' ToList takes a copy, so that disposing forms does not change the collection being looped
        ' over.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ' The list as the program starts it (My.Forms.Operação, the instance CadOperação refreshes).
    Private Shared Function Abrir() As Global.Operação.Operação
        Dim lista = Partes.Formulário(Of Global.Operação.Operação)()
        lista.Show()
        Return lista
    End Function

    Private Shared Function Linhas(lista As Global.Operação.Operação) As Integer
        Return lista.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Sub NoCadastro(ação As Action(Of CadOperação))
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is CadOperação Then ação(DirectCast(f, CadOperação))
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaEListaAsOperações()
        Dim lista = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Equal(1, Linhas(lista))
        Assert.Equal("VENDA", lista.DataGridView1.Rows(0).Cells("DescrOperação").Value)
    End Sub

    ' The code box shows the next code when a new operation follows an edit left with Sair.
    <Fact>
    Public Sub CadastraOperação()
        Dim lista = Abrir()
        Dim código As String = Nothing
        ' First the edit dialog is opened and left with Sair, which sets up the sequence that the
        ' existing comment describes.
        NoCadastro(Sub(f) f.btSair.PerformClick())
        lista.btAlterar.PerformClick()
        NoCadastro(Sub(f)
                       ' The code box is read before any click. With operation 1 stored, it is
                       ' expected to hold "2".
                       código = f.txtcodigo.Text
                       f.btSalvar.PerformClick()
                       f.txtdescricao.Text = "COMPRA"
                       f.txtestoque.Text = "E"
                       f.btSalvar.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        Assert.Equal("2", código)
        ' The messages must arrive in this order: the empty save is refused, then COMPRA is saved.
        Assert.Equal({"Campo Obrigatório Não Preenchido.", "Registro Salvo Com Sucesso."}, Caixas.Textos)
        Assert.Equal("E", Dados.Consultar("emp01.mdb", "select Estoque from Operação where CódigoOperação=2 and DescrOperação='COMPRA'"))
        Assert.Equal(2, Linhas(lista))
    End Sub

    <Fact>
    Public Sub AlteraOperação()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       ' The dialog is expected to load the row's Estoque flag S before it is
                       ' changed to E.
                       Assert.Equal("S", f.txtestoque.Text)
                       f.txtdescricao.Text = "DEVOLUÇÃO"
                       f.txtestoque.Text = "E"
                       f.btAtualizar.PerformClick()
                   End Sub)
        lista.btAlterar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal("E", Dados.Consultar("emp01.mdb", "select Estoque from Operação where CódigoOperação=1 and DescrOperação='DEVOLUÇÃO'"))
        Assert.Equal("DEVOLUÇÃO", lista.DataGridView1.Rows(0).Cells("DescrOperação").Value)
    End Sub

    <Fact>
    Public Sub ExcluiOperação()
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from Operação")))
        Assert.Equal(0, Linhas(lista))
    End Sub

    <Fact>
    Public Sub OperaçãoDePedidoNãoSeExclui()
        ' An order whose operação is 1 refers to VENDA, so the delete is refused and the operation
        ' stays.
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, operação) values (10, 1)")
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains("Esta Operação Possui Dados Cadastrados em produtos, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from Operação")))
    End Sub

    ' Mono's preview draws only for an installed printer: the test prints the previewed document's first page itself.
    <Fact>
    Public Sub ImprimeComONomeDaEmpresa()
        Dim lista = Abrir()
        Dim página As Printing.PrintPageEventArgs = Nothing
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 Dim documento = DirectCast(f, PrintPreviewDialog).Document
                                 ' This builds a letter page in hundredths of an inch, with
                                 ' one-inch margins on every side: 100+650=750 and 100+900=1000.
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
        ' After printing, the module field is expected to hold the description of the only
        ' operation, and the list's NomeEmpresa to hold the company name.
        Assert.Equal("VENDA", Module1.DescriçãoOperação)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Partes.Membro(lista, "NomeEmpresa"))
    End Sub
End Class
