' Drives part of the customer-record form: it deletes a phone of the loaded customer, clears
' lookup codes when a combo's text is emptied, switches the active company, steps through
' customers by code and opens other modules with command-line arguments. The handlers share
' form-level state rather than passing values: Conexao, cmd, MySql/Sql and the readers are
' reassigned on each call, and CódigoDoCliente and CódigoDaEmpresa carry the current customer and
' company between handlers. Navigation finds a neighbouring code with MIN/MAX queries and then
' loads that record through LocalizaCliente. TipoBcoDados, set when a company is loaded, selects
' the SQL dialect used by the delete and by the customer count.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb

Partial Public Class CadClientes
    Inherits System.Windows.Forms.Form

#Region "Botões Cadastro"

    ''' <summary>
    ''' Deletes one phone of the loaded customer. It uses cell 3 of the first selected row as the
    ''' text in the confirmation and cell 1 as the phone's key. After the delete it calls
    ''' VerificarDataGridFone.
    ''' </summary>
    Private Sub ExcluirTelefone_Click(sender As Object, e As EventArgs) Handles ExcluirTelefone.Click
        'Faz uma pergunta se deseja realmente excluir o Telefone selecionado
        'e caso responda que SIM, deleta o Telefone,
        'mas se a resposta for NÃO cancela a exclusão
        If txtCodigoCliente.Text = "" Then
            Exit Sub
        End If

        If DataGridViewTelefones.SelectedCells.Count = 0 Then
            MsgBox("Favor Selecionar Telefone Para Excluir.", MsgBoxStyle.Information)
            Exit Sub
        End If

        If MsgBox("Confirma Exclusão Do Telefone: " & DataGridViewTelefones.SelectedRows(0).Cells(3).Value & "?", MsgBoxStyle.YesNo) = vbNo Then
            Exit Sub
        End If

        ' A key of zero gets the same message as having no selection, so nothing is deleted.
        ws_TipoFone = DataGridViewTelefones.SelectedRows(0).Cells(1).Value
        If ws_TipoFone = 0 Then
            MsgBox("Favor Selecionar Telefone Para Excluir.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' SQL Server's DELETE does not accept "*", while the Jet/Access syntax does. Every
        ' TipoBcoDados value other than "SQL" gets the Jet form.
        If TipoBcoDados = "SQL" Then
            MySql = " delete  from telefones where codcli=? and codigo = ?"
        Else
            MySql = " delete * from telefones where codcli=? and codigo = ?"
        End If
        ' OleDb binds "?" markers by position, not by name. The parameters must be added in the
        ' same order as the markers, codcli before codigo, or the key values would be swapped.
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("codcli", txtCodigoCliente.Text)
        cmd.Parameters.AddWithValue("codigo", ws_TipoFone)
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        Conexao.Close()
        MsgBox("Registro Excluido.", MsgBoxStyle.Information)
        VerificarDataGridFone()
    End Sub

#End Region

#Region "Combos"

    ''' <summary>
    ''' Each combo handler below follows the same rule. Blank text resets the matching ws_ code to
    ''' 0, and a non-blank selection leaves the code as it was, because the Else branch is empty.
    ''' </summary>
    Private Sub txtVendedor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendedor.SelectedIndexChanged
        If Microsoft.VisualBasic.Trim(txtVendedor.Text) = "" Then
            ws_codVendedor = 0
        Else
        End If
    End Sub

    ''' <summary>
    ''' txtRepresentante may be filled from either Profissão or Vendedores, depending on the
    ''' Profissao setting read during the company switch. In either case, blank text zeroes
    ''' ws_codRepresentante.
    ''' </summary>
    Private Sub txtRepresentante_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRepresentante.SelectedIndexChanged
        If Microsoft.VisualBasic.Trim(txtRepresentante.Text) = "" Then
            ws_codRepresentante = 0
        Else
        End If
    End Sub

    Private Sub txtClassificação_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtClassificação.SelectedIndexChanged
        If Trim(txtClassificação.Text) = "" Then
            ws_CodClassificação = 0
        Else
        End If
    End Sub

    Private Sub txtSeguimento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSeguimento.SelectedIndexChanged
        If Trim(txtSeguimento.Text) = "" Then
            ws_CodSeguimento = 0
        Else
        End If
    End Sub

    Private Sub txtRegiao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRegiao.SelectedIndexChanged
        If Trim(txtRegiao.Text) = "" Then
            ws_CodRegião = 0
        Else
        End If
    End Sub

    Private Sub txtSituacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSituacao.SelectedIndexChanged
        If Trim(txtSituacao.Text) = "" Then
            ws_CodSituação = 0
        Else
        End If
    End Sub

    Private Sub txtCondiçãoPagamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtCondiçãoPagamento.SelectedIndexChanged
        If Trim(txtCondiçãoPagamento.Text) = "" Then
            ws_CodCondPagto = 0
        Else
        End If
    End Sub

#End Region

#Region "Abas"

    Private Sub txtCodigoCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCodigoCliente.TextChanged

    End Sub

    Private Sub btSocio_Click(sender As Object, e As EventArgs) Handles btSocio.Click
        If File.Exists(App_Path() & "\Socios.exe") Then
            Process.Start("socios.exe", txtCodigoCliente.Text & " " & CódigoDaEmpresa)
        Else
            MsgBox("Módulo Sócios, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub DataGridViewContatos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewContatos.CellContentClick

    End Sub


#End Region

    Private Sub ComboEmpresas_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Loads the company for CódigoDaEmpresa and falls back to company 1 if it is not found. If
    ''' neither exists, it ends the application with End. It then copies the company's database
    ''' settings and fills comboEmpresas from every row of the empresa table.
    ''' </summary>
    Private Sub CarregarEmpresas()
        Empresas = Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)


        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = Oempresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
        End If

        EmpresaFantasia = Empresas.Fantasia
        ' TipoBcoDados changes only for "SQL" or "POSTGRESQL". Any other stored value leaves the
        ' variable as it was before the call.
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"

        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        TipoDataSql = Empresas.TipoDataSQL

        Dim cona As New OleDbConnection()

        ' The company list always comes from empresa.mdb through the Jet 4.0 provider, whatever
        ' database type the company itself uses.
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        cona = New OleDbConnection(ConnectionStringEmpresa)
        If cona.State = ConnectionState.Closed Then
            cona.Open()
        End If
        MySql = "select * from empresa "
        cmd = New OleDbCommand(MySql, cona)
        Dim adp As New OleDbDataAdapter(MySql, cona)
        Dim ds As New DataSet
        ' The table is filled as "Empresas" but read back as "empresas". DataSet table lookup
        ' ignores case when only one table matches, so both names refer to the same table.
        adp.Fill(ds, "Empresas")

        ' ValueMember and DisplayMember are set before DataSource, so the binding picks them up as
        ' soon as the list is attached.
        comboEmpresas.ValueMember = "código"
        comboEmpresas.DisplayMember = "Fantasia"
        comboEmpresas.DataSource = ds.Tables("empresas")

        ' Setting Text selects the item whose display text matches. When that changes the
        ' selection, SelectedIndexChanged fires and the company-switch handler below runs.
        comboEmpresas.Text = Empresas.Fantasia
        comboEmpresas.Text = EmpresaFantasia

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Switches the active company to the one whose trade name is shown in comboEmpresas. It
    ''' updates CódigoDaEmpresa, calls AbreBancoDados and LimparCaixas, and only then refills every
    ''' lookup combo.
    ''' </summary>
    Private Sub comboEmpresas_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles comboEmpresas.SelectedIndexChanged

        ' The company is found by its trade name, so trade names must be unique for the switch to
        ' pick the right company. One that matches none (a blank trade name) keeps the current company.
        Empresas = Oempresas.ConsultarEmpresaPorFantasia(comboEmpresas.Text.Trim)
        ' When no company matches, Empresas is read again for the unchanged CódigoDaEmpresa. The
        ' code and the object stay in step, and the database and combos are left as they were.
        If Empresas Is Nothing Then
            MsgBox("erro ao ler empresas(fantasia)", MsgBoxStyle.Critical)
            Empresas = Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
            Exit Sub
        End If

        CódigoDaEmpresa = Empresas.Código

        AbreBancoDados(CódigoDaEmpresa)
        LimparCaixas()


        EncheCombo("Vendedores", "código", "nome", "select código,nome from vendedores order by nome", txtVendedor)

        ' If the Profissao entry under Sistema equals "S" (any case, because of UCase), the
        ' representative combo lists professions. Otherwise it lists the salespeople again.
        If UCase(Fu_le_Meuini("Sistema", "Profissao", 3)) = "S" Then
            EncheCombo("Profissão", "código", "descrição", "select código,descrição from profissão order by descrição", txtRepresentante)
        Else
            EncheCombo("Vendedores", "código", "nome", "select código,nome from vendedores order by nome", txtRepresentante)
        End If

        EncheCombo("Seguimento", "seg_codigo", "seg_descrição", "select * from seguimento order by seg_descrição ", txtSeguimento)

        EncheCombo("Regiao", "codigo", "descricao", "select * from regiao order by descricao", txtRegiao)

        EncheCombo("situação", "sit_codigo", "sit_descrição", "select * from situação order by sit_descrição", txtSituacao)

        EncheCombo("condições", "código", "descrição", "select * from condições order by descrição", txtCondiçãoPagamento)

        EncheCombo("classificação", "class_codigo", "class_descrição", "select * from classificação order by class_descrição", txtClassificação)

        ' The customer count is shown only for non-SQL databases. With "SQL" the branch is empty
        ' and tab 0 keeps its previous caption.
        If TipoBcoDados = "SQL" Then

        Else

            MySql = "select count(codigocliente) as QteClientes from clientes "
            cmd = New OleDbCommand(MySql, Conexao)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            myDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDR.Read Then
                ' The count becomes the first tab's caption. For example, a count of 250 gives
                ' "250 Clientes ".
                TabControl1.TabPages.Item(0).Text = myDR("QteClientes") & " Clientes "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves to the customer with the lowest code. It stores that code in CódigoDoCliente, which
    ''' the next and previous buttons use as their starting point, and loads the record by "Código".
    ''' </summary>
    Private Sub btnPrimeiro_click(sender As Object, e As EventArgs) Handles BtnPrimeiro.Click

        Conexao = New OleDbConnection(ConnectionString)

        Sql = "select top 1 min(codigocliente) AS Codigo from clientes "

        cmd = New OleDbCommand(Sql, Conexao)

        Try

            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            ' With CommandBehavior.CloseConnection, closing myDrCli in Finally also closes
            ' Conexao.
            myDrCli = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If myDrCli.Read Then
                CódigoDoCliente = myDrCli("codigo")
                LocalizaCliente(myDrCli("codigo"), "Código")
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            myDrCli.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the customer with the highest code. TOP 1 adds nothing here, because an aggregate
    ''' with no GROUP BY already returns a single row.
    ''' </summary>
    Private Sub BtnÚltimo_Click(sender As Object, e As EventArgs) Handles BtnÚltimo.Click
        Conexao = New OleDbConnection(ConnectionString)

        Sql = "select top 1 max(codigocliente) AS Codigo from clientes "

        cmd = New OleDbCommand(Sql, Conexao)
        Try
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            myDrCli = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDrCli.Read Then
                ' Val turns the value into a number. For example, "120" becomes 120.
                CódigoDoCliente = Val(myDrCli("codigo"))
                LocalizaCliente(myDrCli("codigo"), "Código")
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            myDrCli.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the smallest code above the current one. With codes 5, 9 and 12 and a current code of
    ''' 9, MIN gives 12. At the last customer MIN returns NULL, and the IsDBNull check keeps the
    ''' current record.
    ''' </summary>
    Private Sub BtnPróximo_Click(sender As Object, e As EventArgs) Handles BtnPróximo.Click
        BtnPróximo.Enabled = False

        Conexao = New OleDbConnection(ConnectionString)

        ' CódigoDoCliente is written straight into the SQL text, so it must hold a number. A
        ' current code of 9 gives "where codigocliente > 9".
        Sql = "select top 1 min(codigocliente) AS Codigo from clientes where codigocliente > " & CódigoDoCliente

        Try
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(Sql, Conexao)

            myDrCli = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDrCli.Read Then
                If Not IsDBNull(myDrCli("codigo")) Then
                    CódigoDoCliente = myDrCli("codigo")
                    LocalizaCliente(myDrCli("codigo"), "Código")
                End If
            End If
        Catch ex As Exception
            MsgBox(Err.Description)

        Finally
            myDrCli.Close()
        End Try

        ' The button stays disabled while the query and record load run, and is re-enabled when
        ' they finish.
        BtnPróximo.Enabled = True
    End Sub

    ''' <summary>
    ''' Finds the largest code below the current one. With codes 5, 9 and 12 and a current code of
    ''' 9, MAX gives 5. At the first customer the NULL result leaves the record unchanged.
    ''' </summary>
    Private Sub BtnAnterior_Click(sender As Object, e As EventArgs) Handles BtnAnterior.Click
        BtnAnterior.Enabled = False
        Conexao = New OleDbConnection(ConnectionString)

        Sql = "select top 1 max(codigocliente) AS Codigo from clientes where codigocliente <" & CódigoDoCliente

        Try
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(Sql, Conexao)

            myDrCli = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDrCli.Read Then
                If Not IsDBNull(myDrCli("codigo")) Then
                    CódigoDoCliente = myDrCli("codigo")
                    LocalizaCliente(myDrCli("codigo"), "Código")
                End If
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
            ' The button is re-enabled both in Catch and after the Try, so it ends up enabled on
            ' either path.
            BtnAnterior.Enabled = True
        Finally
            myDrCli.Close()
        End Try
        BtnAnterior.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the Recebimentos module for the selected financial entry. Focus returns to the grid in
    ''' every branch, including when no row is selected or the module is not found.
    ''' </summary>
    Private Sub BtFinanceiro_Click(sender As Object, e As EventArgs) Handles BtFinanceiro.Click
        If DataGridViewFinanceiro.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Lançamento.", MsgBoxStyle.Critical)
        ElseIf File.Exists(App_Path() & "\Recebimentos.ex") Then
            ' Recebimentos takes, in order: the company, the user, a function code and the title
            ' (column 0), separated by spaces.
            Process.Start(App_Path() & "\Recebimentos.ex", CódigoDaEmpresa & " " & CódigoDoUsuário & " 12 " & DataGridViewFinanceiro.SelectedRows(0).Cells(0).Value)
        Else
            MsgBox("Módulo Recebimentos, Não Encontrado.", MsgBoxStyle.Critical)
        End If

        DataGridViewFinanceiro.Focus()
    End Sub

    ''' <summary>
    ''' Pressing Enter (character 13) looks up the transport by code. Val turns non-numeric text
    ''' into a number, so "12a" gives 12 and "abc" gives 0.
    ''' </summary>
    Private Sub TxtCódigoTransporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCódigoTransporte.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            LocalizaTransporte(Val(TxtCódigoTransporte.Text), "Código")

        End If
    End Sub

    ''' <summary>
    ''' A double-click on this grid, and on the address and phone grids below, runs the matching
    ''' edit button's Click handler through PerformClick.
    ''' </summary>
    Private Sub DataGridViewContatos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewContatos.CellDoubleClick
        btContatos.PerformClick()
    End Sub

    Private Sub DataGridViewEndereços_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewEndereços.CellClick

    End Sub

    Private Sub DataGridViewEndereços_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewEndereços.CellDoubleClick
        btEnderecos.PerformClick()
    End Sub

    Private Sub DataGridViewTelefones_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewTelefones.CellDoubleClick
        btTelefones.PerformClick()
    End Sub

    Private Sub DataGridViewEndereços_TabIndexChanged(sender As Object, e As EventArgs) Handles DataGridViewEndereços.TabIndexChanged

    End Sub

    Private Sub DataGridViewCompras_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewCompras.CellClick

    End Sub

    Private Sub DataGridViewCompras_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewCompras.CellContentClick

    End Sub

    Private Sub DataGridViewCompras_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewCompras.CellDoubleClick

    End Sub

    Private Sub DataGridViewCompras_GotFocus(sender As Object, e As EventArgs) Handles DataGridViewCompras.GotFocus

    End Sub

    Private Sub TabControl3_Selected(sender As Object, e As TabControlEventArgs) Handles TabControl3.Selected

    End Sub

    Private Sub TabControl3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl3.SelectedIndexChanged

    End Sub

    Private Sub txtRG_TextChanged(sender As Object, e As EventArgs) Handles txtRG.TextChanged

    End Sub

    ''' <summary>
    ''' Enter is marked handled so the masked box does not process it, then sent on as Tab, which
    ''' moves focus to the next control.
    ''' </summary>
    Private Sub txtNascimento_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles txtNascimento.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNascimento_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles txtNascimento.MaskInputRejected

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' Button3 only calls VerificarDataGridviewFinanceiro for the financial grid.
        VerificarDataGridviewFinanceiro()
    End Sub

    Private Sub txtNome_TextChanged(sender As Object, e As EventArgs) Handles txtNome.TextChanged

    End Sub

    Private Sub txtSobrenome_TextChanged(sender As Object, e As EventArgs) Handles txtSobrenome.TextChanged

    End Sub

    Private Sub txtCPf_TextChanged(sender As Object, e As EventArgs) Handles txtCPf.TextChanged

    End Sub

    Private Sub DataGridViewEndereços_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewEndereços.CellContentClick

    End Sub

    Private Sub DataGridViewFinanceiro_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewFinanceiro.CellContentClick

    End Sub

    Private Sub DataGridViewFinanceiro_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewFinanceiro.CellDoubleClick

    End Sub

    Private Sub DataGridViewPedidos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewPedidos.CellContentClick

    End Sub

    Private Sub DataGridViewPedidos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewPedidos.CellDoubleClick

    End Sub

    Private Sub DataGridViewPedidos_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewPedidos.CellMouseClick

    End Sub

    Private Sub DataGridViewPedidos_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridViewPedidos.MouseClick

    End Sub

    Private Sub MenuContextoPedidos_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MenuContextoPedidos.Opening

    End Sub

    ''' <summary>
    ''' Starts pedidos.ex with the fixed arguments "01 01" followed by the trimmed "número" cell of
    ''' the selected row. A blank number opens nothing.
    ''' </summary>
    Private Sub AbrirPedido_Click(sender As Object, e As EventArgs) Handles AbrirPedido.Click
        If DataGridViewPedidos.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
        Else
            If Trim(DataGridViewPedidos.SelectedRows(0).Cells("número").Value) = "" Then
                Exit Sub
            Else
                ' Passing False as Wait makes Shell return at once, so the form stays usable while
                ' the other program runs minimized.
                Shell(App_Path() & "\pedidos.ex 01 01 " & Trim(DataGridViewPedidos.SelectedRows(0).Cells("número").Value), AppWinStyle.MinimizedFocus, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as AbrirPedido, but it sends the selected row's product code to produtos.ex.
    ''' </summary>
    Private Sub AbrirProduto_Click(sender As Object, e As EventArgs) Handles AbrirProduto.Click
        If DataGridViewPedidos.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Pedido.", MsgBoxStyle.Critical)
        Else
            If Trim(DataGridViewPedidos.SelectedRows(0).Cells("Produto").Value) = "" Then
                Exit Sub
            Else
                Shell(App_Path() & "\produtos.ex 01 01 " & Trim(DataGridViewPedidos.SelectedRows(0).Cells("produto").Value), AppWinStyle.MinimizedFocus, False)
            End If
        End If
    End Sub

    Private Sub MenuContextoNotas_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MenuContextoNotas.Opening

    End Sub

    Private Sub DataGridViewNotaFiscal_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewNotaFiscal.CellContentClick

    End Sub

    Private Sub DataGridViewNotaFiscal_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewNotaFiscal.CellMouseClick

    End Sub

    ''' <summary>
    ''' Same pattern for invoices: the "Número" cell of the selected invoice row is passed to
    ''' NotaFiscal.ex after "01 01".
    ''' </summary>
    Private Sub AbrirNFe_Click(sender As Object, e As EventArgs) Handles AbrirNFe.Click
        If DataGridViewNotaFiscal.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
        Else
            If Trim(DataGridViewNotaFiscal.SelectedRows(0).Cells("Número").Value) = "" Then
                Exit Sub
            Else
                Shell(App_Path() & "\NotaFiscal.ex 01 01 " & Trim(DataGridViewNotaFiscal.SelectedRows(0).Cells("Número").Value), AppWinStyle.MinimizedFocus, False)
            End If
        End If
    End Sub

End Class
