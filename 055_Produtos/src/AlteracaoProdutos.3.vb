Imports System.Data.OleDb
Partial Public Class AlteracaoProdutos
    Inherits System.Windows.Forms.Form

    Private Sub AtualizarCest()
    End Sub
    Private Sub ProcessarCest()
        ' Dir returns an empty string when the file does not exist, so a missing cest.mdb in the
        ' application folder stops the import before any connection is opened.
        If Dir(ModuloProduto.App_Path() & "\" & "cest.mdb") = "" Then
            MsgBox("Arquivo CEST.MDB Não Localizado em " & ModuloProduto.App_Path(), MsgBoxStyle.Critical)
            Exit Sub
        Else

            ' The import changes every product that matches a listed NCM, so it only goes ahead
            ' when the user answers Yes.
            If MsgBox("Deseja Importar Cest padrão para todos os produtos ? , Esta Operação Poderá Levar Alguns Minutos para Processar, Confirma?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            Dim Totalcaracter As Integer
            ModuloProduto.ConexaoCest = New OleDb.OleDbConnection(ModuloProduto.ConnectionStringCest)

            ' Rows with an empty ncm are skipped because an empty prefix would give a length of
            ' zero. Sorting by ncm puts shorter prefixes before longer ones that extend them, such
            ' as 8708 before 870899. A product matching both is therefore written last by the
            ' longer, more specific prefix.
            ModuloProduto.MySql = "select cest,ncm from cest where ncm <> '' order by ncm "

            ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.ConexaoCest)
            ModuloProduto.cmd.Connection.Open()
            ' CloseConnection ties ConexaoCest to the reader, so closing the reader also closes
            ' the cest database connection.
            ModuloProduto.MyDR = ModuloProduto.cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' With no rows the reader is closed and the method returns before the wait cursor is
            ' set, so the cursor never needs restoring on this path.
            If Not ModuloProduto.MyDR.HasRows Then
                MsgBox("Cest Não Encontrados.", MsgBoxStyle.Information)
                ModuloProduto.MyDR.Close()
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            ModuloProduto.Msg = " " & vbNewLine
            ModuloProduto.Msg = "Processo: Cest" & vbNewLine
            ModuloProduto.Msg = " " & vbNewLine
            ' Products are updated on a second connection because ConexaoCest stays busy with the
            ' open reader for the whole loop.
            ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
            Do While ModuloProduto.MyDR.Read
                ' The length of this row's NCM sets how many leading characters of each product's
                ' ncm are compared. For example, a CEST row with ncm 8708 gives 4, so a product
                ' with ncm 87089990 matches because mid(ncm,1,4) is 8708.
                Totalcaracter = Len(ModuloProduto.MyDR("ncm"))
                ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
                Try
                    ModuloProduto.cmd.Connection.Open()
                    ' Only the prefix length is built into the text. The CEST value and the NCM go
                    ' in as positional parameters, and OleDb binds them by order, so cest must be
                    ' added before ncm.
                    ModuloProduto.MySql = " update produtos set cest = ?  " & _
                                          " where mid(ncm,1," & Totalcaracter & ") = ?   "
                    Dim cmdCest As New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
                    cmdCest.Parameters.AddWithValue("?", ModuloProduto.MyDR("cest").ToString())
                    cmdCest.Parameters.AddWithValue("?", ModuloProduto.MyDR("ncm").ToString())
                    ModuloProduto.cmd2 = cmdCest
                    ModuloProduto.cmd2.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failed update is reported with its NCM and the loop then moves on to the
                    ' next CEST row, so one bad row does not stop the import.
                    MsgBox("Erro Atualizando Cest, para o NCM: " & ModuloProduto.MyDR("ncm") & " " & Err.Description)
                End Try
                ' The product connection is closed after every row so that the next pass can open
                ' it again in its Try block.
                ModuloProduto.Conexao.Close()
            Loop

            ModuloProduto.ConexaoCest.Close()
            ModuloProduto.Conexao.Close()
            ModuloProduto.MyDR.Close()
        End If
        Cursor = Cursors.Default
        ' This confirmation is only reached after the loop, because every earlier exit leaves the
        ' method first.
        MsgBox("Operação Conluída.", MsgBoxStyle.Information)
    End Sub
    Public Sub BackupPreços()
        ' With no price type ticked there is nothing to record, so no query is run.
        If CheckPrecoAVista.Checked = False And CheckPrecoPromocao.Checked = False And CheckPrecoTabela.Checked = False And ChkPrecoAtacado.Checked = False Then
            Exit Sub
        End If
        ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
        ' The range comes from the two code boxes after trimming. Both ends are included by
        ' between, and if the first code is greater than the second, no rows come back.
        ModuloProduto.MySql = " select * from produtos where estoque_codigo between ? and ?"
        Dim cmdBusca As New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
        cmdBusca.Parameters.AddWithValue("?", Trim(txtCodigo1.Text))
        cmdBusca.Parameters.AddWithValue("?", Trim(txtCodigo2.Text))
        ModuloProduto.cmd = cmdBusca
        Try
            ModuloProduto.cmd.Connection.Open()
            ' The reader keeps cmdBusca's connection open while it runs. For that reason each
            ' insert below builds its own connection and closes it straight away.
            ModuloProduto.MyDR = ModuloProduto.cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If ModuloProduto.MyDR.HasRows Then
                Do While ModuloProduto.MyDR.Read
                    ' Each ticked price type adds one row per product. For example, 3 products
                    ' with A Vista and Tabela ticked give 6 rows in preços.
                    If CheckPrecoAVista.Checked = True Then
                        ModuloProduto.MySql = " insert into preços(produto,descrição,valor,alteração,hora) values (?,'Avista',?,?,?)"
                        ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
                        ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
                        ModuloProduto.cmd.Parameters.AddWithValue("?", Convert.ToString(ModuloProduto.MyDR("estoque_codigo")))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", Convert.ToString(ModuloProduto.MyDR("estoque_avista")))
                        ' The date and the time of day are stored as text in separate columns.
                        ' They are taken again for each insert, so the rows for one product can
                        ' differ in the time.
                        ModuloProduto.cmd.Parameters.AddWithValue("?", CStr(Today))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", CStr(TimeOfDay))
                        ModuloProduto.cmd.Connection.Open()
                        ModuloProduto.cmd.ExecuteNonQuery()
                        ModuloProduto.Conexao.Close()
                    End If
                    If CheckPrecoPromocao.Checked = True Then
                        ModuloProduto.MySql = " insert into preços(produto,descrição,valor,alteração,hora) values (?,'Promocao',?,?,?)"
                        ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
                        ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
                        ModuloProduto.cmd.Parameters.AddWithValue("?", Convert.ToString(ModuloProduto.MyDR("estoque_codigo")))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", Convert.ToString(ModuloProduto.MyDR("estoque_promocao")))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", CStr(Today))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", CStr(TimeOfDay))
                        ModuloProduto.cmd.Connection.Open()
                        ModuloProduto.cmd.ExecuteNonQuery()
                        ModuloProduto.Conexao.Close()
                    End If

                    If CheckPrecoTabela.Checked = True Then
                        ModuloProduto.MySql = " insert into preços(produto,descrição,valor,alteração,hora) values (?,'Tabela',?,?,?)"
                        ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
                        ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
                        ModuloProduto.cmd.Parameters.AddWithValue("?", Convert.ToString(ModuloProduto.MyDR("estoque_codigo")))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", Convert.ToString(ModuloProduto.MyDR("estoque_tabela")))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", CStr(Today))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", CStr(TimeOfDay))
                        ModuloProduto.cmd.Connection.Open()
                        ModuloProduto.cmd.ExecuteNonQuery()
                        ModuloProduto.Conexao.Close()
                    End If

                    If ChkPrecoAtacado.Checked = True Then
                        ModuloProduto.MySql = " insert into preços(produto,descrição,valor,alteração,hora) values (?,'Atacado',?,?,?)"
                        ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
                        ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
                        ModuloProduto.cmd.Parameters.AddWithValue("?", Convert.ToString(ModuloProduto.MyDR("estoque_codigo")))
                        ' The Atacado row takes its value from estoque_desconto, unlike the other
                        ' three types, which read a column of their own name.
                        ModuloProduto.cmd.Parameters.AddWithValue("?", Convert.ToString(ModuloProduto.MyDR("estoque_desconto")))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", CStr(Today))
                        ModuloProduto.cmd.Parameters.AddWithValue("?", CStr(TimeOfDay))
                        ModuloProduto.cmd.Connection.Open()
                        ModuloProduto.cmd.ExecuteNonQuery()
                        ModuloProduto.Conexao.Close()
                    End If
                Loop

            End If
            ModuloProduto.MyDR.Close()
            ' By this point Conexao refers to the last insert connection, not the search
            ' connection. The search connection is released by closing the reader on the line
            ' above.
            ModuloProduto.Conexao.Close()

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Produtos " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If ModuloProduto.Conexao.State = ConnectionState.Open Then ModuloProduto.Conexao.Close()
            ' cmdBusca still holds the first connection even after Conexao was replaced, so it is
            ' checked on its own to release that connection if an error left it open.
            If cmdBusca.Connection.State = ConnectionState.Open Then cmdBusca.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Looks in the Nome table for a row whose campo equals Chave and puts that row's CódigoRetorno
    ''' column in ModuloProduto.ws_codigocombo. When no row matches, it sets ws_opção to Incluir and
    ''' sets ws_codigocombo to the next free code instead. It does not insert the new row itself.
    ''' </summary>
    Private Sub VerificarCombos(ByVal Nome As String, ByVal Chave As String, ByVal campo As String, ByVal CódigoRetorno As String)
        ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
        ' Only the value is a parameter. The table and column names are joined straight into the
        ' SQL, so callers must pass real names from this database.
        ModuloProduto.MySql = " select * from " & Nome & " where " & campo & "= ?"
        Dim cmdCombo As New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
        ' A Nothing key is sent as an empty string, so the query still runs and simply finds no
        ' match unless a row has an empty value.
        cmdCombo.Parameters.AddWithValue("?", If(Chave, ""))
        ModuloProduto.cmd = cmdCombo
        Try
            ModuloProduto.cmd.Connection.Open()
            ModuloProduto.MyDR = ModuloProduto.cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If ModuloProduto.MyDR.Read Then
                ModuloProduto.ws_codigocombo = ModuloProduto.MyDR.Item(CódigoRetorno)
            Else
                'Iclyuldo Codigo Combo
                ModuloProduto.Conexao.Close()
                ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
                ModuloProduto.ws_opção = "Incluir"
                ' The next code is the current highest plus one. For example, a highest code of 7
                ' gives 8. MAX over an empty table returns NULL, which leads to 1 below.
                ModuloProduto.MySql = " select max(" & CódigoRetorno & ") as [CodigoMax] from " & Nome & " "
                ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
                ModuloProduto.cmd.Connection.Open()
                ModuloProduto.MyDR = ModuloProduto.cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If ModuloProduto.MyDR.Read Then
                    If IsDBNull(ModuloProduto.MyDR("CodigoMax")) Then
                        ModuloProduto.ws_codigocombo = 1
                    Else
                        ' The value is added as it comes from the column, so this only works when
                        ' CódigoRetorno holds a numeric type.
                        ModuloProduto.ws_codigocombo = ModuloProduto.MyDR("CodigoMax") + 1
                    End If
                End If

            End If
            ' Whichever query ran last, this closes the connection it used. The Finally block
            ' covers the error path.
            ModuloProduto.Conexao.Close()

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela: " & Nome & " - " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If ModuloProduto.Conexao.State = ConnectionState.Open Then ModuloProduto.Conexao.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Enter is marked as handled so it does not beep or reach the box. A Tab keystroke is then
    ''' sent, which moves focus to the next control in tab order. The other KeyPress handlers below
    ''' follow the same pattern.
    ''' </summary>
    Private Sub txtCodigo1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCodigo1.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtCodigo2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCodigo2.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtReferencia1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtReferencia1.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtReferencia2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtReferencia2.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            ' The second reference box sends focus straight to txtLinha rather than to the next
            ' control in tab order.
            txtLinha.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Ticking a field option moves the cursor to its text box so the value can be typed at once.
    ''' The other Check…_Click handlers below do the same for their own boxes.
    ''' </summary>
    Private Sub CheckEstoqueMinimo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtEstoqueMinimo.Focus()
    End Sub

    Private Sub CheckICMS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtICMS.Focus()
    End Sub

    Private Sub CheckClassFiscal_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtClassFiscal.Focus()
    End Sub
    Private Sub CheckUnidade_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtUnidade.Focus()
    End Sub

    Private Sub CheckMoeda_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtMoeda.Focus()
    End Sub
    Private Sub CheckSitTrib_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtSitTrib.Focus()
    End Sub
    Private Sub CheckIVA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtIVA.Focus()
    End Sub
    ''' <summary>
    ''' This one runs on CheckedChanged, so it moves focus to txtCodSitTrib when the box is ticked
    ''' and also when it is cleared.
    ''' </summary>
    Private Sub CheckCodSitTrib_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtCodSitTrib.Focus()
    End Sub
    Private Sub CheckClassFiscalNfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtClassFiscalNfe.Focus()
    End Sub

    Private Sub txtLinha_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLinha.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSetor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtSetor.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMarca_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMarca.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtEstoqueMinimo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtICMS_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtClassFiscal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtUnidade_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMoeda_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSitTrib_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtIVA_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtCodSitTrib_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtClassFiscalNfe_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtCustoMedio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPrecoAVista_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPrecoTabela_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPrecoTabela_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPrecoPromocao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPrecoPromocao_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CheckEstoqueMinimo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckICMS_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckClassFiscal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckUnidade_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckMoeda_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckSitTrib_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckIVA_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckCodSitTrib_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckClassFiscalNfe_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckCustoMedio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtCustoMedio.Focus()
    End Sub
    Private Sub CheckCustoMedio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPrecoAVista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtPrecoAVista.Focus()
    End Sub
    Private Sub CheckPrecoAVista_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPrecoTabela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtPrecoTabela.Focus()
    End Sub
    Private Sub CheckPrecoTabela_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPrecoPromocao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtPrecoPromocao.Focus()
    End Sub
    Private Sub CheckPrecoPromocao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub CheckPorValor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the option is ticked or cleared. It empties the code range and fills the
    ''' reference range with the lowest and highest estoque_referência, so the default range covers
    ''' every product.
    ''' </summary>
    Private Sub CheckPorReferencia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPorReferencia.CheckedChanged
        txtCodigo1.Text = ""
        txtCodigo2.Text = ""
        'Carrega Primeiro Código da Referencia 1 
        ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
        ModuloProduto.MySql = " select min(estoque_referência) as CodInicial from produtos "
        ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
        Try
            ModuloProduto.cmd.Connection.Open()
            ' The result is read through MyDrCombo, not MyDR, so a reader another method left in
            ' MyDR is not replaced here.
            ModuloProduto.MyDrCombo = ModuloProduto.cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If ModuloProduto.MyDrCombo.Read Then
                ' MIN returns NULL when the table is empty or no product has a reference, and the
                ' box is then left empty.
                If IsDBNull(ModuloProduto.MyDrCombo("CodInicial")) = True Then
                    txtReferencia1.Text = ""
                Else
                    txtReferencia1.Text = ModuloProduto.MyDrCombo.Item("CodInicial")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Produto.", MsgBoxStyle.Critical)
        Finally
            If ModuloProduto.Conexao.State = ConnectionState.Open Then ModuloProduto.Conexao.Close()
        End Try
        'Carrega Ultimo Código da Referencia 2 
        ModuloProduto.Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
        ' This is the same pattern as the query above, using MAX for the upper limit. Both queries
        ' reuse the alias CodInicial, so the same column name is read back.
        ModuloProduto.MySql = " select Max(estoque_referência) as CodInicial from produtos "
        ModuloProduto.cmd = New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
        Try
            ModuloProduto.cmd.Connection.Open()
            ModuloProduto.MyDrCombo = ModuloProduto.cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If ModuloProduto.MyDrCombo.Read Then
                If IsDBNull(ModuloProduto.MyDrCombo("CodInicial")) = True Then
                    txtReferencia2.Text = ""
                Else
                    txtReferencia2.Text = ModuloProduto.MyDrCombo.Item("CodInicial")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Produto.", MsgBoxStyle.Critical)
        Finally
            If ModuloProduto.Conexao.State = ConnectionState.Open Then ModuloProduto.Conexao.Close()
        End Try
    End Sub

    Private Sub CheckPorReferencia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPorReferencia.Click
        txtReferencia1.Focus()
    End Sub
End Class
