' Tests the unit list (Unidades) and its CadUnidades dialog against a fresh emp01.mdb. The tests
' cover opening under the company code saved in the registry, adding, renaming and deleting units,
' and printing the list. Abrir prepares the data and shows the My.Forms instance. Dialogo or
' Imprimir must then set Caixas.AoAbrir before a list button is clicked, because the dialogs open
' during that click. Results are read back from the database, the grid, Caixas.Textos (the message
' box texts) and the module's shared globals through Partes.Membro. The registry, Caixas' shared
' fields and the My.Forms instances are shared state, which is why the class runs in the "Serial"
' collection.
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class UnidadesTests
    Implements IDisposable

    ''' <summary>
    ''' The module's shared globals (CodEmpresa, EmpresaRPT, paginaAtual) are read through this
    ''' Type, since Partes.Membro reads static members when given a Type.
    ''' </summary>
    Private Shared ReadOnly Modulo As Type = GetType(Unidades.Unidades).Assembly.GetType("Unidades.UnidadesModulo")

    ' The dialog closes and stays in My.Forms, owned by its list: it goes when the test ends.
    Public Sub Dispose() Implements IDisposable.Dispose
        Partes.Formulário(Of Unidades.CadUnidades)().Dispose()
    End Sub

    ''' <summary>
    ''' Order matters here: the data comes first, then the company code and the single unit 'UN'.
    ''' Caixas.Responder runs before Show, so boxes raised while the list loads are answered and
    ''' Textos holds only this test's texts. Esperar then pumps messages for 300 ms so Load finishes
    ''' before any assert.
    ''' </summary>
    Private Function Abrir(Optional empresa As String = "1") As Form
        Dados.Criar()
        ' The registry setting outlives the test, so every test writes it through Abrir, "1" by
        ' default.
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", empresa)
        Dados.Consultar("emp01.mdb", "insert into Unidade (Unidade_Descricao) values ('UN')")
        ' Responder also clears AoAbrir, so a dialog driver left by an earlier test never fires
        ' here.
        Caixas.Responder()
        Dim lista = Partes.Formulário(Of Unidades.Unidades)()
        lista.Show()
        Caixas.Esperar()
        Return lista
    End Function

    Private Shared Function Grade(lista As Form) As DataGridView
        Return Partes.Controle(Of DataGridView)(lista, "DataGridView1")
    End Function

    ' Drives the CadUnidades dialog: types the description and presses the button.
    Private Shared Sub Dialogo(texto As String, botão As String)
        ' AoAbrir runs for every newly visible form, including the list itself, hence the type
        ' check. The dialog is closed if the button left it open, so a failed save never leaves it
        ' waiting for input.
        Caixas.AoAbrir = Sub(f)
                             If Not TypeOf f Is Unidades.CadUnidades Then Return
                             Partes.Controle(Of TextBox)(f, "txtCadUnidades").Text = texto
                             Partes.Controle(Of Button)(f, botão).PerformClick()
                             If Not f.IsDisposed Then f.Close()
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaDoRegistroELista()
        Dim lista = Abrir()
        Assert.Equal("1", Partes.Membro(Modulo, "CodEmpresa"))
        ' Only the 'UN' inserted by Abrir exists, so the grid has one row, with the description in
        ' column 1.
        Assert.Equal(1, Grade(lista).Rows.Count)
        Assert.Equal("UN", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        ' Finally puts company "1" back in the registry even when an assert fails.
        Try
            Dim lista = Abrir(empresa:="9")
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            ' The fallback to company 1 must succeed without the second message, and the grid must
            ' still show the unit from emp01.mdb.
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Equal("UN", Grade(lista).Rows(0).Cells(1).Value)
            lista.Close()
        Finally
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub IncluiUnidade()
        Dim lista = Abrir()
        ' The dialog driver has to be in place before btIncluir is clicked, because the dialog
        ' opens inside that click.
        Dialogo("KG", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Unidade where Unidade_Descricao='KG'")))
        Assert.Equal(2, Grade(lista).Rows.Count)
        ' The same default dialog instance can be driven again because Caixas forgets a form once
        ' it closes. The grid then grows from 2 to 3 rows.
        Dialogo("PC", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(3, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub RecusaUnidadeRepetida()
        Dim lista = Abrir()
        Dialogo("UN", "btSalvar")
        ' 'UN' already exists, so the save is refused with a message and the table keeps its
        ' single row.
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Contains("Unidade Já Cadastrada.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Unidade")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub AlteraUnidade()
        Dim lista = Abrir()
        Dialogo("PC", "btAtualizar")
        Partes.Controle(Of Button)(lista, "btAlterar").PerformClick()
        ' With one row in the table, the unfiltered select returns the renamed description.
        Assert.Equal("PC", Dados.Consultar("emp01.mdb", "select Unidade_Descricao from Unidade"))
        Assert.Equal("PC", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub ExcluiSomenteUnidadeSemProdutos()
        Dim lista = Abrir()
        ' A product that uses 'UN' blocks the delete, so the message appears and the count stays
        ' 1.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_unidade) values ('1', 'UN')")
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Contains("Esta Unidade Possui Dados Cadastrados em Produtos, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Unidade")))

        Dados.Consultar("emp01.mdb", "delete from produtos")
        ' With the product gone the delete goes through. Any confirmation box gets Caixas' default
        ' answer (Yes or OK), since no answers are queued.
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Unidade")))
        Assert.Equal(0, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    ' Prints through btImprimir: answers OK in the print dialog, after escolher (the user's choice
    ' there), and gives back the document the preview showed.
    Private Shared Function Imprimir(lista As Form, Optional escolher As Action(Of PrintDialog) = Nothing) As Printing.PrintDocument
        Dim previsto As Printing.PrintDocument = Nothing
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 ' The document is taken before the preview closes, so callers can
                                 ' inspect its settings afterwards. The result stays Nothing if no
                                 ' preview opens.
                                 previsto = CType(f, PrintPreviewDialog).Document
                                 ' closes the preview once it has drawn its pages
                                 Dim t As New Timer With {.Interval = 1500}
                                 AddHandler t.Tick, Sub()
                                                        t.Stop()
                                                        f.Close()
                                                    End Sub
                                 t.Start()
                             ElseIf f IsNot lista Then
                                 If escolher IsNot Nothing Then escolher(CType(Partes.Membro(lista, "PrintDialog"), PrintDialog))
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        Partes.Controle(Of Button)(lista, "btImprimir").PerformClick()
        Return previsto
    End Function

    <Fact>
    Public Sub ImprimeAListaComONomeDaEmpresa()
        ' Mono's preview needs an installed printer (without one its status dialog stays modal)
        Assert.NotEqual(0, Printing.PrinterSettings.InstalledPrinters.Count)
        Dim lista = Abrir()
        Imprimir(lista)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Partes.Membro(Modulo, "EmpresaRPT"))
        lista.Close()
    End Sub

    <Fact>
    Public Sub ImprimePaginaCheiaSemPaginaEmBranco()
        Assert.NotEqual(0, Printing.PrinterSettings.InstalledPrinters.Count)
        Dim lista = Abrir()
        ' As many units as one page holds, measured as pdRelatorios_PrintPage measures it
        Dim linhas As Integer
        Dim medida As New Printing.PrintDocument With {.PrintController = New Printing.PreviewPrintController}
        ' For example, a MarginBounds.Height of 900 with a line height of 15 gives 60 − 9 = 51
        ' lines. CInt rounds the quotient to the nearest integer.
        AddHandler medida.PrintPage, Sub(s, e) linhas = CInt(e.MarginBounds.Height / New Font("Arial", 9).GetHeight(e.Graphics) - 9)
        medida.Print()
        ' Range(2, linhas − 1) adds UN2 through UN51 when linhas is 51. Together with 'UN', that
        ' makes exactly linhas units.
        Dados.Consultar("emp01.mdb", "insert into Unidade (Unidade_Descricao) values " & String.Join(", ", Enumerable.Range(2, linhas - 1).Select(Function(i) "('UN" & i & "')")))
        Imprimir(lista)
        ' One page drawn: the next page number is 2
        Assert.Equal(2, Partes.Membro(Modulo, "paginaAtual"))
        lista.Close()
    End Sub

    <Fact>
    Public Sub ImprimeComAEscolhaDoDialogo()
        Assert.NotEqual(0, Printing.PrinterSettings.InstalledPrinters.Count)
        Dim lista = Abrir()
        ' the user asks for two copies in the print dialog
        Dim previsto = Imprimir(lista, Sub(d) d.PrinterSettings.Copies = 2)
        ' The dialog's Copies value reaches the previewed document. Copies is a Short, hence 2S.
        Assert.Equal(2S, previsto.PrinterSettings.Copies)
        lista.Close()
    End Sub

End Class
