' Drives the Linha list and its CadLinha dialog against a fresh emp01.mdb seeded with one BRANCA
' line, after the company code has been written to the registry. Abrir prepares data and settings
' and shows the list. Dialogo installs the handler that types a description into CadLinha and
' presses one of its buttons. Each test then clicks the matching list button and checks the table,
' the grid and Caixas.Textos. Module-level fields such as CodEmpresa and EmpresaRPT are read
' through Modulo.
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class LinhaTests
    Implements IDisposable

    ''' <summary>
    ''' The module type is looked up by name in the assembly of Linha.Linha, so that Partes.Membro
    ''' can read its fields.
    ''' </summary>
    Private Shared ReadOnly Modulo As Type = GetType(Linha.Linha).Assembly.GetType("Linha.LinhaModulo")

    ' The dialog closes and stays in My.Forms, owned by its list: it goes when the test ends.
    Public Sub Dispose() Implements IDisposable.Dispose
        Partes.Formulário(Of Linha.CadLinha)().Dispose()
    End Sub

    Private Function Abrir(Optional empresa As String = "1") As Form
        Dados.Criar()
        ' Writes the company code under the Garmevio registry key that the list reads when it
        ' opens. EmpresaDesconhecidaAbreAEmpresaPadrao passes 9 here to test the fallback.
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", empresa)
        Dados.Consultar("emp01.mdb", "insert into Linha (Linha_Descricao) values ('BRANCA')")
        Caixas.Responder()
        Dim lista = Partes.Formulário(Of Linha.Linha)()
        lista.Show()
        Caixas.Esperar()
        Return lista
    End Function

    Private Shared Function Grade(lista As Form) As DataGridView
        Return Partes.Controle(Of DataGridView)(lista, "DataGridView1")
    End Function

    ' Drives the CadLinha dialog: types the description and presses the button.
    Private Shared Sub Dialogo(texto As String, botão As String)
        Caixas.AoAbrir = Sub(f)
                             ' Any form other than CadLinha, such as a message box, is left to the
                             ' default handling.
                             If Not TypeOf f Is Linha.CadLinha Then Return
                             Partes.Controle(Of TextBox)(f, "txtCadLinha").Text = texto
                             Partes.Controle(Of Button)(f, botão).PerformClick()
                             ' The pressed button may already have closed and disposed the dialog,
                             ' and calling Close on a disposed form would throw, so Close is
                             ' guarded.
                             If Not f.IsDisposed Then f.Close()
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaDoRegistroELista()
        Dim lista = Abrir()
        Assert.Equal("1", Partes.Membro(Modulo, "CodEmpresa"))
        ' Rows.Count is compared directly, so this grid is expected to show no new-row
        ' placeholder.
        Assert.Equal(1, Grade(lista).Rows.Count)
        Assert.Equal("BRANCA", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        Try
            Dim lista = Abrir(empresa:="9")
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            ' The fallback message must appear without the generic not-found message appearing as
            ' well.
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Equal("BRANCA", Grade(lista).Rows(0).Cells(1).Value)
            lista.Close()
        Finally
            ' Restores company 1 even if an assertion fails, so that later tests in the collection
            ' do not open company 9.
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub IncluiLinha()
        Dim lista = Abrir()
        Dialogo("MARROM", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Linha where Linha_Descricao='MARROM'")))
        ' Each accepted insert adds one row to the grid: 1 seeded, then 2, then 3 after CINZA.
        Assert.Equal(2, Grade(lista).Rows.Count)
        Dialogo("CINZA", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(3, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub RecusaLinhaRepetida()
        Dim lista = Abrir()
        ' BRANCA duplicates the seeded description, so the save is refused and the table keeps its
        ' single row.
        Dialogo("BRANCA", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Contains("Linha Já Cadastrada.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Linha")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub AlteraLinha()
        Dim lista = Abrir()
        Dialogo("CINZA", "btAtualizar")
        Partes.Controle(Of Button)(lista, "btAlterar").PerformClick()
        Assert.Equal("CINZA", Dados.Consultar("emp01.mdb", "select Linha_Descricao from Linha"))
        Assert.Equal("CINZA", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub ExcluiSomenteLinhaSemProdutos()
        Dim lista = Abrir()
        ' The product's estoque_linha of 1 points at the seeded line, which blocks the first
        ' delete. Once products is emptied, the same click succeeds.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_linha) values ('1', 1)")
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Contains("Esta Linha Possui Dados Cadastrados em Produtos, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Linha")))

        Dados.Consultar("emp01.mdb", "delete from produtos")
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Linha")))
        Assert.Equal(0, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub ImprimeAListaComONomeDaEmpresa()
        ' Mono's preview needs an installed printer (without one its status dialog stays modal)
        Assert.NotEqual(0, Printing.PrinterSettings.InstalledPrinters.Count)
        Dim lista = Abrir()
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 ' closes the preview once it has drawn its pages
                                 Dim t As New Timer With {.Interval = 1500}
                                 AddHandler t.Tick, Sub()
                                                        ' The timer is stopped first so that it fires only
                                                        ' once. A WinForms Timer raises Tick on the UI
                                                        ' thread, where closing the form is allowed.
                                                        t.Stop()
                                                        f.Close()
                                                    End Sub
                                 t.Start()
                             ElseIf f IsNot lista Then
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        Partes.Controle(Of Button)(lista, "btImprimir").PerformClick()
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Partes.Membro(Modulo, "EmpresaRPT"))
        lista.Close()
    End Sub

End Class
