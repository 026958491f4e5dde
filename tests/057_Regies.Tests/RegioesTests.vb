' Drives the region list form end to end. Each test rebuilds the data, seeds one region, opens the
' list with message boxes answered automatically, clicks its buttons, and checks both the database
' table and the grid. Dialogs raised by those clicks are handled through the single Caixas.AoAbrir
' hook. Dialogo sets that hook to fill and confirm the region dialog, and the print tests set it
' to close the preview. Module fields are read by reflection through Modulo. Those fields, the
' database and Application.OpenForms are shared by every test, so the tests run serially.
Imports TestSupport
Imports Xunit

''' <summary>
''' Tests in the Serial collection run one at a time, which these need because each one recreates
''' the same database and reads shared module fields.
''' </summary>
<Collection("Serial")>
Public Class RegioesTests

    ''' <summary>
    ''' Resolved by name from the assembly that holds Regioes, so that CodEmpresa, EmpresaRPT and
    ''' paginaAtual can be read by reflection; a misspelled name gives Nothing, and every
    ''' Partes.Membro read on it fails.
    ''' </summary>
    Private Shared ReadOnly Modulo As Type = GetType(Regiões.Regioes).Assembly.GetType("Regiões.RegioesModulo")

    Private Function Abrir() As Form
        ' The data is recreated and seeded before the form opens so its grid loads exactly one
        ' region, NORTE, which the delete test refers to as region 1.
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into Regiao (Descricao) values ('NORTE')")
        ' Automatic answers are armed before Show so that any message box raised while loading
        ' cannot block the test.
        Caixas.Responder()
        ' Mono leaves the list disabled (so Close does not dispose it) after a dialog disposed itself in ShowDialog
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Dim lista = Partes.Formulário(Of Regiões.Regioes)()
        lista.Show()
        Caixas.Esperar()
        Return lista
    End Function

    ''' <summary>
    ''' The grid is looked up by control name on every call, so renaming DataGridView1 breaks every
    ''' test here.
    ''' </summary>
    Private Shared Function Grade(lista As Form) As DataGridView
        Return Partes.Controle(Of DataGridView)(lista, "DataGridView1")
    End Function

    ' Drives the CadRegioes dialog: types the description and presses the button.
    Private Shared Sub Dialogo(texto As String, botão As String)
        ' Assignment replaces any earlier handler. Forms other than CadRegioes are ignored. The
        ' dialog is closed only if the pressed button did not already dispose it.
        Caixas.AoAbrir = Sub(f)
                             If Not TypeOf f Is Regiões.CadRegioes Then Return
                             Partes.Controle(Of TextBox)(f, "txtCadRegiao").Text = texto
                             Partes.Controle(Of Button)(f, botão).PerformClick()
                             If Not f.IsDisposed Then f.Close()
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaDoRegistroELista()
        Dim lista = Abrir()
        ' CodEmpresa is read back as the string "1", and the seeded description shows in the
        ' grid's second column.
        Assert.Equal("1", Partes.Membro(Modulo, "CodEmpresa"))
        Assert.Equal(1, Grade(lista).Rows.Count)
        Assert.Equal("NORTE", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub IncluiRegiao()
        Dim lista = Abrir()
        ' The hook is set before the click because the dialog opens modally inside btIncluir's
        ' handler, where the test cannot reach it afterwards.
        Dialogo("SUL", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Regiao where Descricao='SUL'")))
        ' The row count going from 1 to 2 shows the grid is reloaded once the dialog closes.
        Assert.Equal(2, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub RecusaRegiaoRepetida()
        Dim lista = Abrir()
        ' Repeating the seeded NORTE must raise the duplicate message and leave the table at its
        ' one row.
        Dialogo("NORTE", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Contains("Região Já Cadastrada.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Regiao")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub AlteraRegiao()
        Dim lista = Abrir()
        ' Editing confirms with btAtualizar instead of btSalvar; with one row in the table, the
        ' plain select returns the edited description.
        Dialogo("NORDESTE", "btAtualizar")
        Partes.Controle(Of Button)(lista, "btAlterar").PerformClick()
        Assert.Equal("NORDESTE", Dados.Consultar("emp01.mdb", "select Descricao from Regiao"))
        Assert.Equal("NORDESTE", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub ExcluiSomenteRegiaoSemClientes()
        Dim lista = Abrir()
        ' A client pointing at region 1 must block the delete. Removing the client then lets the
        ' same button delete the region, so the check reads current data on every click.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, regiao) values (1, 1)")
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Contains("Esta Regiao Possui Dados Cadastrados em Clientes, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Regiao")))

        Dados.Consultar("emp01.mdb", "delete from clientes")
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Regiao")))
        Assert.Equal(0, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub ImprimeAListaComONomeDaEmpresa()
        ' Mono's preview needs an installed printer (without one its status dialog stays modal)
        Assert.NotEqual(0, Printing.PrinterSettings.InstalledPrinters.Count)
        Dim lista = Abrir()
        ' Every opening form reaches the handler. The preview is closed on a timer rather than at
        ' once, and any other form except the list itself is accepted with OK.
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 ' closes the preview once it has drawn its pages
                                 Dim t As New Timer With {.Interval = 1500}
                                 ' Stopping first keeps the tick from firing again while the
                                 ' preview closes.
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
        ' EmpresaRPT is filled during printing, so it is read only after the click has returned.
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Partes.Membro(Modulo, "EmpresaRPT"))
        lista.Close()
    End Sub

    <Fact>
    Public Sub ImprimePaginaCheiaSemPaginaEmBranco()
        Assert.NotEqual(0, Printing.PrinterSettings.InstalledPrinters.Count)
        Dim lista = Abrir()
        ' As many regions as one page holds, measured as pdRelatorios_PrintPage measures it
        Dim linhas As Integer
        ' The probe prints through a PreviewPrintController, so nothing reaches the printer, and
        ' its MarginBounds come from the same default page settings.
        Dim medida As New Printing.PrintDocument With {.PrintController = New Printing.PreviewPrintController}
        ' For example, a margin height of 900 with an Arial 9 line height of 14.5 gives 900 / 14.5
        ' − 9 ≈ 53.07, which CInt rounds to 53 lines.
        AddHandler medida.PrintPage, Sub(s, e) linhas = CInt(e.MarginBounds.Height / New Font("Arial", 9).GetHeight(e.Graphics) - 9.0F)
        medida.Print()
        ' Range(2, linhas − 1) adds regions 2 through linhas to the seeded one, so the table holds
        ' exactly linhas rows; with 53 that is 52 rows in one insert.
        Dados.Consultar("emp01.mdb", "insert into Regiao (Descricao) values " & String.Join(", ", Enumerable.Range(2, linhas - 1).Select(Function(i) "('REGIAO " & i & "')")))
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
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
        ' A page filled to exactly its capacity must finish printing without requesting another
        ' page, which would leave paginaAtual at 3.
        Partes.Controle(Of Button)(lista, "btImrimir").PerformClick()
        ' One page drawn: the next page number is 2
        Assert.Equal(2, Partes.Membro(Modulo, "paginaAtual"))
        lista.Close()
    End Sub

End Class
