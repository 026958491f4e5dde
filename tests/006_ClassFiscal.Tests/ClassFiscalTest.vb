' Tests the fiscal classification list form against a database built afresh for each test, seeded
' with one NOTEBOOKS row in SyneZa. Each test opens the form, clicks its buttons, and then checks
' the grid, the texts collected in Caixas.Textos and the table itself. Dialogo puts a
' Caixas.AoAbrir hook around the CadClassFiscal editor, so it has to be set up before the button
' that opens the editor is clicked. The Serial collection stops these tests from running in
' parallel, because they share the database files and the global hook.
Imports Xunit
Imports ClassFiscal

<Collection("Serial")>
Public Class ClassFiscalTest

    Shared Sub New()
        ' A shared constructor runs once, before the first test, so the folder is adjusted before
        ' any Dados call.
        Dados.AjustarPasta()
    End Sub

    Private Function Abrir() As ClassFiscal.ClassFiscal
        Dados.Criar()
        ' The seeded rates 15 and 17.5 are the values that later show up in the grid and the
        ' editor as "15,00" and "17,50".
        Dados.Consultar("emp01.mdb", "insert into SyneZa (Codigo, Descricao, IPI, RJ, RO, RN) values ('84713012', 'NOTEBOOKS', 15, 20, 17.5, 18)")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of ClassFiscal.ClassFiscal)()
        f.Show()
        Return f
    End Function

    Private Sub Dialogo(acao As Action(Of CadClassFiscal))
        ' The hook sees every form that opens and acts only on the CadClassFiscal editor, so the
        ' list form and other windows pass through untouched.
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is CadClassFiscal Then
                                 acao(DirectCast(c, CadClassFiscal))
                                 ' If the editor is still open after the action, for example
                                 ' because a save was refused, btSair closes it so the click that
                                 ' opened it can return to the test.
                                 If c.Visible Then DirectCast(c, CadClassFiscal).btSair.PerformClick()
                             End If
                         End Sub
    End Sub

    ''' <summary>
    ''' The filter is joined into the SQL as is, so callers write SQL literals with a dot decimal
    ''' (12.5), not the UI's comma; the default "1=1" counts every row.
    ''' </summary>
    Private Function Contar(Optional filtro As String = "1=1") As Long
        Return CLng(Dados.Consultar("emp01.mdb", "select count(*) from SyneZa where " & filtro))
    End Function

    <Fact>
    Public Sub ListaComAsAliquotasFormatadas()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Equal("NOTEBOOKS", f.DataGridView1.Rows(0).Cells(1).Value)
        ' IPI 15 is shown with two decimals and a comma separator, which is why the expected text
        ' is "15,00".
        Assert.Equal("15,00", f.DataGridView1.Rows(0).Cells(2).Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub IncluiUmaClassificação()
        Dim f = Abrir()
        Dialogo(Sub(c)
                    c.txtCodigo.Text = "85171231"
                    c.txtDesc.Text = "TELEFONES"
                    c.txtIPI.Text = "12,5"
                    c.txtSP.Text = "18"
                    c.btSalvar.PerformClick()
                End Sub)
        f.btIncluir.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        ' "12,5" typed in the editor is stored as 12.5, and RJ, which is left blank, is stored as
        ' 0.
        Assert.Equal(1L, Contar("Codigo='85171231' and Descricao='TELEFONES' and IPI=12.5 and SP=18 and RJ=0"))
        ' Two rows: the seeded one plus the new one, which shows that the grid is reloaded after
        ' the save.
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraSemTrocarAsAliquotasDeRNeRO()
        Dim f = Abrir()
        Dim ro As String = "", rn As String = ""
        Dialogo(Sub(c)
                    ' RO and RN are read before anything is changed, to show that the editor
                    ' opened filled from the selected row.
                    ro = c.txtRO.Text : rn = c.txtRN.Text
                    c.txtDesc.Text = "NOTEBOOKS E TABLETS"
                    c.btAtualizar.PerformClick()
                End Sub)
        f.btAlterar.PerformClick()
        Assert.Equal(("17,50", "18,00"), (ro, rn))
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        ' Only the description changes; IPI, RO, RN and RJ keep their seeded values through the
        ' update.
        Assert.Equal(1L, Contar("Descricao='NOTEBOOKS E TABLETS' and IPI=15 and RO=17.5 and RN=18 and RJ=20"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RecusaCódigoEDescriçãoRepetidos()
        Dim f = Abrir()
        Dialogo(Sub(c)
                    c.txtCodigo.Text = "84713012"
                    c.txtDesc.Text = "OUTRA"
                    ' The first save clashes on the existing code and the second on the existing
                    ' description; Assert.Equal on the array requires exactly these two texts, in
                    ' this order.
                    c.btSalvar.PerformClick()
                    c.txtCodigo.Text = "11111111"
                    c.txtDesc.Text = "NOTEBOOKS"
                    c.btSalvar.PerformClick()
                End Sub)
        f.btIncluir.PerformClick()
        Assert.Equal({"Código Já Cadastrado.", "Classificação Fiscal Já Cadastrada."}, Caixas.Textos)
        Assert.Equal(1L, Contar())
        f.Close()
    End Sub

    <Fact>
    Public Sub ExcluiSóSemProduto()
        Dim f = Abrir()
        ' A product whose estoque_syneza refers to the seeded code blocks deletion; once Produtos
        ' is emptied, the same click deletes the row.
        Dados.Consultar("emp01.mdb", "insert into Produtos (estoque_syneza) values ('84713012')")
        f.btExcluir.PerformClick()
        Assert.Contains("Esta Classificação Fiscal Possui Dados Cadastrados em Catalogo de Produtos, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1L, Contar())
        Dados.Consultar("emp01.mdb", "delete from Produtos")
        f.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, Contar())
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeComONomeDaEmpresa()
        Dim f = Abrir()
        Dim previa As Boolean = False
        ' The preview is held for 500 ms before it is closed, and every other form except the list
        ' is given DialogResult.OK so the print path goes on to the preview.
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is PrintPreviewDialog Then
                                 Caixas.Esperar(500)
                                 previa = True
                                 c.Close()
                             ElseIf c IsNot f Then
                                 c.DialogResult = DialogResult.OK
                             End If
                         End Sub
        f.btImrimir.PerformClick()
        Assert.True(previa)
        ' RelatorioTitulo, EmpresaRPT and CodigoClassFiscal are reached unqualified through
        ' Imports ClassFiscal, and they hold what the print step set up.
        Assert.Equal("Lista de Classificações Fiscais", RelatorioTitulo)
        Assert.Equal(Dados.Consultar("empresa.mdb", "select Empresa from empresa where código='1'"), EmpresaRPT)
        Assert.Equal("84713012", CodigoClassFiscal)
        f.Close()
    End Sub
End Class
