' Drives the Setor list screen and its CadSetor dialog by clicking buttons, and checks both the
' grid and the Setor table after each action. Abrir rebuilds the databases, stores the company
' code in the registry, seeds the single sector BAZAR and shows the list, so every test starts
' with one row. Dialogo has to be called before the click that opens the dialog, because it only
' installs the Caixas.AoAbrir handler that fills and submits the dialog. Module state such as
' CodEmpresa and EmpresaRPT is read by name through Modulo.
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class SetorTests
    Implements IDisposable

    Private Shared ReadOnly Modulo As Type = GetType(Setor.Setor).Assembly.GetType("Setor.SetorModulo")

    ' The dialog closes and stays in My.Forms, owned by its list: it goes when the test ends.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the default instance means the next test gets a new dialog instead of the
        ' closed one.
        Partes.Formulário(Of Setor.CadSetor)().Dispose()
    End Sub

    Private Function Abrir(Optional empresa As String = "1") As Form
        Dados.Criar()
        ' The registry value outlasts the test, so tests that change it put "1" back.
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", empresa)
        Dados.Consultar("emp01.mdb", "insert into Setor (Setor_Descricao) values ('BAZAR')")
        Caixas.Responder()
        Dim lista = Partes.Formulário(Of Setor.Setor)()
        lista.Show()
        Caixas.Esperar()
        Return lista
    End Function

    Private Shared Function Grade(lista As Form) As DataGridView
        Return Partes.Controle(Of DataGridView)(lista, "DataGridView1")
    End Function

    ' Drives the CadSetor dialog: types the description and presses the button.
    Private Shared Sub Dialogo(texto As String, botão As String)
        ' Runs for every form that opens; any form other than CadSetor, the list included, is left
        ' alone.
        Caixas.AoAbrir = Sub(f)
                             If Not TypeOf f Is Setor.CadSetor Then Return
                             Partes.Controle(Of TextBox)(f, "txtCadSetor").Text = texto
                             Partes.Controle(Of Button)(f, botão).PerformClick()
                             ' Closes the dialog if the button left it open.
                             If Not f.IsDisposed Then f.Close()
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaDoRegistroELista()
        Dim lista = Abrir()
        Assert.Equal("1", Partes.Membro(Modulo, "CodEmpresa"))
        ' Only the seeded BAZAR row is there.
        Assert.Equal(1, Grade(lista).Rows.Count)
        ' Column 1 holds the description.
        Assert.Equal("BAZAR", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        Try
            Dim lista = Abrir(empresa:="9")
            ' For unknown company 9 the fallback message appears, not the plain not-found one, and
            ' the list still loads company 1's data.
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Equal("BAZAR", Grade(lista).Rows(0).Cells(1).Value)
            lista.Close()
        Finally
            ' Reset in Finally so that a failed assert does not leave company 9 for the tests that
            ' follow.
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub IncluiSetor()
        Dim lista = Abrir()
        Dialogo("LIMPEZA", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        ' The new sector is in the table and in the reloaded grid: 1 seeded row plus 1.
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Setor where Setor_Descricao='LIMPEZA'")))
        Assert.Equal(2, Grade(lista).Rows.Count)
        Dialogo("PAPELARIA", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        ' A second insert gives 3 rows, so the grid is reloaded after each save.
        Assert.Equal(3, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub RecusaSetorRepetido()
        Dim lista = Abrir()
        ' Same description as the seeded sector: the warning appears and the table keeps its
        ' single row.
        Dialogo("BAZAR", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Contains("Setor Já Cadastrado.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Setor")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub AlteraSetor()
        Dim lista = Abrir()
        Dialogo("PAPELARIA", "btAtualizar")
        ' btAlterar renames the only row in place and does not add one.
        Partes.Controle(Of Button)(lista, "btAlterar").PerformClick()
        Assert.Equal("PAPELARIA", Dados.Consultar("emp01.mdb", "select Setor_Descricao from Setor"))
        Assert.Equal("PAPELARIA", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub ExcluiSomenteSetorSemProdutos()
        Dim lista = Abrir()
        ' A product in sector 1, the only one seeded, blocks the delete. Once the product is gone,
        ' the same click deletes the sector and empties the grid.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_setor) values ('1', 1)")
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Contains("Esta Setor Possui Dados Cadastrados em Produtos, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Setor")))

        Dados.Consultar("emp01.mdb", "delete from produtos")
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Setor")))
        Assert.Equal(0, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub ImprimeAListaComONomeDaEmpresa()
        ' Mono's preview needs an installed printer (without one its status dialog stays modal)
        Assert.NotEqual(0, Printing.PrinterSettings.InstalledPrinters.Count)
        Dim lista = Abrir()
        Caixas.AoAbrir = Sub(f)
                             ' The preview is closed 1.5 s after it opens. Every other form except
                             ' the list gets DialogResult OK so that printing goes on.
                             If TypeOf f Is PrintPreviewDialog Then
                                 ' closes the preview once it has drawn its pages
                                 Dim t As New Timer With {.Interval = 1500}
                                 AddHandler t.Tick, Sub()
                                                        t.Stop()
                                                        f.Close()
                                                    End Sub
                                 t.Start()
                             ElseIf f IsNot lista Then
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        Partes.Controle(Of Button)(lista, "btImrimir").PerformClick()
        ' EmpresaRPT has to hold the company's name as read for the report.
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Partes.Membro(Modulo, "EmpresaRPT"))
        lista.Close()
    End Sub

End Class
