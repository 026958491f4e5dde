' Covers the product report form. Each test seeds two product lines, one location and two
' products, sets the filter checkboxes and the report type, and confirms. It then reads the first
' page of the fixed produtos.pdf. A filter is enabled by checking its box and calling the private
' checkLinha_Click handler by reflection. That handler enables the list, and when the box is
' unchecked it also clears the selection.
Imports System.IO
Imports Xunit
Imports relatorioProdutos

<Collection("Serial")>
Public Class RelatorioProdutosTest

    Shared Sub New()
        ' Runs before the Pdf field initializer, so the path is built from the adjusted folder.
        Dados.AjustarPasta()
    End Sub

    Private ReadOnly Pdf As String = Dados.Pasta & "produtos.pdf"

    Private Function Abrir() As relatorioProdutos.relatorioProdutos
        Dados.Criar()
        ' The fixed output file and the log of opened files are removed, so Texto sees only what
        ' this run produced.
        File.Delete(Pdf)
        File.Delete(Dados.Pasta & "visualizador.log")
        ' The lines get codes 1 and 2 in insert order, FERRAGENS then ELETRICA, matching the
        ' estoque_linha values of P1 and P2.
        Dados.Consultar("emp01.mdb", "insert into linha (linha_descricao) values ('FERRAGENS'), ('ELETRICA')")
        Dados.Consultar("emp01.mdb", "insert into localização (descrição) values ('PRATELEIRA A')")
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_linha, estoque_local, estoque_tabela) values " &
                        "('P1', 'PARAFUSO SEXTAVADO', 1, 1, 2.5), ('P2', 'FIO PARALELO', 2, 1, 3)")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of relatorioProdutos.relatorioProdutos)()
        f.Show()
        Return f
    End Function

    ''' <summary>The text drawn on the first page of the report, which was opened.</summary>
    Private Function Texto() As String
        ' Exactly one file must have been opened, and it must be the report.
        Assert.EndsWith("/produtos.pdf", Dados.Abertos().Single())
        Dim leitor As New iTextSharp.text.pdf.PdfReader(Pdf)
        ' Decoded with code page 1252 so the single-byte text operands read back as the
        ' parenthesized literals asserted on.
        Texto = Text.Encoding.GetEncoding(1252).GetString(leitor.GetPageContent(1))
        leitor.Close()
    End Function

    Private Sub FiltrarLinha(f As relatorioProdutos.relatorioProdutos, linha As String)
        f.checkLinha.Checked = True
        ' Click is invoked directly because setting Checked from code raises CheckedChanged, not
        ' Click.
        Partes.Chamar(f, "checkLinha_Click")
        f.cbxLinha.Text = linha
    End Sub

    <Fact>
    Public Sub AbreComAsListasDaEmpresa()
        Dim f = Abrir()
        Assert.Equal({"ELETRICA", "FERRAGENS"}, f.cbxLinha.Items.Cast(Of Object).Select(Function(i) CStr(i)))
        ' The company name loaded by the form must equal the one stored in empresa.mdb.
        Assert.Equal(Dados.Consultar("empresa.mdb", "select Empresa from empresa"), Model.Empresa.Empresa)
        f.Close()
    End Sub

    <Fact>
    Public Sub MarcarUmFiltroHabilitaSuaLista()
        Dim f = Abrir()
        FiltrarLinha(f, "FERRAGENS")
        Assert.True(f.cbxLinha.Enabled)
        f.checkLinha.Checked = False
        Partes.Chamar(f, "checkLinha_Click")
        Assert.False(f.cbxLinha.Enabled)
        ' Unchecking clears the selection to −1 as well as disabling the list.
        Assert.Equal(-1, f.cbxLinha.SelectedIndex)
        f.Close()
    End Sub

    <Fact>
    Public Sub RelatórioCompletoDaLinha()
        Dim f = Abrir()
        FiltrarLinha(f, "FERRAGENS")
        f.rdbCompleto.Checked = True
        f.cmdConfirma.PerformClick()
        Assert.Contains("Operação Concluída.", Caixas.Textos)
        ' The predicate overload fails on any message that begins with the not-found text,
        ' whatever follows it.
        Assert.DoesNotContain(Caixas.Textos, Function(m) m.StartsWith("Produto não Encontrado"))
        Dim t = Texto()
        Assert.Contains("(PARAFUSO SEXTAVADO)", t)
        Assert.DoesNotContain("(FIO PARALELO)", t)
        ' The location is absent because CheckUtilizarLocal stays unchecked here; the next test
        ' sets it.
        Assert.DoesNotContain("(PRATELEIRA A)", t)
        f.Close()
    End Sub

    <Fact>
    Public Sub RelatórioCompletoComLocalEDescrição()
        Dim f = Abrir()
        f.checkDescricao.Checked = True
        f.txtDescricao.Text = "FIO"
        f.CheckUtilizarLocal.Checked = True
        f.rdbCompleto.Checked = True
        f.cmdConfirma.PerformClick()
        Assert.DoesNotContain(Caixas.Textos, Function(m) m.StartsWith("Produto não Encontrado"))
        Dim t = Texto()
        Assert.Contains("(FIO PARALELO)", t)
        Assert.Contains("(PRATELEIRA A)", t)
        Assert.DoesNotContain("(PARAFUSO SEXTAVADO)", t)
        f.Close()
    End Sub

    <Fact>
    Public Sub RelatórioSimples()
        Dim f = Abrir()
        f.rdbSimples.Checked = True
        f.rdoDescricao.Checked = True
        f.cmdConfirma.PerformClick()
        Assert.Contains("Operação Concluída.", Caixas.Textos)
        Dim t = Texto()
        ' rdoDescricao orders by description, so FIO PARALELO must come first; IndexOf > 0 also
        ' requires it to be present at all.
        Assert.True(t.IndexOf("(FIO PARALELO)") > 0 AndAlso t.IndexOf("(FIO PARALELO)") < t.IndexOf("(PARAFUSO SEXTAVADO)"))
        f.Close()
    End Sub

    <Fact>
    Public Sub SairFechaOFormulário()
        Dim f = Abrir()
        ' No Close follows, since the asserts only require that Sair leaves the form not visible.
        f.cmdSair.PerformClick()
        Assert.False(f.Visible)
    End Sub
End Class
