Imports TestSupport
Imports Xunit

''' <summary>
''' The xUnit Serial collection keeps these tests from running in parallel with other classes in
''' that collection, which share the same data files and form instances.
''' </summary>
<Collection("Serial")>
Public Class ProfissoesTest

    Private Function Abrir() As Profissões.Profissões
        ' The data is rebuilt and seeded before the form is shown, so the list loads exactly one
        ' row.
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into profissão (descrição) values ('PEDREIRO')")
        Caixas.Responder()
        Dim lista = Partes.Formulário(Of Profissões.Profissões)()
        lista.Show()
        Return lista
    End Function

    Private Function Grade(lista As Form) As DataGridView
        Return Partes.Controle(Of DataGridView)(lista, "DataGridView1")
    End Function

    <Fact>
    Public Sub AbreNaEmpresa1ELista()
        Dim lista = Abrir()
        ' The grid's new-row placeholder is left out of the count; otherwise a single record would
        ' count as 2.
        Assert.Equal(1, Grade(lista).Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal("PEDREIRO", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub IncluiAlteraEExclui()
        Dim lista = Abrir()
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is Profissões.CadProfissões Then
                                 Partes.Controle(Of TextBox)(f, "txtdescricao").Text = "ELETRICISTA"
                                 Partes.Controle(Of Button)(f, "btSalvar").PerformClick()
                             End If
                         End Sub
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        ' The count is 2: the seeded PEDREIRO plus the ELETRICISTA saved through the dialog.
        Assert.Equal(2L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from profissão")))
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)

        ' Alterar and Excluir act on the grid's current row. Row 0 is the seeded record, and the
        ' assertion that follows expects código 1 to change.
        Grade(lista).CurrentCell = Grade(lista).Rows(0).Cells(0)
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is Profissões.CadProfissões Then
                                 Partes.Controle(Of TextBox)(f, "txtdescricao").Text = "MESTRE DE OBRAS"
                                 Partes.Controle(Of Button)(f, "btAtualizar").PerformClick()
                             End If
                         End Sub
        Partes.Controle(Of Button)(lista, "btAlterar").PerformClick()
        Assert.Equal("MESTRE DE OBRAS", Dados.Consultar("emp01.mdb", "select descrição from profissão where código=1"))

        ' Row 0 is selected again before Excluir, and the delete is then expected to remove código
        ' 1, the row renamed just before.
        Grade(lista).CurrentCell = Grade(lista).Rows(0).Cells(0)
        Partes.Controle(Of Button)(lista, "btExcluir").PerformClick()
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from profissão where código=1")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub DescriçãoVaziaNãoGrava()
        Dim lista = Abrir()
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is Profissões.CadProfissões Then
                                 ' btSalvar is clicked with the description still empty. The
                                 ' handler then closes the dialog itself so that the btIncluir
                                 ' click can return.
                                 Partes.Controle(Of Button)(f, "btSalvar").PerformClick()
                                 f.Close()
                             End If
                         End Sub
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Contains("Campo Obrigatório Não Preenchido.", Caixas.Textos)
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from profissão")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub ImprimeALista()
        Dim lista = Abrir()
        Dim prévia As Boolean = False
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 ' Waits before closing so that the preview can draw its pages.
                                 ' The existing assertion on paginaAtual depends on that drawing
                                 ' having happened.
                                 Caixas.Esperar(1000)
                                 prévia = True
                                 f.Close()
                             ElseIf f IsNot lista Then
                                 ' Every other form besides the list, such as a print dialog, is
                                 ' answered with OK so that printing goes ahead.
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        Partes.Controle(Of Button)(lista, "Button1").PerformClick()
        Assert.True(prévia)
        ' PrintPage ran: the page counter went past the first page.
        Assert.True(CInt(Partes.Membro(lista, "paginaAtual")) >= 2)
        lista.Close()
    End Sub
End Class
