' Drives the order screen. On load it works out the company's database and the terminal's own work
' file, reads the user's permission and the estoque.ini flags, and shows the items held in the
' work table Pedido1. Keys and menu items open the screen's dialogs, and after any change to
' Pedido1, AtualizaTela_TB1 reloads the grid and totals. Saving goes through one Operaç... routine
' per operation, which copies Pedido1 into pedidos or orçamentos with Inserir on the shared
' Conexao. Each then optionally moves stock and usually calls ImprimirPedidoGravado, which prints,
' empties Pedido1 and clears the screen.
Imports System.Data.OleDb

' The order screen's start, keys, buttons and the work-table routines its other files call.
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by Verificar_Se_Ja_Existe_Pedido; OperaçãoConferência stops when it holds "NÃO".
    ''' </summary>
    Private AtualizarPedidoTB1 As String

#Region "CARREGAR FRM"

    ''' <summary>
    ''' Company and user from the registry, the company's database, the terminal's work table,
    ''' the user's permission, the estoque.ini flags, the combos and the items already in the work
    ''' table.
    ''' </summary>
    Private Sub frmTelaPedidos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Company and user codes come from the registry under the program's key; both are empty
        ' when not set.
        CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
        ArquivoIni = App_Path() & "estoque.ini"
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;"

        Empresa = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        ' Without the company nothing else can be set up, so the screen closes before any
        ' connection string is built.
        If Empresa Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
            Close()
            Exit Sub
        End If
        CodEmpresa = Empresa.Código
        TipoBcoDados = Empresa.TipoBcoDados
        TipoDataSQL = Empresa.TipoDataSQL
        BancoDeDados = Empresa.BancoDeDados
        ' Both split BancoDeDados at its last backslash. For X:\dados\base.mdb the name is
        ' base.mdb and the folder, kept with its trailing backslash, is X:\dados\.
        NomeDoBancoDados = Mid(BancoDeDados, InStrRev(BancoDeDados, "\") + 1)
        PastaSistema = Mid(BancoDeDados, 1, InStrRev(BancoDeDados, "\"))
        ' A type starting with SQL uses the company's server, catalogue and user, with the
        ' password passed through CripSenha. Any other type opens BancoDeDados as a Jet database
        ' file.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresa.Usuario & ";Password=" & CripSenha(Empresa.Senha) & ";Initial Catalog=" & Empresa.NomeDoBanco & ";Data Source=" & Empresa.Servidor
        Else
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
        End If
        ' Transporte.mdb and NFe01.mdb are looked for in the same folder as the company database.
        ConnectionStringTransporte = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "Transporte.mdb;User Id=admin;Password=;"
        ConnectionStringNFe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "NFe01.mdb;User Id=admin;Password=;"
        ' The work file sits in the Windows folder and carries the terminal name, so each terminal
        ' keeps its own Pedido1. With Terminal empty the file is wped.mdb.
        ConnectionStringWped = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & winDir & "\wped" & Terminal & ".mdb;User Id=admin;Password=;"
        Conexao = New OleDbConnection(ConnectionString)
        ConexaoWped = New OleDbConnection(ConnectionStringWped)
        Text = "Pedidos - " & Empresa.Nome & " " & Terminal

        ' Permissões needs Conexao, so it runs after the connection strings are set.
        ' AtualizaTela_TB1 comes last and shows any items still in the work table.
        Permissões()
        CodigosUtilitarios.LendoEstoqueINI()
        CodigosUtilitarios.CarregarCombos()
        AtualizaTela_TB1()
    End Sub

    ''' <summary>The user's name and whether the orders function (15) lets the user change.</summary>
    Private Sub Permissões()
        PermissãoParaAlterar = False
        ' The LEFT JOIN still returns the user when there is no permission row for function 15. In
        ' that case alteracao is null and PermissãoParaAlterar stays False.
        MySql = "SELECT usuario.usuario, permissao.alteracao FROM usuario LEFT JOIN permissao ON (permissao.idusuario = usuario.idusuario AND permissao.idfuncao = 15) WHERE usuario.idusuario = ?"
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(CódigoDoUsuário))
            ' CloseConnection makes MyDR.Close also close Conexao. A blank user code becomes 0
            ' through Val. On error the message is shown and no permission is granted.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' Concatenating "" turns a null name into an empty string.
                NomeDoUsuário = MyDR("usuario") & ""
                If Not IsDBNull(MyDR("alteracao")) AndAlso CBool(MyDR("alteracao")) Then PermissãoParaAlterar = True
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
        End Try
    End Sub

#End Region

#Region "Menu"

    Private Sub frmTelaPedidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter loads the typed order only while the focus is in the order number box and
                ' that box is not blank.
                If ActiveControl Is txtPedNumTB1 AndAlso txtPedNumTB1.Text.Trim <> "" Then ChamaPedido_TB1()
            Case Keys.F3
                ExplorarClientes.ShowDialog()
            Case Keys.F6
                ' The payments dialog receives the order number and the total as shown in the
                ' label.
                FrmPedidosPagos.txtnúmeropedido.Text = txtPedNumTB1.Text
                FrmPedidosPagos.TxtValorPedido.Text = lblTotalPedido.Text
                FrmPedidosPagos.ShowDialog()
            Case Keys.F7
                FrmLembrete.ShowDialog()
            Case Keys.F8
                ClientesRápido.ShowDialog()
            Case Keys.F10
                ' F10 runs the same handler as the Save button.
                btnSalvar_Click(btnSalvar, EventArgs.Empty)
        End Select
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        ' The work table is emptied first, so the reload shows an empty grid and zero totals.
        LimparTelaPedidos_TB1()
        AtualizaTela_TB1()
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click, Sair.Click
        Close()
    End Sub

    Private Sub cmdImprimirCupom_Click(sender As Object, e As EventArgs) Handles cmdImprimirCupom.Click
        ImprimindoCupomPedido()
    End Sub

    Private Sub cmdImprimirA4_Click(sender As Object, e As EventArgs) Handles cmdImprimirA4.Click
        ImprimindoCupomPedidoA4()
    End Sub

    Private Sub ExcluirItem_Click(sender As Object, e As EventArgs) Handles ExcluirItem.Click
        If DataGridviewPedido1.CurrentRow Is Nothing Then Exit Sub
        ' The line is identified by its lançamento, the work-table line number, which is what
        ' DeletaProdutoDGV receives.
        DeletaProdutoDGV(DataGridviewPedido1.CurrentRow.Cells("lançamento").Value)
        AtualizaTela_TB1()
    End Sub

    ''' <summary>Opens the partial invoicing of the selected line with its quantities.</summary>
    Private Sub FaturarItem_Click(sender As Object, e As EventArgs) Handles FaturarItem.Click
        If DataGridviewPedido1.CurrentRow Is Nothing Then Exit Sub
        With DataGridviewPedido1.CurrentRow
            FrmFaturarParcial.TxtNúmeroPedido.Text = txtPedNumTB1.Text
            FrmFaturarParcial.TxtCodPro.Text = .Cells("produto").Value & ""
            FrmFaturarParcial.LblDescrição.Text = .Cells("descrição").Value & ""
            FrmFaturarParcial.TxtLançamento.Text = .Cells("lançamento").Value & ""
            ' Val over the cell text plus "" turns empty or null cells into 0. The current and the
            ' previous quantity both start at the line's quantity.
            FrmFaturarParcial.TxtQtde.Text = Val(.Cells("qte").Value & "")
            FrmFaturarParcial.TxtQteAnterior.Text = Val(.Cells("qte").Value & "")
            FrmFaturarParcial.TxtFaturar.Text = Val(.Cells("faturar").Value & "")
            FrmFaturarParcial.TxtFaturado.Text = Val(.Cells("faturado").Value & "")
            FrmFaturarParcial.TxtPendente.Text = Val(.Cells("faltas").Value & "")
            FrmFaturarParcial.TxtNota.Text = .Cells("notafiscal").Value & ""
            FrmFaturarParcial.txtEmissão.Text = .Cells("emissão").Value & ""
            FrmFaturarParcial.txtItemCompra.Text = .Cells("itemcompra").Value & ""
        End With
        FrmFaturarParcial.ShowDialog()
        ' The grid and totals are reloaded from the work table after the dialog closes.
        AtualizaTela_TB1()
    End Sub

    Private Sub BtnCalcularFrete_Click(sender As Object, e As EventArgs) Handles BtnCalcularFrete.Click
        CalcularFrete.ShowDialog()
    End Sub

    ''' <summary>The carrier's occurrences of the order's invoices.</summary>
    Private Sub Welranex_Click(sender As Object, e As EventArgs) Handles Welranex.Click
        FrmStatusPedido.ComboNotaFiscal.Items.Clear()
        ' Each invoice number is offered once however many lines carry it, and blank ones are
        ' skipped. The combo is cleared first because the dialog's default instance keeps its
        ' items between openings.
        For Each linha As DataGridViewRow In DataGridviewPedido1.Rows
            Dim nota As String = Trim(linha.Cells("notafiscal").Value & "")
            If nota <> "" AndAlso Not FrmStatusPedido.ComboNotaFiscal.Items.Contains(nota) Then FrmStatusPedido.ComboNotaFiscal.Items.Add(nota)
        Next
        FrmStatusPedido.ShowDialog()
    End Sub

    Private Sub ProcurarPedidos_Click(sender As Object, e As EventArgs) Handles ProcurarPedidos.Click
        frmProcurarPedido.ShowDialog()
    End Sub

    Private Sub configuração_Click(sender As Object, e As EventArgs) Handles configuração.Click
        FrmConfiguraçãoEmail.ShowDialog()
    End Sub

    Private Sub Relatórios_Click(sender As Object, e As EventArgs) Handles Relatórios.Click
        FrmRelatóriosPedidos.ShowDialog()
    End Sub

#End Region

#Region "Metodos privado"

    ''' <summary>The work table of the terminal (Pedido1) in the items grid.</summary>
    Public Sub AdicionaProdWped01_TB1()
        Dim itens As New DataTable
        Try
            Using da As New OleDbDataAdapter("select * from Pedido1 order by lançamento", New OleDbConnection(ConnectionStringWped))
                da.Fill(itens)
            End Using
        Catch ex As Exception
            MsgBox("Erro Lendo os Itens do Pedido (Wped). " & Err.Description, MsgBoxStyle.Critical)
        End Try
        ' On a read error the message is shown and the grid is bound to an empty table.
        DataGridviewPedido1.DataSource = itens
    End Sub

    ''' <summary>Items, discount and total of the work table in the labels.</summary>
    Public Sub ValorLabel_TB1()
        Dim itens, desconto, totalPedido As Decimal
        ' Sums the grid's rows, so it must run after AdicionaProdWped01_TB1 has bound the latest
        ' work table. Val turns null cells into 0; two lines of qte 2 and 3 show 5 items.
        For Each linha As DataGridViewRow In DataGridviewPedido1.Rows
            itens += Val(linha.Cells("qte").Value & "")
            desconto += Val(linha.Cells("desconto").Value & "")
            totalPedido += Val(linha.Cells("total").Value & "")
        Next
        lblTotalItens.Text = FormatNumber(itens, 2)
        lblDescontoTB1.Text = FormatNumber(desconto, 2)
        lblTotalPedido.Text = FormatNumber(totalPedido, 2)
    End Sub

    ''' <summary>The grid and the totals after the work table changed.</summary>
    Public Sub AtualizaTela_TB1()
        AdicionaProdWped01_TB1()
        ValorLabel_TB1()
    End Sub

    ''' <summary>
    ''' Sets Lançamento to the next line number of a work table (pedido1...), on ConexaoWped, which
    ''' stays open for the insert that follows.
    ''' </summary>
    Public Sub VerificarLançamento(ByVal tabela As String)
        ' The table name is joined into the SQL text, and each call opens a new ConexaoWped. An
        ' empty table gives 1 and a highest line of 7 gives 8. On error the message is shown and
        ' Lançamento keeps its previous value.
        Sql = "Select max(lançamento) as Lançamento from " & tabela
        ConexaoWped = New OleDbConnection(ConnectionStringWped)
        If ConexaoWped.State = ConnectionState.Closed Then ConexaoWped.Open()
        Try
            cmd = New OleDbCommand(Sql, ConexaoWped)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If IsDBNull(MyDR("lançamento")) Then Lançamento = 1 Else Lançamento = MyDR("lançamento") + 1
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Lançamento em Wped01. " & Err.Description, vbOKOnly)
        End Try
    End Sub

    ''' <summary>The customer typed or picked: name, price table by situation, classification, carrier and terms.</summary>
    Public Sub CarregarCliente()
        ChamaCliente_TB1()
        ' When no customer is found, the name already reads Consumidor and nothing else is filled.
        If Clientes Is Nothing Then Exit Sub
        Situação = Val(Clientes.Situação)
        CodigosUtilitarios.VerificaSituacaoCliente(txtCodClienteTB1.Text)
        ' The situation text becomes the price table only when it is not BLOQUEADO and is among
        ' the table combo's items; otherwise the chosen table stays.
        If SitCliente <> "BLOQUEADO" AndAlso cboxTabelaTB1.Items.Contains(SitCliente & "") Then cboxTabelaTB1.Text = SitCliente
        CodigosUtilitarios.VerificaTransportadora(txtCodClienteTB1.Text)
        CodigosUtilitarios.VerificaCondicao(txtCodClienteTB1.Text)
    End Sub

    ''' <summary>The name and classification of the customer in txtCodClienteTB1.</summary>
    Sub ChamaCliente_TB1()
        ' When the lookup gives Nothing, the name shows Consumidor and the classification is not
        ' checked.
        Clientes = OClientes.ConsultarClientePorCódigo(txtCodClienteTB1.Text)
        If Clientes Is Nothing Then
            txtNomeCliTB1.Text = "Consumidor"
            Exit Sub
        End If
        txtNomeCliTB1.Text = Trim(Clientes.RazaoSocial)
        CodigosUtilitarios.VerificaClassificaçãoCliente(Clientes.classificação)
    End Sub

    ''' <summary>Empties the work table and the order's fields for the next order.</summary>
    Sub LimparTelaPedidos_TB1()
        Try
            Using conexãoLimpar As New OleDbConnection(ConnectionStringWped)
                conexãoLimpar.Open()
                ' Removes every line of Pedido1 in the terminal's work file. The fields below are
                ' cleared even when this fails.
                Call New OleDbCommand("delete * from Pedido1", conexãoLimpar).ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MsgBox("Erro Limpando Wped. " & Err.Description, MsgBoxStyle.Critical)
        End Try
        txtPedNumTB1.Text = ""
        txtCodClienteTB1.Text = ""
        txtNomeCliTB1.Text = ""
        txtPedCliTB1.Text = ""
        TxtOrdemDeCompra.Text = ""
        txtObsTB1.Text = ""
        TxtVolumes.Text = ""
        TxtPesoBruto.Text = ""
        TxtDescrição2.Text = ""
        ' The reminder lives on FrmLembrete's default instance and is saved from there as
        ' pedidos.alerta. Clearing it here stops it from carrying over to the next order.
        FrmLembrete.txtLembrete.Text = ""
        CheckBoxDataEntrega.Checked = False
        ' Discount and seller are kept for the next order unless their estoque.ini flags are S.
        If LimparCampoDescontoINI = "S" Then
            txtDescPercentualTB1.Text = ""
            txtDescValorTB1.Text = ""
        End If
        If LimparVendedorINI = "S" Then cboxVendedorTB1.SelectedIndex = -1
        DataPedido.Value = Today
    End Sub

    ''' <summary>
    ''' For an order number already saved, asks whether to overwrite it; its lines are then removed
    ''' so the save writes them again. AtualizarPedidoTB1 is "SIM" or "NÃO".
    ''' </summary>
    Sub Verificar_Se_Ja_Existe_Pedido()
        ' Starts as SIM, so a number that is not yet saved goes on to be written.
        AtualizarPedidoTB1 = "SIM"
        If Opedidos.ConsultarPedido(txtPedNumTB1.Text.Trim) Is Nothing Then Exit Sub
        If MsgBox("Pedido " & txtPedNumTB1.Text.Trim & " já existe, deseja atualizar?", vbQuestion + vbYesNo) = vbNo Then
            AtualizarPedidoTB1 = "NÃO"
            Exit Sub
        End If
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' Deletes every pedidos line of the number, header and items alike, so that GravarPedido
        ' inserts the whole order again.
        cmd = New OleDbCommand("delete * from pedidos where número = ?", Conexao)
        cmd.Parameters.AddWithValue("?", Val(txtPedNumTB1.Text))
        cmd.ExecuteNonQuery()
    End Sub

#End Region

#Region "Gravação"

    ''' <summary>Sale, return and gift: the order, its stock when [Sistema] BaixarEstoquePedido is S, the print. Pickups go to OperaçaoRetirada.</summary>
    Sub OperaçaoVenda()
        ' The operation text is compared in upper case, so Retira and RETIRADA both go to
        ' OperaçaoRetirada.
        If cboxOperacaoTB1.Text.ToUpper = "RETIRA" OrElse cboxOperacaoTB1.Text.ToUpper = "RETIRADA" Then
            OperaçaoRetirada()
            Exit Sub
        End If
        If Not GravarPedido() Then Exit Sub
        ' Stock moves only when the order was saved and the flag, trimmed and in upper case, is S.
        If BaixarEstoquePedidoINI.Trim.ToUpper = "S" Then GravarMovimentoBaixarEstoque()
        ImprimirPedidoGravado()
    End Sub

    Sub OperaçãoPresente()
        ' A gift follows exactly the sale path.
        OperaçaoVenda()
    End Sub

    ''' <summary>An order to be invoiced: saved without moving stock (the invoice moves it).</summary>
    Sub OperaçaoNota()
        If GravarPedido() Then ImprimirPedidoGravado()
    End Sub

    ''' <summary>An order checked item by item: saved as it stands (over the opened order), without stock or print.</summary>
    Sub OperaçãoConferência()
        ' Only a typed number can already exist; with none, GravarPedido takes a new number.
        If txtPedNumTB1.Text.Trim <> "" Then Verificar_Se_Ja_Existe_Pedido()
        If AtualizarPedidoTB1 = "NÃO" Then Exit Sub
        If GravarPedido() Then
            If ExibirPedidoNaTelaINI = "S" Then MsgBox("Pedido Número: " & UltimoPedido1, MsgBoxStyle.Information, "Garmevio")
            ' Unlike ImprimirPedidoGravado, nothing is printed here, but the screen is still
            ' cleared for the next order.
            LimparTelaPedidos_TB1()
            AtualizaTela_TB1()
        End If
    End Sub

    ''' <summary>Entry and adjustment add the items to stock (ajuste); a transfer sends them to a branch.</summary>
    Sub OperaçaoAjuste()
        If Not GravarPedido() Then Exit Sub
        ' A transfer is recognised by the operation text in upper case; any other operation that
        ' reaches here adds the items to stock.
        If cboxOperacaoTB1.Text.ToUpper = "TRANSFERÊNCIA" Then
            FrmTransferirEstoque.ShowDialog()
        Else
            GravarEntradasEstoque()
        End If
        ImprimirPedidoGravado()
    End Sub

    ''' <summary>The work table as a quote: orçamentos and orça_itens under the next quote number.</summary>
    Sub OperaçaoOrçamento()
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' A typed number rewrites that quote: its header and items are deleted, then written
            ' again under the same number. Otherwise the next number is the highest orçamentos
            ' número plus 1, so 57 gives 58.
            If Val(txtPedNumTB1.Text) > 0 Then
                UltimoOrçamento1 = Val(txtPedNumTB1.Text)
                For Each tabela As String In {"orçamentos", "orça_itens"}
                    cmd = New OleDbCommand("delete * from " & tabela & " where número = ?", Conexao)
                    cmd.Parameters.AddWithValue("?", Val(UltimoOrçamento1))
                    cmd.ExecuteNonQuery()
                Next
            Else
                UltimoOrçamento1 = VerificarLançamentoTabelaCampo("orçamentos", "número")
            End If
            Dim itens As DataTable = ItensDoPedido()
            Dim total As Decimal
            For Each item As DataRow In itens.Rows
                ' Each item keeps its work-table lançamento and stores its price as both Original
                ' and valor. The delivery date is text: dd/MM/yyyy when the box is ticked, eight
                ' zeros when not.
                Inserir("orça_itens", "número", Val(UltimoOrçamento1), "lançamento", item("lançamento"), "produto", item("produto"),
                        "Original", item("valor"), "descricao", item("descrição"), "qte", item("qte"), "valor", item("valor"),
                        "descto", item("desconto"), "DataEntrega", If(CheckBoxDataEntrega.Checked, Format(DataEntrega.Value, "dd/MM/yyyy"), "00000000"),
                        "Referência", "0", "pedido", "0")
                total += Val(item("total") & "")
            Next
            ' The header is written after the items; valor1 is the sum of the items' total column.
            Inserir("orçamentos", "número", Val(UltimoOrçamento1), "data", DataPedido.Value.Date, "cliente", Val(txtCodClienteTB1.Text),
                    "vendedor", cboxVendedorTB1.SelectedValue, "condições", If(cboxCondPagtoTB1.SelectedValue, 0), "obs", txtObsTB1.Text,
                    "Anotação3", txtPedCliTB1.Text, "prazo", If(CheckBoxDataEntrega.Checked, Format(DataEntrega.Value, "dd/MM/yyyy"), ""),
                    "Label22", If(ComboTipoPedido.SelectedValue, ""), "valor1", total)
        Catch ex As Exception
            ' On failure nothing after this runs: no number appears on screen and nothing is
            ' printed.
            MsgBox("Erro Gravando Orçamento. " & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        txtPedNumTB1.Text = UltimoOrçamento1
        ' UltimoPedido1 is set too because ImprimirPedidoGravado shows that number.
        UltimoPedido1 = UltimoOrçamento1
        ImprimirPedidoGravado()
    End Sub

    ''' <summary>The items of the work table, in their order.</summary>
    Private Function ItensDoPedido() As DataTable
        Dim itens As New DataTable
        ' Read from the work file itself, not from the grid.
        Using da As New OleDbDataAdapter("select * from Pedido1 order by lançamento", New OleDbConnection(ConnectionStringWped))
            da.Fill(itens)
        End Using
        Return itens
    End Function

    ''' <summary>INSERT of the named columns of a table of the company's database, values as parameters.</summary>
    Private Sub Inserir(ByVal tabela As String, ParamArray camposValores() As Object)
        ' Arguments come in pairs, a column name followed by its value, so their count must be
        ' even. OleDb binds ? by position, so the parameter list follows the names one for one,
        ' and Nothing becomes DBNull. Inserir("t", "a", 1, "b", Nothing) runs INSERT INTO t (a,b)
        ' VALUES (?,?) with 1 and a null. It runs on the shared Conexao, which the caller must
        ' already have opened.
        Dim campos As New List(Of String)
        Dim comando As New OleDbCommand("", Conexao)
        For i As Integer = 0 To camposValores.Length - 1 Step 2
            campos.Add(camposValores(i))
            comando.Parameters.AddWithValue("?", If(camposValores(i + 1) Is Nothing, DBNull.Value, camposValores(i + 1)))
        Next
        comando.CommandText = "INSERT INTO " & tabela & " (" & String.Join(",", campos) & ") VALUES (" & String.Join(",", Enumerable.Repeat("?", campos.Count)) & ")"
        comando.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Writes the work table as order UltimoPedido1 (the typed number, else status.PedidoVenda + 1):
    ''' one pedidos line per item (lançamento 1, 2, ...) and the header line (lançamento 0) with the
    ''' totals and the order's fields, under the operation chosen.
    ''' </summary>
    Private Function GravarPedido() As Boolean
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' With no typed number, the next order number is the status counter plus 1, written
            ' back at once. PedidoVenda 120 gives order 121 and leaves 121 in status.
            If txtPedNumTB1.Text.Trim = "" Then
                cmd = New OleDbCommand("Select PedidoVenda from status", Conexao)
                UltimoPedido1 = Val(cmd.ExecuteScalar() & "") + 1
                cmd = New OleDbCommand("update status set PedidoVenda = ?", Conexao)
                cmd.Parameters.AddWithValue("?", Val(UltimoPedido1))
                cmd.ExecuteNonQuery()
            Else
                UltimoPedido1 = txtPedNumTB1.Text.Trim
            End If

            Dim itens As DataTable = ItensDoPedido()
            ' Nothing here becomes DBNull in Inserir: no delivery date when the box is unticked,
            ' no payment form when the combo is blank. Val keeps the leading number of the combo
            ' text, so "3 - ..." gives 3.
            Dim entrega As Object = If(CheckBoxDataEntrega.Checked, CObj(DataEntrega.Value.Date), Nothing)
            Dim formaPagto As Object = If(ComboFormaPag.Text.Trim = "", Nothing, CObj(Val(ComboFormaPag.Text)))
            Dim qteTotal, valorTotal, descontoTotal, custoTotal As Decimal
            Dim lançamentoItem As Integer = 1
            For Each item As DataRow In itens.Rows
                Inserir("pedidos", "número", Val(UltimoPedido1), "lançamento", lançamentoItem, "produto", item("produto"),
                        "descrição", item("descrição"), "descrição2", item("descrição2"), "cliente", Val(txtCodClienteTB1.Text),
                        "vendedor", cboxVendedorTB1.SelectedValue, "qte", item("qte"), "valor", item("valor"), "desconto", item("desconto"),
                        "custo", item("custo"), "data", DataPedido.Value.Date, "hora", TimeOfDay, "pagto", item("pagto"),
                        "operação", cboxOperacaoTB1.SelectedValue, "status", item("status"), "nome", txtNomeCliTB1.Text,
                        "transporte", If(cboxTransporteTB1.SelectedValue, 0), "condição", If(cboxCondPagtoTB1.SelectedValue, 0),
                        "obs", txtObsTB1.Text, "SeuPedido", txtPedCliTB1.Text, "PerIcms", item("PerIcms"), "ValIcms", item("ValIcms"),
                        "PerIpi", item("PerIpi"), "ValIpi", item("ValIpi"), "DataDeEntrega", If(IsDBNull(item("DataDeEntrega")), entrega, item("DataDeEntrega")),
                        "tabela", item("tabela"), "faturar", item("faturar"), "faturado", item("faturado"), "faltas", item("faltas"),
                        "volume", item("volume"), "NotaFiscal", item("NotaFiscal"), "Emissão", item("Emissão"), "cancelado", item("cancelado"),
                        "DataCancelado", item("DataCancelado"), "CanceladoObs", item("CanceladoObs"), "ItemCompra", item("ItemCompra"),
                        "OrdemDeCompra", TxtOrdemDeCompra.Text)
                qteTotal += Val(item("qte") & "")
                ' Value and cost are unit prices times quantity, while each line's discount is
                ' added as it stands.
                valorTotal += Val(item("valor") & "") * Val(item("qte") & "")
                descontoTotal += Val(item("desconto") & "")
                custoTotal += Val(item("custo") & "") * Val(item("qte") & "")
                lançamentoItem += 1
            Next
            ' The header line, lançamento 0 with product 00000, carries the totals. Items of 2 at
            ' 10 with a discount of 1, and 1 at 5, give qte 3, desconto 1 and valor 25 - 1 = 24.
            ' It also stores the fields that only the whole order has, such as the reminder,
            ' commissions, volumes and gross weight.
            Inserir("pedidos", "número", Val(UltimoPedido1), "lançamento", 0, "produto", "00000", "cliente", Val(txtCodClienteTB1.Text),
                    "vendedor", cboxVendedorTB1.SelectedValue, "qte", qteTotal, "valor", valorTotal - descontoTotal, "desconto", descontoTotal,
                    "data", DataPedido.Value.Date, "hora", TimeOfDay, "operação", cboxOperacaoTB1.SelectedValue, "status", "0",
                    "nome", txtNomeCliTB1.Text, "transporte", If(cboxTransporteTB1.SelectedValue, 0), "condição", If(cboxCondPagtoTB1.SelectedValue, 0),
                    "obs", txtObsTB1.Text, "SeuPedido", txtPedCliTB1.Text, "DataDeEntrega", entrega,
                    "comissao", Val(txtComissaoVendedor.Text), "tabela", ws_Tabela, "Representante", cboxRepresentante.SelectedValue,
                    "ComissRepres", Val(txtComissaoRepresentante.Text), "TipoPedido", ComboTipoPedido.SelectedValue,
                    "StatusPedido", ComboStatus1.SelectedValue, "volume", TxtVolumes.Text, "PesoBruto", Val(TxtPesoBruto.Text),
                    "formapagto", formaPagto, "alerta", FrmLembrete.txtLembrete.Text, "CustoPedido", custoTotal,
                    "OrdemDeCompra", TxtOrdemDeCompra.Text, "comanda", NumComanda)
            ' The saved number goes back into the box, where the print routines read it.
            txtPedNumTB1.Text = UltimoPedido1
            Return True
        Catch ex As Exception
            ' On any error the caller receives False and skips stock and print.
            MsgBox("Erro Gravando Pedido. " & ex.Message, MsgBoxStyle.Critical, "Erro")
            Return False
        End Try
    End Function

    ''' <summary>After a save: the print per estoque.ini (receipt or A4, a copy, asking first), the number, a clean screen.</summary>
    Private Sub ImprimirPedidoGravado()
        If ImprimirINI = "S" Then
            ' With ImprimirCopiaINI S the loop runs twice, and with PerguntarImprimirINI S the
            ' user is asked separately for each copy.
            For copia As Integer = 1 To If(ImprimirCopiaINI = "S", 2, 1)
                If PerguntarImprimirINI <> "S" OrElse MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                    ' A4 is chosen unless ImprimirA4 is a single space.
                    If ImprimirA4 <> " " Then ImprimindoCupomPedidoA4() Else ImprimindoCupomPedido()
                End If
            Next
        End If
        If ExibirPedidoNaTelaINI = "S" Then MsgBox("Pedido Número: " & UltimoPedido1 & "", MsgBoxStyle.Information, "Garmevio")
        ' Printing comes before clearing because ImprimindoCupomPedidoA4 reads the number and the
        ' operation from the screen.
        LimparTelaPedidos_TB1()
        AtualizaTela_TB1()
    End Sub

#End Region

#Region "Impressão"

    ''' <summary>The A4 print of the order on screen (or the one just saved), or of the quote.</summary>
    Private Sub ImprimindoCupomPedidoA4()
        ' An empty box takes UltimoPedido1, the last saved number; the operation text, in upper
        ' case, selects the quote print.
        If txtPedNumTB1.Text.Trim = "" Then txtPedNumTB1.Text = UltimoPedido1
        If cboxOperacaoTB1.Text.ToUpper = "ORÇAMENTO" Then
            ImprimindoOrçamentoA4()
        Else
            ImprimindoPedidoOS()
        End If
    End Sub

    ''' <summary>The quote's receipt, laid out as the order's receipt (ImprimirCupomPedido_VB6), from orça_itens.</summary>
    Private Sub ImprimirCupomOrçamento_VB6()
        Dim printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer()
        ' Font and size come from the [pedido] section of estoque.ini. A blank font gives times
        ' New roman, and a missing or zero size gives 9.
        printer.FontName = If(Fu_le_Meuini("pedido", "FontePedido", 100).Trim <> "", Fu_le_Meuini("pedido", "FontePedido", 100).Trim, "times New roman")
        printer.FontSize = If(Val(Fu_le_Meuini("pedido", "TamanhoFontePedido", 4)) = 0, 9, Val(Fu_le_Meuini("pedido", "TamanhoFontePedido", 4)))
        ' Up to five header lines, cabped1 to cabped5; blank ones are skipped.
        For cabeçalho As Integer = 1 To 5
            If Fu_le_Meuini("pedido", "cabped" & cabeçalho, 50).Trim <> "" Then printer.Print(Fu_le_Meuini("pedido", "cabped" & cabeçalho, 50).Trim)
        Next
        printer.Print(ws_hifem)
        printer.Print("ORÇAMENTO : " & txtPedNumTB1.Text & "   " & DataPedido.Value.ToShortDateString & "   " & TimeOfDay)
        printer.Print("Cliente: " & txtCodClienteTB1.Text & " " & txtNomeCliTB1.Text)
        printer.Print(ws_hifem)
        printer.Print("Produto          Qtde        Unitário       Descto        Total  ")
        printer.Print(ws_hifem)
        Dim totalOrçamento As Decimal = 0
        For Each item As Model.Orça_Itens In ListaOrçaItens
            printer.Print(TAB(0), item.descricao)
            ' Columns start at 0, 25, 35, 51 and 69, and the discount is shown in brackets. The
            ' line total is qte × valor − descto, so 2 at 10 with 1 off gives 19.
            printer.Print(TAB(0), item.produto, TAB(25), item.qte, TAB(35), Format(item.valor, "Standard"), TAB(51), "(" & Format(item.descto, "Standard") & ")", TAB(69), Format(item.qte * item.valor - item.descto, "Standard"))
            totalOrçamento += item.qte * item.valor - item.descto
        Next
        printer.Print(ws_hifem)
        printer.Print(TAB(0), "Total ", TAB(69), Format(totalOrçamento, "Standard"))
        ' EndDoc sends the page to the printer.
        printer.EndDoc()
    End Sub

    ''' <summary>The receipt on the MP4200TH driver ([pedido] DriverDeImpressora): a receipt printer this machine has not.</summary>
    Private Sub ImprimirCupomEscPos()
        MsgBox("Impressora MP4200TH não encontrada.", MsgBoxStyle.Critical)
    End Sub

#End Region

End Class
