' Exercises the catalogue's site price and its size grid. Events are raised on the controls
' themselves through reflection, so the form's own wired handlers run. ProdutoComSite seeds a
' product with cost, cash, table and site prices and opens it by code. The tests then press the
' Grade tab's site-price button, edit one size through the GradeAlterar form, or press Enter in
' the margin and price boxes, checking the stored rows and the displayed text together.
Imports System.Reflection
Imports TestSupport
Imports Xunit
Imports Produtos

' The catalogue's site price and sizes: each event raised on its control, as the form wires it.
Partial Public Class ProdutosTests

    Private Shared Sub Evento(c As Control, metodo As String, args As EventArgs)
        ' The OnXxx methods of a control are protected, so the lookup needs NonPublic instance
        ' binding. Calling one raises the event to every handler the form attached, with args as
        ' its only parameter.
        c.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {args})
    End Sub

    Private Shared Function ProdutoComSite() As CatalogoProdutos
        Produto("00001", "CAMISETA")
        ' The update has no where clause, so every product row present at this point gets these
        ' prices, not only 00001.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_customédio=10, estoque_avista=12, estoque_tabela=13, PreçoSite=15")
        ' Opens the product by typing "1" and Enter in the code box, which loads 00001.
        Return Abrir("1")
    End Function

    ' "Preço Site" on the Grade tab: every size of the product takes the site price; another product's sizes keep theirs.
    <Fact>
    Public Sub PrecoSiteNosTamanhos()
        Produto("00002", "BERMUDA")
        ' Each entry supplies código, id and Variação. The statement adds qte 1 and preço 9,
        ' giving two sizes of 00001 and one of 00002.
        For Each tamanho In {"'00001', 1, 'P'", "'00001', 2, 'M'", "'00002', 1, 'P'"}
            Dados.Consultar("emp01.mdb", "insert into grade (código, id, Variação, qte, preço) values (" & tamanho & ", 1, 9)")
        Next
        Dim f = ProdutoComSite()
        Dim abas = CType(Campo(f, "TabControl1"), TabControl)
        ' The Grade tab is selected first, as a user would do before pressing Button7.
        abas.SelectedTab = abas.TabPages("Grade")
        CType(Campo(f, "Button7"), Button).PerformClick()
        ' Both sizes of 00001 now carry 15, its PreçoSite.
        Assert.Equal(2L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from grade where código='00001' and preço=15")))
        ' 00002's size keeps 9 even though the unfiltered update also gave product 00002 a
        ' PreçoSite of 15, so only the shown product's sizes change.
        Assert.Equal(9.0, CDbl(Dados.Consultar("emp01.mdb", "select preço from grade where código='00002'")))
        ' The grid is reloaded after the change, so its second row shows the new price.
        Assert.Equal(15.0, CDbl(CType(Campo(f, "DataGridViewGrade"), DataGridView).Rows(1).Cells("preço").Value))
        ' The cash price of 12 is shown with two decimals and a decimal comma.
        Assert.Equal("12,00", Campo(f, "txtAVista").Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub PrecoDeUmTamanhoPelaGrade()
        Produto("00001", "CAMISETA")
        Dados.Consultar("emp01.mdb", "insert into grade (código, id, referência, descrição, Variação, qte, preço) values ('00001', 1, 'C1', 'CAMISETA P', 'P', 1, 9)")
        Dados.Consultar("emp01.mdb", "insert into grade (código, id, referência, descrição, Variação, qte, preço) values ('00001', 2, 'C2', 'CAMISETA M', 'M', 1, 9)")
        Dim f = Abrir("1")
        Dim abas = CType(Campo(f, "TabControl1"), TabControl)
        abas.SelectedTab = abas.TabPages("Grade")
        ' Setting SelectedTab does not raise Click, so the handler that loads the tab's grid is
        ' called directly.
        Chamar(f, "tabcontrol1_click", abas, EventArgs.Empty)
        Dim grade = CType(Campo(f, "DataGridViewGrade"), DataGridView)
        grade.Rows(1).Selected = True
        ' The double click at column 2 of row 1 goes through the grid's own CellDoubleClick
        ' handlers, with row 1 already selected.
        Evento(grade, "OnCellDoubleClick", New DataGridViewCellEventArgs(2, 1))
        ' Tela returns the program's default GradeAlterar instance, which is the one the double
        ' click showed.
        Dim g = Tela("GradeAlterar")
        Assert.True(g.Visible)
        ' The form took id 2, that of the second size.
        Assert.Equal("2", Campo(g, "id").Text)
        ' The decimal comma is typed as a user would, and the stored price becomes 11.5.
        Campo(g, "Valor").Text = "11,5"
        CType(Campo(g, "Button1"), Button).PerformClick()
        Assert.Equal(11.5, CDbl(Dados.Consultar("emp01.mdb", "select preço from grade where código='00001' and id=2")))
        ' The other size of the same product keeps its 9.
        Assert.Equal(9.0, CDbl(Dados.Consultar("emp01.mdb", "select preço from grade where código='00001' and id=1")))
        Assert.Equal(11.5, CDbl(grade.Rows(1).Cells("preço").Value))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub MargemEPrecoSiteNoEnter()
        ' The test turns on price recalculation before the form is opened.
        Ini("RecalcularPrecos=S")
        Dim f = ProdutoComSite()
        Campo(f, "txtMargemPreçoSite").Text = "50"
        ' ChrW(13) is Enter. Raising KeyPress through OnKeyPress runs the margin box's handler.
        Evento(Campo(f, "txtMargemPreçoSite"), "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        ' A margin of 50 on the average cost of 10 gives 10 × 1.5 = 15, shown as 15,00.
        Assert.Equal("15,00", Campo(f, "txtPreçoSite").Text)
        Campo(f, "txtPreçoSite").Text = "20"
        Evento(Campo(f, "txtPreçoSite"), "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        ' A price of 20 on a cost of 10 gives a margin of (20 - 10) / 10 × 100 = 100, and the
        ' price box is reformatted as 20,00.
        Assert.Equal("100,00", Campo(f, "txtMargemPreçoSite").Text)
        Assert.Equal("20,00", Campo(f, "txtPreçoSite").Text)
        f.Dispose()
    End Sub
End Class
