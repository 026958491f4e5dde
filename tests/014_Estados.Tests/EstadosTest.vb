' Tests the state list and its CadEstados editor: listing, inclusion, change, deletion, printing
' and the rules on duplicate codes and leftover fields. Abrir rebuilds emp01.mdb, saves the
' company code and seeds one carrier and the RJ state that uses it before opening the list. Each
' test closes the list itself, since the class has no Dispose. NoCadastro scripts the modal editor
' through Caixas.AoAbrir and clears the callback afterwards, and Valor reads results back from the
' database.
Imports Xunit
Imports CadEstados = Estados.CadEstados
Imports ListaEstados = Estados.Estados

<Collection("Serial")>
Public Class EstadosTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' The setting is saved before the list opens, so the unknown-company test can pass 9; the
    ''' seeded RJ state points at carrier 4 and has IEST 123.
    ''' </summary>
    Private Function Abrir(Optional empresa As String = "1") As ListaEstados
        Dados.Criar()
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", empresa)
        Dados.Consultar("emp01.mdb", "insert into Transportadora (Código, Empresa) values (4, 'EXPRESSO SUL')")
        Dados.Consultar("emp01.mdb", "insert into Estados (Sigla, Estado, ICMS, AliqInterna, FCP, SitTributária, Transporte, IEST) values ('RJ', 'RIO DE JANEIRO', 12, 20, 2, 'S', 4, '123')")
        Caixas.Responder()
        Dim lista = Partes.Formulário(Of ListaEstados)()
        lista.Show()
        Return lista
    End Function

    ''' <summary>Opens CadEstados through the button and runs the action on it (it is modal).</summary>
    Private Sub NoCadastro(botão As Button, ação As Action(Of CadEstados))
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is CadEstados Then ação(DirectCast(f, CadEstados))
                         End Sub
        botão.PerformClick()
        ' Cleared so that a later form opening is not handed to this action.
        Caixas.AoAbrir = Nothing
    End Sub

    Private Function Valor(sql As String) As Object
        Return Dados.Consultar("emp01.mdb", sql)
    End Function

    <Fact>
    Public Sub AbreComTransportadorasEEstados()
        Dim lista = Abrir()
        Assert.Empty(Caixas.Textos)
        ' By the time the list has opened, the editor's carrier combo already holds the single
        ' carrier.
        Dim combo = Partes.Formulário(Of CadEstados)().ComboTransporte
        Assert.Equal(1, combo.Items.Count)
        Assert.Equal("EXPRESSO SUL", combo.GetItemText(combo.Items(0)))
        Assert.Equal("RJ", lista.DataEstados.Rows(0).Cells("Sigla").Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        Try
            Dim lista = Abrir(empresa:="9")
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Equal("RJ", lista.DataEstados.Rows(0).Cells("Sigla").Value)
            lista.Close()
        Finally
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub ListaOsEstadosPelaSigla()
        Dim lista = Abrir()
        Valor("insert into Estados (Sigla, Estado, ICMS, AliqInterna, FCP) values ('AC', 'ACRE', 17.5, 17, 0)")
        ' A row inserted straight into the database shows only after CarregaGrid reloads; rows are
        ' ordered by sigla, AC before RJ, and ICMS 17.5 is shown as 17,50.
        lista.CarregaGrid()
        Assert.Equal({"AC", "RJ"}, lista.DataEstados.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("Sigla").Value)).ToArray())
        Assert.Equal("17,50", lista.DataEstados.Rows(0).Cells("ICMS").Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub IncluiUmEstado()
        Dim lista = Abrir()
        NoCadastro(lista.btIncluir, Sub(c)
                                        ' Lowercase sp is stored as SP, Sim as S, the unset margin
                                        ' as 0 and the carrier chosen by value 4; SP then lists
                                        ' after RJ, as the second row.
                                        c.txtSigla.Text = "sp"
                                        c.txtDescEstado.Text = "SÃO PAULO"
                                        c.txtICMS.Text = "18,00"
                                        c.txtAliqInter.Text = "18,00"
                                        c.cbSitTributaria.Text = "Sim"
                                        c.TxtFCP.Text = "2"
                                        c.ComboTransporte.SelectedValue = 4
                                        c.btSalvar.PerformClick()
                                    End Sub)
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        Assert.Equal(18.0, CDbl(Valor("select ICMS from Estados where Sigla='SP' and SitTributária='S' and margem=0 and FCP=2 and Transporte=4")))
        Assert.Equal("SP", lista.DataEstados.Rows(1).Cells("Sigla").Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub AlteraUmEstadoPelaGrade()
        Dim lista = Abrir()
        Dim lido As String = Nothing
        NoCadastro(lista.btAlterar, Sub(c)
                                        ' Captures what the editor loaded for RJ: ICMS formatted
                                        ' as 12,00, the carrier shown by name, and the IEST.
                                        lido = c.txtICMS.Text & "|" & c.ComboTransporte.Text & "|" & c.TextIEST.Text
                                        c.txtICMS.Text = "13,5"
                                        c.btSalvar.PerformClick()
                                    End Sub)
        Assert.Equal("12,00|EXPRESSO SUL|123", lido)
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal(13.5, CDbl(Valor("select ICMS from Estados where Sigla='RJ' and Transporte=4")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub SiglaDigitadaPassaAEditar()
        Dim lista = Abrir()
        ' The state's carrier is the second one: the list is opened again to offer it.
        Valor("insert into Transportadora (Código, Empresa) values (5, 'RAPIDO NORTE')")
        ' Margin and protocol are set directly, so the later save must keep margin, protocol, IEST
        ' and carrier 5, none of which the test types.
        Valor("update Estados set Transporte=5, margem=40, Protocolo='ICMS 41/08' where Sigla='RJ'")
        lista.Close()
        lista = Partes.Formulário(Of ListaEstados)()
        lista.Show()
        NoCadastro(lista.btIncluir, Sub(c)
                                        c.txtSigla.Text = "rj"
                                        ' Enter on a registered sigla loads that state into the
                                        ' editor, so the save that follows updates RJ instead of
                                        ' inserting a second row.
                                        Partes.Chamar(c, "txtSigla_KeyPress", c.txtSigla, New KeyPressEventArgs(ChrW(13)))
                                        Assert.Equal("RIO DE JANEIRO", c.txtDescEstado.Text)
                                        c.txtDescEstado.Text = "RIO"
                                        c.btSalvar.PerformClick()
                                    End Sub)
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal("RIO", Valor("select Estado from Estados where Sigla='RJ' and IEST='123' and margem=40 and Protocolo='ICMS 41/08' and Transporte=5"))
        lista.Close()
    End Sub

    <Fact>
    Public Sub ExcluiUmEstado()
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Valor("select count(*) from Estados")))
        ' No data row is left in the grid after the delete.
        Assert.False(lista.DataEstados.Rows.Cast(Of DataGridViewRow).Any(Function(r) Not r.IsNewRow))
        lista.Close()
    End Sub

    <Fact>
    Public Sub ImprimeALista()
        Dim lista = Abrir()
        Valor("insert into Estados (Sigla, Estado, ICMS) values ('AC', 'ACRE', 17)")
        Dim prévia As Boolean = False
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 prévia = True
                                 f.Close()
                             ElseIf f IsNot lista Then
                                 ' Any other form that opens, apart from the list, is cancelled
                                 ' here.
                                 f.DialogResult = DialogResult.Cancel
                             End If
                         End Sub
        lista.Button1.PerformClick()
        Assert.True(prévia)
        ' Mono previews only with a printer installed: the page is drawn here on a bitmap by the same handlers.
        Using g = Graphics.FromImage(New Bitmap(850, 1100))
            ' The same 850 by 1100 page with 100-unit margins leaves 650 by 900 to print; the
            ' handlers are called with Nothing as sender.
            Dim página As New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
            ' The begin, page and end handlers are called in the order a print job calls them.
            Partes.Chamar(lista, "Begin_Print", Nothing, New Printing.PrintEventArgs())
            Partes.Chamar(lista, "pdRelatorios_PrintPage", Nothing, página)
            Partes.Chamar(lista, "End_Print", Nothing, New Printing.PrintEventArgs())
        End Using
        ' The counter stands at 2 after one page, and the name the module holds is the seeded
        ' company's.
        Assert.Equal(2, Estados.EstadosModulo.paginaAtual)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", Estados.EstadosModulo.NomeEmpresa)
        lista.Close()
    End Sub

    ' --- rules the jobs rest on

    <Fact>
    Public Sub SiglaRepetidaNãoGrava()
        Dim lista = Abrir()
        NoCadastro(lista.btIncluir, Sub(c)
                                        ' RJ already exists, so the save is refused and nothing is
                                        ' added; btSair then closes the editor.
                                        c.txtSigla.Text = "RJ"
                                        c.txtDescEstado.Text = "OUTRO"
                                        c.btSalvar.PerformClick()
                                        c.btSair.PerformClick()
                                    End Sub)
        Assert.Contains("Sigla Já Cadastrada.", Caixas.Textos)
        Assert.Equal(1L, CLng(Valor("select count(*) from Estados")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub DepoisDeSairONovoEstadoTemTransportadorasESemIESTAnterior()
        Dim lista = Abrir()
        ' Editing RJ first loads its IEST 123 into the editor, then an inclusion is left through
        ' btSair. The third opening checks that a new state starts with the carrier list filled
        ' and without RJ's IEST.
        NoCadastro(lista.btAlterar, Sub(c) c.btSalvar.PerformClick())
        NoCadastro(lista.btIncluir, Sub(c) c.btSair.PerformClick())
        Dim itens As Integer = -1
        NoCadastro(lista.btIncluir, Sub(c)
                                        itens = c.ComboTransporte.Items.Count
                                        c.txtSigla.Text = "MG"
                                        c.txtDescEstado.Text = "MINAS GERAIS"
                                        c.btSalvar.PerformClick()
                                    End Sub)
        Assert.Equal(1, itens)
        ' The IEST for MG may be stored as null or as an empty string; either passes.
        Assert.True(IsDBNull(Valor("select IEST from Estados where Sigla='MG'")) OrElse Valor("select IEST from Estados where Sigla='MG'") = "")
        lista.Close()
    End Sub
End Class
