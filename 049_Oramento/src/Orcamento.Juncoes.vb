' Runs the quote screen: on load, the registry settings give the company and user, the company
' record chooses an SQL Server or Jet OLE DB connection string, and the BLL objects the handlers
' share are created. A quote is opened by number or started with the next free number. Item lines
' are then inserted, updated after a double-click or deleted directly in orça_itens, and each
' change reloads the grid and recomputes the totals from the table. GravarOrçamento saves the
' header separately. The handlers communicate through shared module state (Conexao, cmd, da, sql,
' Clientes, Produtos, estado), so customer prices apply only after CarregarCliente has run.
Imports System.Data.OleDb

''' <summary>
''' The quote screen's start and handlers: company and database, combos, new/open/save quote, customer and item entry,
''' item grid and totals, order, e-mail and settings.
''' </summary>
Partial Public Class Orcamento
    Inherits System.Windows.Forms.Form

    ' The grid line loaded for change by a double-click (0: btngrava adds a line).
    Private LançamentoEditado As Integer

    ''' <summary>
    ''' A company code that finds no record closes the form before ConnectionString, the BLL objects
    ''' or the combos are set, so no later step runs.
    ''' </summary>
    Private Sub Orcamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
        OEmpresas = New BLL.Empresa
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            Close()
            Exit Sub
        End If
        TipoBcoDados = Empresas.TipoBcoDados
        ' Only the exact text SQL picks the SQL Server provider; any other value, blank included,
        ' uses the Jet provider on the company's database file path.
        If TipoBcoDados = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) &
                ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
        Else
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Empresas.BancoDeDados
        End If
        OClientes = New BLL.Clientes
        OProdutos = New BLL.Produtos
        oUsuarios = New BLL.usuario
        OListadeKits = New BLL.Kit
        OListaOrçaItens = New BLL.Orça_Itens
        OEnderecos = New BLL.Endereços
        OSituação = New BLL.situação
        OPreçosPorCliente = New BLL.PreçosPorCliente
        Oestados = New BLL.Estados
        oSyneza = New BLL.Syneza
        Ferramentas = New Ferramentas
        SelecionarImpressora = New SelecionaImpressora
        Usuarios = oUsuarios.ConsultarUsuarioPorCódigo(Val(CódigoDoUsuário))

        ' Each query must return a column named código besides the display column, since
        ' EncheCombo binds ValueMember to código.
        EncheCombo(cmbPag, "select código,descrição from condições order by descrição", "descrição")
        EncheCombo(cmbtransportadora, "select código,empresa from transportadora order by empresa", "empresa")
        EncheCombo(cmbresponsavel, "select código,nome from vendedores order by nome", "nome")
        Dim ListaDeEmpresas As List(Of Model.Empresa) = OEmpresas.ConsultarListaDeEmpresas()
        If ListaDeEmpresas IsNot Nothing Then
            For Each _empresa As Model.Empresa In ListaDeEmpresas
                ComboEmpresas.Items.Add(_empresa.Empresa)
            Next
        End If
        ComboEmpresas.Text = Empresas.Empresa
        ' Whole lines are selected, for the order (GerarPedido) and the kit (AbrirKit).
        Datagriditem.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    ''' <summary>Binds a combo to código (SelectedValue, as GravarItensDoPedido reads it) and a description.</summary>
    Private Sub EncheCombo(combo As ComboBox, consulta As String, descrição As String)
        Dim tabela As New DataTable
        Try
            da = New OleDbDataAdapter(consulta, New OleDbConnection(ConnectionString))
            da.Fill(tabela)
        Catch ex As Exception
            ' On failure the combo stays unbound, so cmbresponsavel.SelectedValue later reads as
            ' nothing and GravarOrçamento stores vendedor 0.
            MsgBox("Erro Carregando " & combo.Name & ": " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        ' A bound list keeps the order of its query.
        combo.Sorted = False
        combo.DataSource = tabela
        combo.DisplayMember = descrição
        combo.ValueMember = "código"
    End Sub

    ''' <summary>
    ''' Works only on combos filled by EncheCombo, whose items are DataRowView. Codes compare as
    ''' numbers, so "007" matches 7, and Val(x &amp; "") turns a DBNull code into 0. With several
    ''' matches the last one wins; with none, the selection is left as it was.
    ''' </summary>
    Private Sub SelecionarCódigo(combo As ComboBox, código As Object)
        For i As Integer = 0 To combo.Items.Count - 1
            If Val(CType(combo.Items(i), DataRowView)("código") & "") = Val(código & "") Then combo.SelectedIndex = i
        Next
    End Sub

    ''' <summary>
    ''' Blank or non-numeric text gives 0 instead of an exception; IsNumeric and CDec follow the
    ''' current culture, so "1,50" reads as 1.5 only where the comma is the decimal separator.
    ''' </summary>
    Private Function Número(texto As String) As Decimal
        If IsNumeric(texto) Then Return CDec(texto)
        Return 0
    End Function

#Region "Tela"

    Private Sub bnt_novo_Click(sender As Object, e As EventArgs) Handles bnt_novo.Click
        ' LimparTela comes first because it zeroes ws_NumOrçamento and unbinds the grid, which
        ' would otherwise still show the previous quote.
        LimparTela()
        Conexao = New OleDbConnection(ConnectionString)
        ' Only a number is proposed here; no row exists until GravarOrçamento finds the number
        ' missing and inserts it.
        cmd = New OleDbCommand("SELECT max(número)+ 1 As número FROM orçamentos", Conexao)
        Conexao.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' An empty orçamentos table gives the first quote number 1.
        maximo = 1
        ' With 41 as the highest number the query returns 42, which becomes txtnumero and
        ' ws_NumOrçamento.
        If MyDR.Read() AndAlso Not IsDBNull(MyDR("número")) Then maximo = MyDR("número")
        MyDR.Close()
        txtnumero.Text = maximo
        ws_NumOrçamento = maximo
        txtdata.Text = Today
        HabilitarCampos()
        txtcodigo.Focus()
    End Sub

    Private Sub cancelar_orcamento_Click(sender As Object, e As EventArgs) Handles cancelar_orcamento.Click
        LimparTela()
    End Sub

    Private Sub btnLimpaCampos_Click(sender As Object, e As EventArgs) Handles btnLimpaCampos.Click
        LimparCampos()
    End Sub

    Private Sub Sair_Click(sender As Object, e As EventArgs) Handles Sair.Click
        Close()
    End Sub

    Private Sub LimparTela()
        For Each campo As TextBox In {txtnumero, txtdata, txtcodigo, txtcliente, TxtEmail, TxtTabela, TxtObs, txtVolume}
            campo.Text = ""
        Next
        For Each campo As TextBox In {txtFrete, txtIcmsST, txtTotalProduto, lbltotal}
            campo.Text = "0,00"
        Next
        RadioButton1.Checked = True
        Datagriditem.DataSource = Nothing
        ' Dropping the customer and state keeps a later price or ICMS-ST lookup from using the
        ' previous quote's customer.
        Clientes = Nothing
        estado = Nothing
        ws_NumOrçamento = 0
        GravarOrçamento.Enabled = False
        LimparCampos()
    End Sub

    ''' <summary>
    ''' Clears only the item entry fields; resetting LançamentoEditado makes the next btngrava
    ''' insert a line rather than update the one last double-clicked.
    ''' </summary>
    Private Sub LimparCampos()
        For Each campo As TextBox In {txtproduto, txtdescricao, txtquantidade, txtUnitario, txtValor, txtestoque, txtcodigocliente}
            campo.Text = ""
        Next
        txtdesconto.Text = "0,00"
        ' When this text changes it fires txtdescontovr_TextChanged, so CalcularValor runs on the
        ' cleared fields and txtValor ends as 0,00 rather than blank.
        txtdescontovr.Text = "0"
        txtdataentrega.Text = ""
        LançamentoEditado = 0
    End Sub

    ''' <summary>The fields of an open quote; price, description and discount as the INI [Orcamento] allows.</summary>
    Private Sub HabilitarCampos()
        For Each campo As Control In {txtcodigo, txtproduto, txtquantidade, txtdataentrega, txtcodigocliente, btngrava}
            campo.Enabled = True
        Next
        ' Only an INI value reading S (in any case) enables the field; any other or missing value
        ' disables it.
        txtUnitario.Enabled = UCase(Fu_le_Meuini("Orcamento", "PermitirAlterarValor", 3)) = "S"
        txtdescricao.Enabled = UCase(Fu_le_Meuini("Orcamento", "PermitirAlterarDescricao", 3)) = "S"
        txtdesconto.Enabled = UCase(Fu_le_Meuini("Orcamento", "PermitirDesconto", 3)) = "S"
        txtdescontovr.Enabled = txtdesconto.Enabled
        GravarOrçamento.Enabled = True
    End Sub

    Private Sub Orcamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' F2 and F3 go through PerformClick, so the keys run exactly the buttons' handlers.
            Case Keys.F2 : btnPesquisaProdutos.PerformClick()
            Case Keys.F3 : btProcuraClientes.PerformClick()
        End Select
    End Sub

    Private Sub Campos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbPag.KeyPress, cmbresponsavel.KeyPress, cmbtipo.KeyPress, cmbtransportadora.KeyPress, txtdataentrega.KeyPress, txtcodigocliente.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            ' Enter is swallowed and focus moves forward in tab order, wrapping after the last
            ' control.
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>Number fields take digits and the decimal comma; Enter recomputes the line value and moves on.</summary>
    Private Sub Valores_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtquantidade.KeyPress, txtUnitario.KeyPress, txtdesconto.KeyPress, txtdescontovr.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            CalcularValor()
            SelectNextControl(sender, True, True, True, True)
        ElseIf Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "," Or e.KeyChar = Chr(8)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtdescontovr_TextChanged(sender As Object, e As EventArgs) Handles txtdescontovr.TextChanged
        CalcularValor()
    End Sub

    ''' <summary>Line value: quantity × unit price, less the discount in % and in R$.</summary>
    Private Sub CalcularValor()
        ' The percentage comes off the gross first, then the R$ amount: 3 × 10,00 = 30,00, less 5%
        ' (1,50) and less 2,00, gives 26,50.
        Dim bruto As Decimal = Número(txtquantidade.Text) * Número(txtUnitario.Text)
        txtValor.Text = FormatNumber(bruto - bruto * Número(txtdesconto.Text) / 100 - Número(txtdescontovr.Text), 2)
    End Sub

#End Region

#Region "Orçamento"

    ''' <summary>
    ''' Both boxes take only digits and Backspace. Enter on txtcodigo loads the customer; on
    ''' txtnumero it does nothing here, because txtnumero_KeyDown already opened the quote when the
    ''' key went down.
    ''' </summary>
    Private Sub Códigos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtnumero.KeyPress, txtcodigo.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            If sender Is txtcodigo Then CarregarCliente()
        ElseIf Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtnumero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtnumero.KeyDown
        If e.KeyCode = Keys.Enter Then AbrirOrçamento()
    End Sub

    Private Sub ProcurarOrçamento_Click(sender As Object, e As EventArgs) Handles ProcurarOrçamento.Click
        AbrirOrçamento()
    End Sub

    ''' <summary>The quote of txtnumero: header, customer and items.</summary>
    Private Sub AbrirOrçamento()
        If Val(txtnumero.Text) = 0 Then Exit Sub
        Dim orçamento As Model.Orçamentos = New BLL.Orçamentos().ConsultarOrçamentoPorNúmero(Val(txtnumero.Text))
        If orçamento Is Nothing Then
            MsgBox("Orçamento Não Localizado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The screen is cleared only once the quote is found, so a wrong number leaves it
        ' untouched; since LimparTela also empties txtnumero, the number is written back next.
        LimparTela()
        ws_NumOrçamento = orçamento.número
        txtnumero.Text = orçamento.número
        txtdata.Text = Format(orçamento.data, "dd/MM/yyyy")
        txtcodigo.Text = orçamento.cliente
        ' CarregarCliente fills Clientes, TxtTabela and estado, which the price and ICMS-ST
        ' lookups read later.
        CarregarCliente()
        SelecionarCódigo(cmbresponsavel, orçamento.vendedor)
        ws_vendedor = Val(orçamento.vendedor)
        ' Payment terms and carrier are stored as text and matched by description, while the
        ' salesperson is matched by código.
        cmbPag.Text = Trim(orçamento.condições)
        cmbtransportadora.Text = Trim(orçamento.Anotação1)
        TxtObs.Text = orçamento.Anotação5
        cmbtipo.Text = orçamento.Anotação3
        ' Label14 keeps the status caption; when no option has that text, RadioButton1, checked by
        ' LimparTela, stays selected.
        situacao = orçamento.Label14
        For Each opção As RadioButton In {RadioButton1, RadioButton2, RadioButton3, RadioButton4}
            If opção.Text = situacao Then opção.Checked = True
        Next
        ' Anotação2 keeps the validity date; text that is not a date leaves the picker as it was.
        If IsDate(orçamento.Anotação2) Then dtpVencimento.Value = CDate(orçamento.Anotação2)
        txtFrete.Text = FormatNumber(orçamento.frete, 2)
        ' Totals come last because calcula_total reads the number and txtFrete set above.
        HabilitarCampos()
        AtualizarGrid()
        calcula_total()
    End Sub

    ''' <summary>Saves the header with the columns the clone (ExplorarClientes.Button3_Click) writes.</summary>
    Private Sub GravarOrçamento_Click(sender As Object, e As EventArgs) Handles GravarOrçamento.Click
        ' Only a nonzero number and a non-blank customer code are required; the code is not
        ' checked against the customer table here.
        If Val(txtnumero.Text) = 0 Or Trim(txtcodigo.Text) = "" Then
            MsgBox("Informe o Número do Orçamento e o Cliente.", MsgBoxStyle.Information)
            Exit Sub
        End If
        For Each opção As RadioButton In {RadioButton1, RadioButton2, RadioButton3, RadioButton4}
            If opção.Checked Then situacao = opção.Text
        Next
        ws_vendedor = Val(cmbresponsavel.SelectedValue & "")
        calcula_total()
        ' An existing number is updated and a new one is inserted with that number; both
        ' statements put número last, so the same parameter list serves either.
        If New BLL.Orçamentos().ConsultarOrçamentoPorNúmero(Val(txtnumero.Text)) Is Nothing Then
            sql = "insert into orçamentos (data,cliente,vendedor,condições,Anotação1,Anotação5,Anotação3,Label14,Anotação2,Frete,número) values (?,?,?,?,?,?,?,?,?,?,?)"
        Else
            sql = "update orçamentos set data=?,cliente=?,vendedor=?,condições=?,Anotação1=?,Anotação5=?,Anotação3=?,Label14=?,Anotação2=?,Frete=? where número=?"
        End If
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        ' OLE DB binds ? by position, so this list must follow the column order of both
        ' statements. For SQL Server the freight's comma becomes a period (12,50 becomes 12.50),
        ' while Jet gets the text as typed. The carrier is cut to 30 characters.
        For Each valor As Object In {txtdata.Text, txtcodigo.Text, ws_vendedor, Trim(cmbPag.Text), Mid(cmbtransportadora.Text, 1, 30), TxtObs.Text,
                                      cmbtipo.Text, situacao, dtpVencimento.Text, If(TipoBcoDados = "SQL", txtFrete.Text.Replace(",", "."), txtFrete.Text), Val(txtnumero.Text)}
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
            ws_NumOrçamento = Val(txtnumero.Text)
            LogAlteracao(sql & " " & txtnumero.Text)
        Catch ex As Exception
            MsgBox("Erro ao Gravar Orçamento: " & Err.Description, MsgBoxStyle.Critical)
            LogErro(ex.Message)
        Finally
            Conexao.Close()
        End Try
    End Sub

    Private Sub btProcuraClientes_Click(sender As Object, e As EventArgs) Handles btProcuraClientes.Click
        Dim código As String = txtcodigo.Text
        ' CarregarCliente runs only if txtcodigo changed while the modal dialog was open, so
        ' closing the dialog without a choice keeps the loaded customer.
        ExplorarClientes.ShowDialog()
        If txtcodigo.Text <> código Then CarregarCliente()
    End Sub

    ''' <summary>The customer of txtcodigo: name, e-mail, price table (its situação) and the state of its address.</summary>
    Private Sub CarregarCliente()
        Clientes = OClientes.ConsultarClientePorCódigo(Trim(txtcodigo.Text))
        ' On a miss Clientes is already Nothing, while txtcliente, TxtTabela and estado keep their
        ' previous values.
        If Clientes Is Nothing Then
            MsgBox("Cliente Não Localizado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        txtcliente.Text = Clientes.RazaoSocial
        TxtEmail.Text = Trim(Clientes.Email)
        ' The customer's situação description names the price table CarregarProduto uses; no
        ' record means TABELA.
        Situação = OSituação.Consultarsituaçãoporcodigo(Val(Clientes.Situação))
        TxtTabela.Text = If(Situação Is Nothing, "TABELA", Situação.sit_descrição)
        Enderecos = OEnderecos.ConsultarEndereçoPorCódigo(Clientes.CodigoCliente, 1)
        ' estado, which VerificarRegrasAbastece needs, is set only when an address is found.
        If Enderecos IsNot Nothing Then estado = Oestados.ConsultarEstadoPorsigla(Enderecos.Estado)
        If txtproduto.Enabled Then txtproduto.Focus()
    End Sub

#End Region

#Region "Itens"

    Private Sub txtproduto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtproduto.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            CarregarProduto()
        End If
    End Sub

    Private Sub btnPesquisaProdutos_Click(sender As Object, e As EventArgs) Handles btnPesquisaProdutos.Click
        CarregarProduto()
    End Sub

    ''' <summary>
    ''' The product of txtproduto (code, barcode, reference or description) and its price: the customer's table
    ''' (A VISTA, PROMOÇÃO, else TABELA), or the customer's own price where INI [Orcamento] TabelaCliente is S.
    ''' </summary>
    Private Sub CarregarProduto()
        If Trim(txtproduto.Text) = "" Then Exit Sub
        ' Lookups run by code, barcode, reference and description in that order, and the first hit
        ' stops the rest.
        Produtos = OProdutos.ConsultarProdutoPorCódigo(txtproduto.Text)
        If Produtos Is Nothing Then Produtos = OProdutos.ConsultarProdutoPorcodBarras(Trim(txtproduto.Text))
        If Produtos Is Nothing Then Produtos = OProdutos.ConsultarProdutoPorreferência(Trim(txtproduto.Text))
        If Produtos Is Nothing Then Produtos = OProdutos.ConsultarProdutoPorDescrição(Trim(txtproduto.Text))
        If Produtos Is Nothing Then
            MsgBox("Produto Não Localizado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim unitário As Decimal
        ' Upper-casing lets "a vista" match; every other table name, TABELA included, takes
        ' estoque_tabela.
        Select Case TxtTabela.Text.ToUpper
            Case "A VISTA" : unitário = Produtos.estoque_avista
            Case "PROMOÇÃO" : unitário = Produtos.estoque_promocao
            Case Else : unitário = Produtos.estoque_tabela
        End Select
        ' A customer's own price, when the INI allows it and one exists, overrides the table
        ' price: a table price of 10,00 and an own price of 9,50 give 9,50.
        If UCase(Fu_le_Meuini("Orcamento", "TabelaCliente", 3)) = "S" And Clientes IsNot Nothing Then
            PreçosPorCliente = OPreçosPorCliente.ConsultarPreçoPorCódigoClienteProduto(Clientes.CodigoCliente, Trim(Produtos.estoque_codigo))
            If PreçosPorCliente IsNot Nothing Then unitário = PreçosPorCliente.valor
        End If
        txtproduto.Text = Trim(Produtos.estoque_codigo)
        txtdescricao.Text = Trim(Produtos.estoque_descrição)
        ' Available stock is shown for information only: 100 before, 20 in and 35 out show 85.
        txtestoque.Text = Produtos.Estoque_Anterior + Produtos.entradas - Produtos.Saídas
        txtUnitario.Text = FormatNumber(unitário, 2)
        If Número(txtquantidade.Text) = 0 Then txtquantidade.Text = "1"
        CalcularValor()
        txtquantidade.Focus()
    End Sub

    ''' <summary>Adds the entry fields as a line of the quote (or changes the line double-clicked).</summary>
    Private Sub btngrava_Click(sender As Object, e As EventArgs) Handles btngrava.Click
        ' A line needs an open quote and a product code; the quantity must then be above 0.
        If Val(txtnumero.Text) = 0 Or Trim(txtproduto.Text) = "" Then Exit Sub
        If Número(txtquantidade.Text) <= 0 Then
            MsgBox("Quantidade Inválida.", MsgBoxStyle.Information)
            Exit Sub
        End If
        CalcularValor()
        Dim bruto As Decimal = Número(txtquantidade.Text) * Número(txtUnitario.Text)
        ' Both discounts become one money amount, which is the value stored in descto: a 30,00
        ' gross and a 26,50 line value give 3,50.
        Dim desconto As Decimal = bruto - Número(txtValor.Text)
        ' DescontoMaximo is a percentage of the gross, and 0 or blank turns the check off. With a
        ' setting of 10 and a 30,00 gross, up to 3,00 passes, so 3,50 is refused.
        If Número(Fu_le_Meuini("Orcamento", "DescontoMaximo", 10)) > 0 And desconto > bruto * Número(Fu_le_Meuini("Orcamento", "DescontoMaximo", 10)) / 100 Then
            MsgBox("Desconto Acima do Máximo Permitido.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The delivery date is kept as its eight digits (ddMMyyyy); none is 00000000.
        Dim valores As New List(Of Object) From {txtproduto.Text, txtdescricao.Text, Número(txtquantidade.Text), Número(txtUnitario.Text), desconto,
                                                 If(txtdataentrega.Text.Trim = "", "00000000", txtdataentrega.Text), txtcodigocliente.Text, Val(txtnumero.Text)}
        ' The eight shared values match the first eight ? of both statements. The insert then
        ' appends the new Lançamento, read after Verificar_Lançamento, and Original, which is the
        ' unit price; the update appends the edited lançamento as its second key.
        If LançamentoEditado = 0 Then
            Verificar_Lançamento()
            sql = "insert into orça_itens (produto,descricao,qte,valor,descto,DataEntrega,Referência,número,lançamento,Original,pedido) values (?,?,?,?,?,?,?,?,?,?,'0')"
            valores.Add(Lançamento)
            valores.Add(Número(txtUnitario.Text))
        Else
            sql = "update orça_itens set produto=?,descricao=?,qte=?,valor=?,descto=?,DataEntrega=?,Referência=? where número=? and lançamento=?"
            valores.Add(LançamentoEditado)
        End If
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
            LogAlteracao(sql & " " & txtnumero.Text & " " & txtproduto.Text)
        Catch ex As Exception
            MsgBox("Erro ao Gravar Item: " & Err.Description, MsgBoxStyle.Critical)
            LogErro(ex.Message)
        Finally
            Conexao.Close()
        End Try
        ' These steps run after a failed write too, so the grid and totals show what the table
        ' really holds.
        LimparCampos()
        AtualizarGrid()
        calcula_total()
        txtproduto.Focus()
    End Sub

    Private Sub Datagriditem_DoubleClick(sender As Object, e As EventArgs) Handles Datagriditem.DoubleClick
        If Datagriditem.CurrentRow Is Nothing Then Exit Sub
        With Datagriditem.CurrentRow
            txtproduto.Text = .Cells("produto").Value & ""
            txtdescricao.Text = .Cells("descrição").Value & ""
            txtquantidade.Text = .Cells("quantidade").Value & ""
            txtUnitario.Text = FormatNumber(.Cells("valor unitário").Value, 2)
            ' The stored discount is one money amount, so the percentage resets to 0 and the whole
            ' amount goes to the R$ field: a line saved with 3,50 reopens as 0,00% and 3,50.
            txtdesconto.Text = "0,00"
            txtdescontovr.Text = FormatNumber(.Cells("desconto").Value, 2)
            ' 00000000, stored when there is no delivery date, shows as blank again.
            txtdataentrega.Text = Replace(.Cells("data de entrega").Value & "", "00000000", "")
            ' A nonzero LançamentoEditado makes the next btngrava update this line.
            LançamentoEditado = Val(.Cells("lançamento").Value & "")
        End With
        CalcularValor()
    End Sub

    Private Sub Datagriditem_KeyDown(sender As Object, e As KeyEventArgs) Handles Datagriditem.KeyDown
        If e.KeyCode = Keys.Delete Then ExcluirItem()
    End Sub

    ''' <summary>Deletes the grid's current line from the quote.</summary>
    Private Sub ExcluirItem()
        If Datagriditem.CurrentRow Is Nothing Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        sql = "delete from orça_itens where número = ? and lançamento = ?"
        cmd = New OleDbCommand(sql, Conexao)
        cmd.Parameters.AddWithValue("?", Val(txtnumero.Text))
        cmd.Parameters.AddWithValue("?", Datagriditem.CurrentRow.Cells("lançamento").Value)
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
            LogAlteracao(sql & " " & txtnumero.Text & " " & Datagriditem.CurrentRow.Cells("produto").Value)
        Catch ex As Exception
            MsgBox("Erro ao Excluir Item: " & Err.Description, MsgBoxStyle.Critical)
            LogErro(ex.Message)
        Finally
            Conexao.Close()
        End Try
        AtualizarGrid()
        calcula_total()
    End Sub

    ''' <summary>The quote's lines into Datagriditem, the current line kept.</summary>
    Public Sub AtualizarGrid()
        Dim atual As Object = Nothing
        ' The current line's lançamento is kept so the same line can be made current again after
        ' rebinding.
        If Datagriditem.CurrentRow IsNot Nothing Then atual = Datagriditem.CurrentRow.Cells("lançamento").Value
        Dim tabela As New DataTable
        ' The aliases are the column names that the double-click, delete and PDF code read, so
        ' they must stay. total is the gross qte*valor; the discount is taken off only in
        ' calcula_total and in the PDF.
        da = New OleDbDataAdapter("select produto, descricao as [descrição], qte as quantidade, valor as [valor unitário], Nz(descto,0) as desconto, qte*valor as total, " &
                                  "DataEntrega as [data de entrega], lançamento from orça_itens where número = ? order by lançamento", New OleDbConnection(ConnectionString))
        da.SelectCommand.Parameters.AddWithValue("?", Val(txtnumero.Text))
        da.Fill(tabela)
        Datagriditem.DataSource = tabela
        For Each linha As DataGridViewRow In Datagriditem.Rows
            If atual IsNot Nothing AndAlso linha.Cells("lançamento").Value.Equals(atual) Then Datagriditem.CurrentCell = linha.Cells(0)
        Next
    End Sub

    ''' <summary>Products (the quote's lines less discounts), then the quote total with freight and ICMS-ST.</summary>
    Public Sub calcula_total()
        Conexao = New OleDbConnection(ConnectionString)
        ' Each line counts as quantity × price less its discount, with Nz making a missing
        ' discount 0: lines of 30,00 less 3,50 and 12,00 give 38,50.
        cmd = New OleDbCommand("select sum(qte*valor-Nz(descto,0)) from orça_itens where número = ?", Conexao)
        cmd.Parameters.AddWithValue("?", Val(txtnumero.Text))
        Conexao.Open()
        Dim soma As Object = cmd.ExecuteScalar()
        Conexao.Close()
        txtTotalProduto.Text = FormatNumber(If(IsDBNull(soma), 0, soma), 2)
        ' Quote total: 38,50 in products, 15,00 freight and 0,00 ICMS-ST give 53,50.
        lbltotal.Text = FormatNumber(Número(txtTotalProduto.Text) + Número(txtFrete.Text) + Número(txtIcmsST.Text), 2)
    End Sub

#End Region

#Region "Pedido, impostos, e-mail, configuração"

    ''' <summary>Turns the selected lines into a sales order (with the freight as a line) and its header.</summary>
    Private Sub GerarPedido_Click(sender As Object, e As EventArgs) Handles GerarPedido.Click
        If Val(txtnumero.Text) = 0 Or Trim(txtcodigo.Text) = "" Then
            MsgBox("Favor Abrir o Orçamento.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' FullRowSelect, set on load, makes SelectedRows hold the lines chosen for the order.
        If Datagriditem.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Item.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If MsgBox("Confirma Geração do Pedido do Orçamento " & txtnumero.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        ' VerificarUltimoPedido and GravarItensDoPedido stop the flow by leaving ws_erro at 1; the
        ' header is written only after both pass.
        VerificarUltimoPedido()
        If ws_erro = 1 Then Exit Sub
        GravarItensDoPedido()
        If ws_erro = 1 Then Exit Sub
        Gravar_Header()
        MsgBox("Pedido Gerado: " & Pedido, MsgBoxStyle.Information)
    End Sub

    ''' <summary>The freight line's product: 01000 (FRETE(MP)), as the order screen posts freight.</summary>
    Private Function VerificarCódigoDoFrete() As Boolean
        ' CódigoFrete is set before the check, so it holds 01000 even when False is returned.
        CódigoFrete = "01000"
        If OProdutos.ConsultarProdutoPorCódigo(CódigoFrete) Is Nothing Then
            MsgBox("Produto de Frete Não Cadastrado: " & CódigoFrete, MsgBoxStyle.Critical)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' ICMS-ST of one line (Produtos) for the customer's state: the synezapro rule of its NCM there gives the tax
    ''' situation; a sale to another state with an interstate rate is estimated by the ST/DIFAL formulas.
    ''' </summary>
    Sub VerificarRegrasAbastece(ByVal valorproduto As Decimal)
        ' The outputs are zeroed first, so every early exit leaves a line with no ICMS-ST.
        ws_baseIcmsSubst = 0
        ws_valorIcmsSubst = 0
        vBCUFDest = 0 : vICMSUFDest = 0 : vICMSUFRemet = 0 : vFCPUFDest = 0
        ' The calculation needs a product, the customer's state and a customer; without them, or
        ' without a rule below, nothing is computed.
        If Produtos Is Nothing Or estado Is Nothing Or Clientes Is Nothing Then Exit Sub
        ' The rule is found by the NCM after EliminaPontoseBarras and by the customer's state
        ' abbreviation.
        syneza = oSyneza.ConsultarMvaPorNCM(EliminaPontoseBarras(Produtos.NCM), Trim(estado.Sigla))
        If syneza Is Nothing Then Exit Sub
        ' The NF-e tax situation is the first character of the product's SitTributária followed by
        ' the first three characters of the rule's CSON after EliminaPontoseBarras.
        ws_sitTribNfe = Mid(Produtos.SitTributária, 1, 1) & Mid(EliminaPontoseBarras(syneza.CSON), 1, 3)
        ws_PercIcms = estado.Icms
        ws_rpa = Número(Fu_le_Meuini("NotaFiscal", "RPA", 5))
        ' Only sales to a state other than the company's, with a state ICMS rate above 0, get
        ' ST/DIFAL; same-state sales keep the zeros.
        If ws_PercIcms > 0 And Trim(estado.Sigla) <> Trim(Empresas.Estado) Then
            If UCase(Fu_le_Meuini("NotaFiscal", "RegrasDifalPorDentro", 3)) = "S" Then
                calcular_Icms_ST_Difal_PorDentro_Orçamento(valorproduto)
            Else
                calcular_Icms_ST_Difal(valorproduto)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The quote as an A4 PDF, laid out as the order screen's quote print (051's ImprimindoOrçamentoA4): company,
    ''' customer, terms, carrier, lines and totals, saved as orçamento-número-usuário.pdf (the file the e-mail sends).
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        If Val(txtnumero.Text) = 0 Or Datagriditem.Rows.Count = 0 Then
            MsgBox("Favor Abrir o Orçamento.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Root.Reports lays the page out in millimetres: fs1 is 2 mm text, fs2 is 4 mm bold for
        ' the company, and Fonte3 is 2.5 mm Courier oblique for lines and totals.
        Dim report As New Root.Reports.Report(New Root.Reports.PdfFormatter())
        Dim p As New Root.Reports.Page(report)
        Dim font As New Root.Reports.FontDef(report, "Arial")
        Dim fs1 As New Root.Reports.FontPropMM(font, 2)
        Dim fs2 As New Root.Reports.FontPropMM(font, 4) : fs2.bBold = True
        Dim Fonte3 As New Root.Reports.FontPropMM(New Root.Reports.FontDef(report, Root.Reports.FontDef.StandardFont.CourierOblique), 2.5)
        Dim pn1 As New Root.Reports.PenPropMM(report, 0.2, Color.Black)
        If IO.File.Exists(App_Path() & "Imagens\Logo.jpg") Then p.AddCB_MM(30, 20, New Root.Reports.RepImageMM(App_Path() & "Imagens\Logo.jpg", 50.0, 20.0))
        p.AddCB_MM(5, New Root.Reports.RepString(fs2, Empresas.Empresa))
        p.AddCB_MM(9, New Root.Reports.RepString(fs1, Trim(Empresas.Endereço) & "," & Trim(Empresas.Numero) & " - " & Trim(Empresas.Bairro) & " - " & Trim(Empresas.Cidade) & " - " & Trim(Empresas.Estado) & " CEP:" & Trim(Empresas.Cep)))
        p.AddCB_MM(12, New Root.Reports.RepString(fs1, "Fone: " & Trim(Empresas.Fone) & " e-mail: " & Trim(Empresas.EndEntrega)))
        p.AddCB_MM(18, New Root.Reports.RepString(Fonte3, "Orçamento "))
        p.AddLT_MM(190, 4, New Root.Reports.RepString(fs1, Today))
        p.AddLT_MM(5, 20, New Root.Reports.RepLineMM(pn1, 200, 0))
        ' i is the vertical position in mm: the six header lines take 23 to 43, and i leaves the
        ' loop at 47.
        Dim i As Integer = 23
        For Each linha As String In {"Número: " & txtnumero.Text & "     Vendedor: " & cmbresponsavel.Text & "     Data: " & txtdata.Text,
                                     "Cliente: " & txtcodigo.Text & " - " & txtcliente.Text & "     e-mail: " & TxtEmail.Text,
                                     "Endereço: " & If(Enderecos Is Nothing, "", Trim(Enderecos.Rua) & ", " & Trim(Enderecos.Numero) & " - " & Trim(Enderecos.Bairro) & " - " & Trim(Enderecos.Cidade) & " - " & Trim(Enderecos.Estado) & " CEP: " & Trim(Enderecos.CEP)),
                                     "Obs: " & TxtObs.Text, "Condição Pagto: " & cmbPag.Text & "     Validade: " & dtpVencimento.Text, "Transportadora: " & cmbtransportadora.Text}
            p.AddLT_MM(5, i, New Root.Reports.RepString(fs1, linha))
            i += 4
        Next
        p.AddLT_MM(5, i, New Root.Reports.RepLineMM(pn1, 200, 0))
        ' Each entry is x|caption; Val reads the leading digits up to the bar, so 156|Valor
        ' Unitário puts that caption at x = 156 mm.
        For Each coluna As String In {"5|Qtde", "18|Código", "40|Descrição", "156|Valor Unitário", "176|Desconto", "199|Total"}
            p.AddLT_MM(Val(coluna), i + 2, New Root.Reports.RepString(fs1, Split(coluna, "|")(1)))
        Next
        i += 11
        For Each linha As DataGridViewRow In Datagriditem.Rows
            p.AddRT_MM(13, i, New Root.Reports.RepString(Fonte3, linha.Cells("quantidade").Value & ""))
            p.AddLT_MM(18, i, New Root.Reports.RepString(Fonte3, linha.Cells("produto").Value & ""))
            p.AddLT_MM(40, i, New Root.Reports.RepString(Fonte3, Mid(linha.Cells("descrição").Value & "", 1, 60)))
            p.AddRightMM(173, i + 2, New Root.Reports.RepString(Fonte3, Format(linha.Cells("valor unitário").Value, "###,##0.00")))
            p.AddRightMM(187, i + 2, New Root.Reports.RepString(Fonte3, Format(linha.Cells("desconto").Value, "###,##0.00")))
            ' The grid's total is gross, so the discount comes off here: 30,00 less 3,50 prints
            ' 26,50.
            p.AddRightMM(205, i + 2, New Root.Reports.RepString(Fonte3, Format(linha.Cells("total").Value - linha.Cells("desconto").Value, "###,##0.00")))
            i += 5
            ' A line that reaches 281 mm starts a new page at 6 mm; the totals follow on whichever
            ' page is current.
            If i >= 281 Then
                p = New Root.Reports.Page(report)
                i = 6
            End If
        Next
        p.AddLT_MM(5, i, New Root.Reports.RepLineMM(pn1, 200, 0))
        ' Each entry is label|amount, printed right-aligned at 188 and 205 mm, 4 mm apart, from
        ' the screen's formatted totals.
        For Each total As String In {"SubTotal    R$ |" & txtTotalProduto.Text, "Frete    R$ |" & txtFrete.Text, "ICMS ST    R$ |" & txtIcmsST.Text, "Total     R$ |" & lbltotal.Text}
            i += 4
            p.AddRightMM(188, i, New Root.Reports.RepString(Fonte3, Split(total, "|")(0)))
            p.AddRightMM(205, i, New Root.Reports.RepString(Fonte3, Split(total, "|")(1)))
        Next
        p.AddLT_MM(5, i + 25, New Root.Reports.RepLineMM(pn1, 80, 0))
        p.AddLT_MM(5, i + 30, New Root.Reports.RepString(Fonte3, "ASSINATURA E NOME LEGÍVEL DO CLIENTE"))
        ' The number is followed directly by the user code (quote 42 and user 7 give
        ' orçamento-427.pdf); enviarEmail builds the same name, so both must change together.
        Dim arquivo As String = App_Path() & "orçamento-" & Trim(txtnumero.Text) & CódigoDoUsuário & ".pdf"
        Try
            report.Save(arquivo)
            ' Process.Start opens the file with the system's PDF viewer; a failed save and a
            ' missing viewer both land in the catch.
            Process.Start(arquivo)
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Orçamento, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
    End Sub

    ''' <summary>Mails the quote's printout (orçamento-número-usuário.pdf) to the customer's e-mail.</summary>
    Private Sub enviarEmail_Click(sender As Object, e As EventArgs) Handles enviarEmail.Click
        If Val(txtnumero.Text) = 0 Or Trim(TxtEmail.Text) = "" Then
            MsgBox("Informe o Orçamento e o e-mail do Cliente.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim arquivo As String = App_Path() & "orçamento-" & Trim(txtnumero.Text) & CódigoDoUsuário & ".pdf"
        ' A missing file is produced by running the print, which also opens the viewer.
        If Not IO.File.Exists(arquivo) Then ToolStripButton1.PerformClick()
        If Not IO.File.Exists(arquivo) Then
            MsgBox("Orçamento Não Impresso: " & arquivo, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim email As New Email
        email.EnviaEmail(Trim(TxtEmail.Text), "Orçamento " & Trim(txtnumero.Text) & " - " & Empresas.Empresa,
                         "Segue em anexo o orçamento " & Trim(txtnumero.Text) & ".", arquivo, Trim(txtnumero.Text))
    End Sub

    Private Sub btnConfig_Click(sender As Object, e As EventArgs) Handles btnConfig.Click
        ' CarregaEstoqueIni runs first, then frmsenha opens modally and holds the quote screen
        ' until it closes.
        Ferramentas.CarregaEstoqueIni()
        frmsenha.ShowDialog()
    End Sub

#End Region

End Class
